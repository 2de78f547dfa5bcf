<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUsuariosOperacoesAcertoFinanceiro
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUsuariosOperacoesAcertoFinanceiro))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlOrdem = New System.Windows.Forms.Panel()
        Me.lblOperacao = New System.Windows.Forms.Label()
        Me.label = New System.Windows.Forms.Label()
        Me.txtOperacao = New System.Windows.Forms.TextBox()
        Me.btnOperacao = New System.Windows.Forms.Button()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_OPERACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_DESCRICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TIPO_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.pnlOrdem.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnExcluir, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator1, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1348, 25)
        Me.bar_Menu.TabIndex = 263
        Me.bar_Menu.Text = "c"
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Enabled = False
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        '
        'btnExcluir
        '
        Me.btnExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExcluir.Image = CType(resources.GetObject("btnExcluir.Image"), System.Drawing.Image)
        Me.btnExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btnSalvar
        '
        Me.btnSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSalvar.Image = CType(resources.GetObject("btnSalvar.Image"), System.Drawing.Image)
        Me.btnSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(23, 22)
        '
        'btnCancelar
        '
        Me.btnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        Me.gpxCabecalho.Controls.Add(Me.lblUsuario)
        Me.gpxCabecalho.Controls.Add(Me.Label3)
        Me.gpxCabecalho.Controls.Add(Me.txtCodigo)
        Me.gpxCabecalho.Controls.Add(Me.Label6)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1348, 78)
        Me.gpxCabecalho.TabIndex = 266
        Me.gpxCabecalho.TabStop = False
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.Location = New System.Drawing.Point(141, 49)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(145, 13)
        Me.lblUsuario.TabIndex = 73
        Me.lblUsuario.Tag = ""
        Me.lblUsuario.Text = "Descrição do funcionario"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(80, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 72
        Me.Label3.Text = "Código"
        '
        'txtCodigo
        '
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(144, 18)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(90, 21)
        Me.txtCodigo.TabIndex = 71
        Me.txtCodigo.Tag = ""
        Me.txtCodigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(75, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Usuário"
        '
        'pnlOrdem
        '
        Me.pnlOrdem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlOrdem.AutoScroll = True
        Me.pnlOrdem.Controls.Add(Me.lblOperacao)
        Me.pnlOrdem.Controls.Add(Me.label)
        Me.pnlOrdem.Controls.Add(Me.txtOperacao)
        Me.pnlOrdem.Controls.Add(Me.btnOperacao)
        Me.pnlOrdem.Location = New System.Drawing.Point(0, 106)
        Me.pnlOrdem.Name = "pnlOrdem"
        Me.pnlOrdem.Size = New System.Drawing.Size(1348, 33)
        Me.pnlOrdem.TabIndex = 267
        '
        'lblOperacao
        '
        Me.lblOperacao.AutoSize = True
        Me.lblOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperacao.Location = New System.Drawing.Point(271, 10)
        Me.lblOperacao.Name = "lblOperacao"
        Me.lblOperacao.Size = New System.Drawing.Size(113, 13)
        Me.lblOperacao.TabIndex = 73
        Me.lblOperacao.Tag = "DS_DESCRICAO"
        Me.lblOperacao.Text = "Nome da Operação"
        '
        'label
        '
        Me.label.AutoSize = True
        Me.label.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.label.Location = New System.Drawing.Point(66, 10)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(61, 13)
        Me.label.TabIndex = 370
        Me.label.Text = "Operação"
        '
        'txtOperacao
        '
        Me.txtOperacao.Enabled = False
        Me.txtOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOperacao.Location = New System.Drawing.Point(140, 6)
        Me.txtOperacao.Name = "txtOperacao"
        Me.txtOperacao.Size = New System.Drawing.Size(94, 21)
        Me.txtOperacao.TabIndex = 369
        Me.txtOperacao.Tag = "CD_OPERACAO"
        Me.txtOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnOperacao
        '
        Me.btnOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOperacao.Location = New System.Drawing.Point(240, 5)
        Me.btnOperacao.Name = "btnOperacao"
        Me.btnOperacao.Size = New System.Drawing.Size(25, 23)
        Me.btnOperacao.TabIndex = 348
        Me.btnOperacao.Tag = ""
        Me.btnOperacao.Text = "..."
        Me.btnOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOperacao.UseVisualStyleBackColor = True
        '
        'dgvDetalhamento
        '
        Me.dgvDetalhamento.AllowUserToAddRows = False
        Me.dgvDetalhamento.AllowUserToDeleteRows = False
        Me.dgvDetalhamento.AllowUserToOrderColumns = True
        Me.dgvDetalhamento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDetalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvDetalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_OPERACAO, Me.CD_EMPRESA, Me.DS_DESCRICAO, Me.DS_TIPO_MOVIMENTACAO})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 142)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1348, 538)
        Me.dgvDetalhamento.TabIndex = 268
        '
        'CD_OPERACAO
        '
        Me.CD_OPERACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_OPERACAO.DataPropertyName = "CD_OPERACAO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_OPERACAO.DefaultCellStyle = DataGridViewCellStyle11
        Me.CD_OPERACAO.FillWeight = 47.70442!
        Me.CD_OPERACAO.HeaderText = "Código"
        Me.CD_OPERACAO.MinimumWidth = 100
        Me.CD_OPERACAO.Name = "CD_OPERACAO"
        '
        'CD_EMPRESA
        '
        Me.CD_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA.DefaultCellStyle = DataGridViewCellStyle12
        Me.CD_EMPRESA.HeaderText = "Empresa"
        Me.CD_EMPRESA.Name = "CD_EMPRESA"
        Me.CD_EMPRESA.Width = 85
        '
        'DS_DESCRICAO
        '
        Me.DS_DESCRICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_DESCRICAO.DataPropertyName = "DS_DESCRICAO"
        Me.DS_DESCRICAO.HeaderText = "Descrição"
        Me.DS_DESCRICAO.MinimumWidth = 400
        Me.DS_DESCRICAO.Name = "DS_DESCRICAO"
        Me.DS_DESCRICAO.ReadOnly = True
        '
        'DS_TIPO_MOVIMENTACAO
        '
        Me.DS_TIPO_MOVIMENTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TIPO_MOVIMENTACAO.DataPropertyName = "DS_TIPO_MOVIMENTACAO"
        Me.DS_TIPO_MOVIMENTACAO.HeaderText = "Tipo de Movimentação"
        Me.DS_TIPO_MOVIMENTACAO.MinimumWidth = 250
        Me.DS_TIPO_MOVIMENTACAO.Name = "DS_TIPO_MOVIMENTACAO"
        Me.DS_TIPO_MOVIMENTACAO.Width = 250
        '
        'frmUsuariosOperacoesAcertoFinanceiro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1348, 681)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.pnlOrdem)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmUsuariosOperacoesAcertoFinanceiro"
        Me.Text = "Cadastro de operações permitidas"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.pnlOrdem.ResumeLayout(False)
        Me.pnlOrdem.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents gpxCabecalho As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlOrdem As System.Windows.Forms.Panel
    Friend WithEvents lblOperacao As System.Windows.Forms.Label
    Friend WithEvents label As System.Windows.Forms.Label
    Friend WithEvents txtOperacao As System.Windows.Forms.TextBox
    Friend WithEvents btnOperacao As System.Windows.Forms.Button
    Friend WithEvents lblUsuario As Label
    Friend WithEvents dgvDetalhamento As DataGridView
    Friend WithEvents CD_OPERACAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_EMPRESA As DataGridViewTextBoxColumn
    Friend WithEvents DS_DESCRICAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO_MOVIMENTACAO As DataGridViewTextBoxColumn
End Class
