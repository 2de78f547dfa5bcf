<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmNotasFaturamentoTalroLix
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotasFaturamentoTalroLix))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.lblEntidade = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLancamento = New System.Windows.Forms.TextBox()
        Me.gbxIdentificacao = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDataVenda = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.gbxDarf = New System.Windows.Forms.GroupBox()
        Me.btnConfirmarPagamento = New System.Windows.Forms.Button()
        Me.btnImprimirBoleto = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigoReceita = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDataVencimento = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumeroDarf = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.gbxIdentificacao.SuspendLayout()
        Me.gbxDarf.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnInformacao, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(827, 25)
        Me.bar_Menu.TabIndex = 262
        Me.bar_Menu.Text = "c"
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'gpxCabecalho
        '
        Me.gpxCabecalho.Controls.Add(Me.lblEntidade)
        Me.gpxCabecalho.Controls.Add(Me.Label6)
        Me.gpxCabecalho.Controls.Add(Me.txtCliente)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtLancamento)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(827, 73)
        Me.gpxCabecalho.TabIndex = 265
        Me.gpxCabecalho.TabStop = False
        Me.gpxCabecalho.Text = "Dados Lançamento"
        '
        'lblEntidade
        '
        Me.lblEntidade.AutoSize = True
        Me.lblEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntidade.Location = New System.Drawing.Point(240, 42)
        Me.lblEntidade.Name = "lblEntidade"
        Me.lblEntidade.Size = New System.Drawing.Size(108, 13)
        Me.lblEntidade.TabIndex = 69
        Me.lblEntidade.Tag = "DS_FANTASIA"
        Me.lblEntidade.Text = "Nome da Entidade"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(81, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Cliente"
        '
        'txtCliente
        '
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Window
        Me.txtCliente.Enabled = False
        Me.txtCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCliente.Location = New System.Drawing.Point(144, 38)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(90, 21)
        Me.txtCliente.TabIndex = 2
        Me.txtCliente.Tag = "CD_ENTIDADE"
        Me.txtCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(50, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Lançamento"
        '
        'txtLancamento
        '
        Me.txtLancamento.BackColor = System.Drawing.SystemColors.Window
        Me.txtLancamento.Enabled = False
        Me.txtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancamento.Location = New System.Drawing.Point(144, 14)
        Me.txtLancamento.Name = "txtLancamento"
        Me.txtLancamento.Size = New System.Drawing.Size(90, 21)
        Me.txtLancamento.TabIndex = 1
        Me.txtLancamento.Tag = "CD_LANCAMENTO"
        Me.txtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gbxIdentificacao
        '
        Me.gbxIdentificacao.Controls.Add(Me.Label13)
        Me.gbxIdentificacao.Controls.Add(Me.TextBox3)
        Me.gbxIdentificacao.Controls.Add(Me.Label12)
        Me.gbxIdentificacao.Controls.Add(Me.TextBox2)
        Me.gbxIdentificacao.Controls.Add(Me.Label11)
        Me.gbxIdentificacao.Controls.Add(Me.TextBox1)
        Me.gbxIdentificacao.Controls.Add(Me.lblStatus)
        Me.gbxIdentificacao.Controls.Add(Me.Label9)
        Me.gbxIdentificacao.Controls.Add(Me.Label2)
        Me.gbxIdentificacao.Controls.Add(Me.txtDataVenda)
        Me.gbxIdentificacao.Controls.Add(Me.Label3)
        Me.gbxIdentificacao.Controls.Add(Me.txtID)
        Me.gbxIdentificacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxIdentificacao.Location = New System.Drawing.Point(0, 98)
        Me.gbxIdentificacao.Name = "gbxIdentificacao"
        Me.gbxIdentificacao.Size = New System.Drawing.Size(827, 171)
        Me.gbxIdentificacao.TabIndex = 266
        Me.gbxIdentificacao.TabStop = False
        Me.gbxIdentificacao.Text = "Dados Identificação"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(31, 114)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 13)
        Me.Label13.TabIndex = 76
        Me.Label13.Text = "Data Devolução"
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox3.Enabled = False
        Me.TextBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(144, 110)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(90, 21)
        Me.TextBox3.TabIndex = 75
        Me.TextBox3.Tag = "DT_DEVOLUCAO"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(9, 138)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(118, 13)
        Me.Label12.TabIndex = 74
        Me.Label12.Text = "Data Cancelamento"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(144, 134)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(90, 21)
        Me.TextBox2.TabIndex = 73
        Me.TextBox2.Tag = "DT_CANCELAMENTO"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(46, 90)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(81, 13)
        Me.Label11.TabIndex = 72
        Me.Label11.Text = "Data Entrega"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(144, 86)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(90, 21)
        Me.TextBox1.TabIndex = 71
        Me.TextBox1.Tag = "DT_ENTREGA"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(144, 42)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(102, 13)
        Me.lblStatus.TabIndex = 70
        Me.lblStatus.Tag = "DS_STATUS"
        Me.lblStatus.Text = "Descrição Status"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(83, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 13)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "Status"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(55, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Data Venda"
        '
        'txtDataVenda
        '
        Me.txtDataVenda.BackColor = System.Drawing.SystemColors.Window
        Me.txtDataVenda.Enabled = False
        Me.txtDataVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataVenda.Location = New System.Drawing.Point(144, 62)
        Me.txtDataVenda.Name = "txtDataVenda"
        Me.txtDataVenda.Size = New System.Drawing.Size(90, 21)
        Me.txtDataVenda.TabIndex = 2
        Me.txtDataVenda.Tag = "DT_VENDA"
        Me.txtDataVenda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(108, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 13)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Id"
        '
        'txtID
        '
        Me.txtID.BackColor = System.Drawing.SystemColors.Window
        Me.txtID.Enabled = False
        Me.txtID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtID.Location = New System.Drawing.Point(144, 14)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(191, 21)
        Me.txtID.TabIndex = 1
        Me.txtID.Tag = "DS_ID_VENDA"
        '
        'gbxDarf
        '
        Me.gbxDarf.Controls.Add(Me.btnConfirmarPagamento)
        Me.gbxDarf.Controls.Add(Me.btnImprimirBoleto)
        Me.gbxDarf.Controls.Add(Me.Label8)
        Me.gbxDarf.Controls.Add(Me.txtValor)
        Me.gbxDarf.Controls.Add(Me.Label1)
        Me.gbxDarf.Controls.Add(Me.txtCodigoReceita)
        Me.gbxDarf.Controls.Add(Me.Label4)
        Me.gbxDarf.Controls.Add(Me.txtDataVencimento)
        Me.gbxDarf.Controls.Add(Me.Label5)
        Me.gbxDarf.Controls.Add(Me.txtNumeroDarf)
        Me.gbxDarf.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxDarf.Location = New System.Drawing.Point(0, 269)
        Me.gbxDarf.Name = "gbxDarf"
        Me.gbxDarf.Size = New System.Drawing.Size(827, 176)
        Me.gbxDarf.TabIndex = 267
        Me.gbxDarf.TabStop = False
        Me.gbxDarf.Text = "DARF"
        '
        'btnConfirmarPagamento
        '
        Me.btnConfirmarPagamento.Enabled = False
        Me.btnConfirmarPagamento.Location = New System.Drawing.Point(144, 135)
        Me.btnConfirmarPagamento.Name = "btnConfirmarPagamento"
        Me.btnConfirmarPagamento.Size = New System.Drawing.Size(123, 23)
        Me.btnConfirmarPagamento.TabIndex = 64
        Me.btnConfirmarPagamento.Text = "Confirmar Pagamento"
        Me.btnConfirmarPagamento.UseVisualStyleBackColor = True
        '
        'btnImprimirBoleto
        '
        Me.btnImprimirBoleto.Enabled = False
        Me.btnImprimirBoleto.Location = New System.Drawing.Point(144, 110)
        Me.btnImprimirBoleto.Name = "btnImprimirBoleto"
        Me.btnImprimirBoleto.Size = New System.Drawing.Size(123, 23)
        Me.btnImprimirBoleto.TabIndex = 63
        Me.btnImprimirBoleto.Text = "Imprimir Boleto"
        Me.btnImprimirBoleto.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(91, 90)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 13)
        Me.Label8.TabIndex = 62
        Me.Label8.Text = "Valor"
        '
        'txtValor
        '
        Me.txtValor.BackColor = System.Drawing.SystemColors.Window
        Me.txtValor.Enabled = False
        Me.txtValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValor.Location = New System.Drawing.Point(144, 86)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(90, 21)
        Me.txtValor.TabIndex = 61
        Me.txtValor.Tag = "VL_DARF"
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(36, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Código Receita"
        '
        'txtCodigoReceita
        '
        Me.txtCodigoReceita.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodigoReceita.Enabled = False
        Me.txtCodigoReceita.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoReceita.Location = New System.Drawing.Point(144, 62)
        Me.txtCodigoReceita.Name = "txtCodigoReceita"
        Me.txtCodigoReceita.Size = New System.Drawing.Size(90, 21)
        Me.txtCodigoReceita.TabIndex = 59
        Me.txtCodigoReceita.Tag = "CD_RECEITA"
        Me.txtCodigoReceita.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(23, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "Data Vencimento"
        '
        'txtDataVencimento
        '
        Me.txtDataVencimento.BackColor = System.Drawing.SystemColors.Window
        Me.txtDataVencimento.Enabled = False
        Me.txtDataVencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataVencimento.Location = New System.Drawing.Point(144, 38)
        Me.txtDataVencimento.Name = "txtDataVencimento"
        Me.txtDataVencimento.Size = New System.Drawing.Size(90, 21)
        Me.txtDataVencimento.TabIndex = 2
        Me.txtDataVencimento.Tag = "DT_VENCIMENTO"
        Me.txtDataVencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(76, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "Número"
        '
        'txtNumeroDarf
        '
        Me.txtNumeroDarf.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumeroDarf.Enabled = False
        Me.txtNumeroDarf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroDarf.Location = New System.Drawing.Point(144, 14)
        Me.txtNumeroDarf.Name = "txtNumeroDarf"
        Me.txtNumeroDarf.Size = New System.Drawing.Size(191, 21)
        Me.txtNumeroDarf.TabIndex = 1
        Me.txtNumeroDarf.Tag = "DS_NUMERO_DARF"
        '
        'frmNotasFaturamentoTalroLix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(827, 511)
        Me.Controls.Add(Me.gbxDarf)
        Me.Controls.Add(Me.gbxIdentificacao)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmNotasFaturamentoTalroLix"
        Me.ShowIcon = False
        Me.Text = "Nota Fiscal de Venda - TalroLix"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.gbxIdentificacao.ResumeLayout(False)
        Me.gbxIdentificacao.PerformLayout()
        Me.gbxDarf.ResumeLayout(False)
        Me.gbxDarf.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btnInformacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents gpxCabecalho As GroupBox
    Friend WithEvents lblEntidade As Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtLancamento As TextBox
    Friend WithEvents gbxIdentificacao As GroupBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtDataVenda As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtID As TextBox
    Friend WithEvents gbxDarf As GroupBox
    Friend WithEvents btnImprimirBoleto As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents txtValor As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCodigoReceita As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtDataVencimento As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtNumeroDarf As TextBox
    Friend WithEvents lblStatus As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents btnConfirmarPagamento As Button
End Class
