<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCadastroTPN
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCadastroTPN))
        Me.dgvTpn = New System.Windows.Forms.DataGridView()
        Me.CD_TPN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NCM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CODIGO_TPN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TPN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlProdutos = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCdTPN = New System.Windows.Forms.TextBox()
        Me.lblProduto = New System.Windows.Forms.Label()
        Me.txtDescricaoTPN = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtNumeroCdTPN = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtCdNCM = New System.Windows.Forms.TextBox()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.lblPlano = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNumeroNCM = New System.Windows.Forms.TextBox()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        CType(Me.dgvTpn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProdutos.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvTpn
        '
        Me.dgvTpn.AllowUserToAddRows = False
        Me.dgvTpn.AllowUserToDeleteRows = False
        Me.dgvTpn.AllowUserToOrderColumns = True
        Me.dgvTpn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTpn.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvTpn.BackgroundColor = System.Drawing.Color.White
        Me.dgvTpn.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvTpn.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_TPN, Me.CD_NCM, Me.NR_CODIGO_TPN, Me.DS_TPN})
        Me.dgvTpn.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvTpn.Location = New System.Drawing.Point(0, 105)
        Me.dgvTpn.MultiSelect = False
        Me.dgvTpn.Name = "dgvTpn"
        Me.dgvTpn.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvTpn.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvTpn.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTpn.RowTemplate.Height = 16
        Me.dgvTpn.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTpn.Size = New System.Drawing.Size(871, 336)
        Me.dgvTpn.TabIndex = 270
        '
        'CD_TPN
        '
        Me.CD_TPN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TPN.DataPropertyName = "CD_TPN"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_TPN.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_TPN.FillWeight = 47.70442!
        Me.CD_TPN.HeaderText = "Cód. TNP"
        Me.CD_TPN.Name = "CD_TPN"
        Me.CD_TPN.Width = 60
        '
        'CD_NCM
        '
        Me.CD_NCM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NCM.DataPropertyName = "CD_NCM"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_NCM.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_NCM.HeaderText = "Cód. NCM"
        Me.CD_NCM.Name = "CD_NCM"
        Me.CD_NCM.Width = 75
        '
        'NR_CODIGO_TPN
        '
        Me.NR_CODIGO_TPN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CODIGO_TPN.DataPropertyName = "NR_CODIGO_TPN"
        Me.NR_CODIGO_TPN.HeaderText = "Numero Cód. TNP"
        Me.NR_CODIGO_TPN.MinimumWidth = 250
        Me.NR_CODIGO_TPN.Name = "NR_CODIGO_TPN"
        Me.NR_CODIGO_TPN.Width = 250
        '
        'DS_TPN
        '
        Me.DS_TPN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_TPN.DataPropertyName = "DS_TPN"
        Me.DS_TPN.HeaderText = "Descrição TPN"
        Me.DS_TPN.MinimumWidth = 200
        Me.DS_TPN.Name = "DS_TPN"
        Me.DS_TPN.ReadOnly = True
        '
        'pnlProdutos
        '
        Me.pnlProdutos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlProdutos.AutoScroll = True
        Me.pnlProdutos.Controls.Add(Me.StatusStrip1)
        Me.pnlProdutos.Controls.Add(Me.dgvTpn)
        Me.pnlProdutos.Controls.Add(Me.Label1)
        Me.pnlProdutos.Controls.Add(Me.txtCdTPN)
        Me.pnlProdutos.Controls.Add(Me.lblProduto)
        Me.pnlProdutos.Controls.Add(Me.txtDescricaoTPN)
        Me.pnlProdutos.Controls.Add(Me.Label24)
        Me.pnlProdutos.Controls.Add(Me.txtNumeroCdTPN)
        Me.pnlProdutos.Controls.Add(Me.Label5)
        Me.pnlProdutos.Controls.Add(Me.Label25)
        Me.pnlProdutos.Controls.Add(Me.txtCdNCM)
        Me.pnlProdutos.Location = New System.Drawing.Point(0, 81)
        Me.pnlProdutos.Name = "pnlProdutos"
        Me.pnlProdutos.Size = New System.Drawing.Size(871, 470)
        Me.pnlProdutos.TabIndex = 269
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(5, 444)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(517, 22)
        Me.StatusStrip1.TabIndex = 371
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(129, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 370
        Me.Label1.Text = "Cod TPN"
        '
        'txtCdTPN
        '
        Me.txtCdTPN.Enabled = False
        Me.txtCdTPN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCdTPN.Location = New System.Drawing.Point(192, 6)
        Me.txtCdTPN.Name = "txtCdTPN"
        Me.txtCdTPN.Size = New System.Drawing.Size(60, 21)
        Me.txtCdTPN.TabIndex = 369
        Me.txtCdTPN.Tag = "CD_TPN"
        Me.txtCdTPN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblProduto
        '
        Me.lblProduto.AutoSize = True
        Me.lblProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblProduto.Location = New System.Drawing.Point(258, 35)
        Me.lblProduto.Name = "lblProduto"
        Me.lblProduto.Size = New System.Drawing.Size(31, 13)
        Me.lblProduto.TabIndex = 367
        Me.lblProduto.Tag = "DS_MATERIAL"
        Me.lblProduto.Text = "NCM"
        '
        'txtDescricaoTPN
        '
        Me.txtDescricaoTPN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoTPN.Location = New System.Drawing.Point(192, 78)
        Me.txtDescricaoTPN.MaxLength = 200
        Me.txtDescricaoTPN.Multiline = True
        Me.txtDescricaoTPN.Name = "txtDescricaoTPN"
        Me.txtDescricaoTPN.Size = New System.Drawing.Size(410, 21)
        Me.txtDescricaoTPN.TabIndex = 365
        Me.txtDescricaoTPN.Tag = "DS_TPN"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(94, 81)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(86, 13)
        Me.Label24.TabIndex = 366
        Me.Label24.Tag = ""
        Me.Label24.Text = "Descrição TPN"
        '
        'txtNumeroCdTPN
        '
        Me.txtNumeroCdTPN.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtNumeroCdTPN.Location = New System.Drawing.Point(192, 54)
        Me.txtNumeroCdTPN.MaxLength = 9
        Me.txtNumeroCdTPN.Name = "txtNumeroCdTPN"
        Me.txtNumeroCdTPN.Size = New System.Drawing.Size(85, 21)
        Me.txtNumeroCdTPN.TabIndex = 353
        Me.txtNumeroCdTPN.Tag = "NR_CODIGO_TPN"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(81, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(99, 13)
        Me.Label5.TabIndex = 354
        Me.Label5.Text = "Numero Cod TPN"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(129, 33)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(51, 13)
        Me.Label25.TabIndex = 349
        Me.Label25.Text = "Cod NCM"
        '
        'txtCdNCM
        '
        Me.txtCdNCM.Enabled = False
        Me.txtCdNCM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCdNCM.Location = New System.Drawing.Point(192, 30)
        Me.txtCdNCM.MaxLength = 9
        Me.txtCdNCM.Name = "txtCdNCM"
        Me.txtCdNCM.Size = New System.Drawing.Size(60, 21)
        Me.txtCdNCM.TabIndex = 347
        Me.txtCdNCM.Tag = "CD_NCM"
        Me.txtCdNCM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gpxCabecalho
        '
        Me.gpxCabecalho.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpxCabecalho.Controls.Add(Me.lblPlano)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtNumeroNCM)
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(871, 50)
        Me.gpxCabecalho.TabIndex = 268
        Me.gpxCabecalho.TabStop = False
        '
        'lblPlano
        '
        Me.lblPlano.AutoSize = True
        Me.lblPlano.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlano.Location = New System.Drawing.Point(240, 19)
        Me.lblPlano.Name = "lblPlano"
        Me.lblPlano.Size = New System.Drawing.Size(89, 13)
        Me.lblPlano.TabIndex = 70
        Me.lblPlano.Tag = "DS_PRATICAGEM_PLANO_MANUTENCAO"
        Me.lblPlano.Text = "Descrição NCM"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(60, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Numero NCM"
        '
        'txtNumeroNCM
        '
        Me.txtNumeroNCM.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumeroNCM.Enabled = False
        Me.txtNumeroNCM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroNCM.Location = New System.Drawing.Point(144, 14)
        Me.txtNumeroNCM.Name = "txtNumeroNCM"
        Me.txtNumeroNCM.Size = New System.Drawing.Size(90, 21)
        Me.txtNumeroNCM.TabIndex = 1
        Me.txtNumeroNCM.Tag = ""
        Me.txtNumeroNCM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnSalvar, Me.btnCancelar})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(871, 25)
        Me.bar_Menu.TabIndex = 267
        Me.bar_Menu.Text = "c"
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        Me.btnNovo.Text = "Novo"
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
        Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(23, 22)
        Me.btnEditar.Text = "Editar"
        '
        'btnExcluir
        '
        Me.btnExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExcluir.Image = CType(resources.GetObject("btnExcluir.Image"), System.Drawing.Image)
        Me.btnExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(23, 22)
        Me.btnExcluir.Text = "Excluir"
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
        Me.btnSalvar.Text = "Salvar"
        '
        'btnCancelar
        '
        Me.btnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(23, 22)
        Me.btnCancelar.Text = "Cancelar"
        '
        'FrmCadastroTPN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(871, 553)
        Me.Controls.Add(Me.pnlProdutos)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "FrmCadastroTPN"
        Me.Text = "FrmCadastroTPN"
        CType(Me.dgvTpn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProdutos.ResumeLayout(False)
        Me.pnlProdutos.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvTpn As System.Windows.Forms.DataGridView
    Friend WithEvents pnlProdutos As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCdTPN As System.Windows.Forms.TextBox
    Friend WithEvents lblProduto As System.Windows.Forms.Label
    Friend WithEvents txtNumeroCdTPN As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtCdNCM As System.Windows.Forms.TextBox
    Friend WithEvents gpxCabecalho As System.Windows.Forms.GroupBox
    Friend WithEvents lblPlano As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNumeroNCM As System.Windows.Forms.TextBox
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtDescricaoTPN As System.Windows.Forms.TextBox
    Friend WithEvents btnEditar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents st_Status As ToolStripStatusLabel
    Friend WithEvents CD_TPN As DataGridViewTextBoxColumn
    Friend WithEvents CD_NCM As DataGridViewTextBoxColumn
    Friend WithEvents NR_CODIGO_TPN As DataGridViewTextBoxColumn
    Friend WithEvents DS_TPN As DataGridViewTextBoxColumn
    Friend WithEvents Label24 As Label
End Class
