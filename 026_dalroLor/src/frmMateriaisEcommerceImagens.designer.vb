<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMateriaisEcommerceImagens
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMateriaisEcommerceImagens))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.lblMaterial = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMaterial = New System.Windows.Forms.TextBox()
        Me.pnlImagem = New System.Windows.Forms.Panel()
        Me.cbxTipoImagem = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pcxImagem = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.cmbPrincipal = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCaminhoImagem = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.Item = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Principal = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Url = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.pnlImagem.SuspendLayout()
        CType(Me.pcxImagem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnCancelar, Me.btnSalvar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator1, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1121, 25)
        Me.bar_Menu.TabIndex = 262
        Me.bar_Menu.Text = "c"
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
        Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(23, 22)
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
        'btnCancelar
        '
        Me.btnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(23, 22)
        '
        'btnSalvar
        '
        Me.btnSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSalvar.Image = CType(resources.GetObject("btnSalvar.Image"), System.Drawing.Image)
        Me.btnSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(23, 22)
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
        Me.gpxCabecalho.Controls.Add(Me.lblMaterial)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtMaterial)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1121, 52)
        Me.gpxCabecalho.TabIndex = 265
        Me.gpxCabecalho.TabStop = False
        '
        'lblMaterial
        '
        Me.lblMaterial.AutoSize = True
        Me.lblMaterial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaterial.Location = New System.Drawing.Point(240, 18)
        Me.lblMaterial.Name = "lblMaterial"
        Me.lblMaterial.Size = New System.Drawing.Size(127, 13)
        Me.lblMaterial.TabIndex = 70
        Me.lblMaterial.Tag = "DS_IMAGEM"
        Me.lblMaterial.Text = "Descrição do produto"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(67, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Materiais"
        '
        'txtMaterial
        '
        Me.txtMaterial.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaterial.Enabled = False
        Me.txtMaterial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaterial.Location = New System.Drawing.Point(144, 14)
        Me.txtMaterial.Name = "txtMaterial"
        Me.txtMaterial.Size = New System.Drawing.Size(90, 21)
        Me.txtMaterial.TabIndex = 1
        Me.txtMaterial.Tag = "CD_MATERIAL"
        Me.txtMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlImagem
        '
        Me.pnlImagem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlImagem.AutoScroll = True
        Me.pnlImagem.Controls.Add(Me.Label3)
        Me.pnlImagem.Controls.Add(Me.cbxTipoImagem)
        Me.pnlImagem.Controls.Add(Me.Label2)
        Me.pnlImagem.Controls.Add(Me.pcxImagem)
        Me.pnlImagem.Controls.Add(Me.Label1)
        Me.pnlImagem.Controls.Add(Me.txtItem)
        Me.pnlImagem.Controls.Add(Me.cmbPrincipal)
        Me.pnlImagem.Controls.Add(Me.Label10)
        Me.pnlImagem.Controls.Add(Me.txtCaminhoImagem)
        Me.pnlImagem.Controls.Add(Me.Label5)
        Me.pnlImagem.Location = New System.Drawing.Point(0, 83)
        Me.pnlImagem.Name = "pnlImagem"
        Me.pnlImagem.Size = New System.Drawing.Size(1121, 116)
        Me.pnlImagem.TabIndex = 266
        '
        'cbxTipoImagem
        '
        Me.cbxTipoImagem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTipoImagem.FormattingEnabled = True
        Me.cbxTipoImagem.Items.AddRange(New Object() {"JPEG", "PNG"})
        Me.cbxTipoImagem.Location = New System.Drawing.Point(144, 55)
        Me.cbxTipoImagem.Name = "cbxTipoImagem"
        Me.cbxTipoImagem.Size = New System.Drawing.Size(67, 21)
        Me.cbxTipoImagem.TabIndex = 373
        Me.cbxTipoImagem.Tag = "NR_TIPO_IMAGEM"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(59, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 372
        Me.Label2.Tag = ""
        Me.Label2.Text = "Tipo Imagem"
        '
        'pcxImagem
        '
        Me.pcxImagem.Location = New System.Drawing.Point(775, 7)
        Me.pcxImagem.Name = "pcxImagem"
        Me.pcxImagem.Size = New System.Drawing.Size(100, 100)
        Me.pcxImagem.TabIndex = 371
        Me.pcxImagem.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(98, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 370
        Me.Label1.Text = "Item"
        '
        'txtItem
        '
        Me.txtItem.Enabled = False
        Me.txtItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem.Location = New System.Drawing.Point(144, 7)
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(60, 21)
        Me.txtItem.TabIndex = 369
        Me.txtItem.Tag = "CD_ITEM"
        Me.txtItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbPrincipal
        '
        Me.cmbPrincipal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrincipal.FormattingEnabled = True
        Me.cmbPrincipal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbPrincipal.Location = New System.Drawing.Point(144, 79)
        Me.cmbPrincipal.Name = "cmbPrincipal"
        Me.cmbPrincipal.Size = New System.Drawing.Size(67, 21)
        Me.cmbPrincipal.TabIndex = 264
        Me.cmbPrincipal.Tag = "X_PRINCIPAL"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(81, 83)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 13)
        Me.Label10.TabIndex = 263
        Me.Label10.Tag = ""
        Me.Label10.Text = "Principal"
        '
        'txtCaminhoImagem
        '
        Me.txtCaminhoImagem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtCaminhoImagem.Location = New System.Drawing.Point(144, 31)
        Me.txtCaminhoImagem.MaxLength = 1000
        Me.txtCaminhoImagem.Name = "txtCaminhoImagem"
        Me.txtCaminhoImagem.Size = New System.Drawing.Size(605, 21)
        Me.txtCaminhoImagem.TabIndex = 353
        Me.txtCaminhoImagem.Tag = "DS_URL_IMAGEM"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(47, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 354
        Me.Label5.Text = "URL Imagem"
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
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Item, Me.Principal, Me.Url})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 201)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1121, 275)
        Me.dgvDetalhamento.TabIndex = 267
        '
        'Item
        '
        Me.Item.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Item.DataPropertyName = "Item"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Item.DefaultCellStyle = DataGridViewCellStyle6
        Me.Item.FillWeight = 47.70442!
        Me.Item.HeaderText = "Item"
        Me.Item.Name = "Item"
        Me.Item.Width = 70
        '
        'Principal
        '
        Me.Principal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Principal.DataPropertyName = "Principal"
        Me.Principal.HeaderText = "Principal"
        Me.Principal.Name = "Principal"
        Me.Principal.Width = 70
        '
        'Url
        '
        Me.Url.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Url.DataPropertyName = "Url"
        Me.Url.HeaderText = "Produto"
        Me.Url.MinimumWidth = 300
        Me.Url.Name = "Url"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(217, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(451, 13)
        Me.Label3.TabIndex = 374
        Me.Label3.Tag = ""
        Me.Label3.Text = "O link do arquivo deve ser no formato .JPG, .JPEG, .GIF ou .PNG (exceto Base64)"
        '
        'frmMateriaisEcommerceImagens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1121, 476)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.pnlImagem)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmMateriaisEcommerceImagens"
        Me.Text = "Cadastro de Produtos - Detalhamento Ecommerce - Imagens"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.pnlImagem.ResumeLayout(False)
        Me.pnlImagem.PerformLayout()
        CType(Me.pcxImagem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents gpxCabecalho As System.Windows.Forms.GroupBox
    Friend WithEvents lblMaterial As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMaterial As System.Windows.Forms.TextBox
    Friend WithEvents pnlImagem As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents cmbPrincipal As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCaminhoImagem As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dgvDetalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents pcxImagem As System.Windows.Forms.PictureBox
    Friend WithEvents cbxTipoImagem As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Item As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Principal As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Url As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnNovo As ToolStripButton
    Friend WithEvents btnEditar As ToolStripButton
    Friend WithEvents btnExcluir As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btnCancelar As ToolStripButton
    Friend WithEvents btnSalvar As ToolStripButton
    Friend WithEvents separador3 As ToolStripSeparator
    Friend WithEvents Label3 As Label
End Class
