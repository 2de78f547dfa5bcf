<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeracaoNotaVenda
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeracaoNotaVenda))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnGerarNotaVenda = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlLancamento = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFormaPagamento = New System.Windows.Forms.TextBox()
        Me.lbkFormaPagamento = New System.Windows.Forms.Label()
        Me.btnFormaPagamento = New System.Windows.Forms.Button()
        Me.lblFormaPagamento = New System.Windows.Forms.Label()
        Me.txtCarteira = New System.Windows.Forms.TextBox()
        Me.lbkCarteira = New System.Windows.Forms.Label()
        Me.btnCarteira = New System.Windows.Forms.Button()
        Me.lblCarteira = New System.Windows.Forms.Label()
        Me.txtLancamento = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlProdutoDevolvido = New System.Windows.Forms.Panel()
        Me.dgvItensDevolvidos = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlAgregadoIndustrializado = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dgvItensVenda = New System.Windows.Forms.DataGridView()
        Me.CodigoItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoMaterial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoMaterial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroQuantidadeApontada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorUnitario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnlLancamento.SuspendLayout()
        Me.pnlProdutoDevolvido.SuspendLayout()
        CType(Me.dgvItensDevolvidos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAgregadoIndustrializado.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvItensVenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnGerarNotaVenda, Me.separador4, Me.btnInformacao, Me.ToolStripSeparator1, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(961, 25)
        Me.bar_Menu.TabIndex = 257
        '
        'btnGerarNotaVenda
        '
        Me.btnGerarNotaVenda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGerarNotaVenda.Image = CType(resources.GetObject("btnGerarNotaVenda.Image"), System.Drawing.Image)
        Me.btnGerarNotaVenda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGerarNotaVenda.Name = "btnGerarNotaVenda"
        Me.btnGerarNotaVenda.Size = New System.Drawing.Size(23, 22)
        Me.btnGerarNotaVenda.Text = "Gerar Nota de Venda"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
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
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(961, 22)
        Me.stb_Usuarios.TabIndex = 265
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(94, 17)
        Me.ed_DtCadastro.Text = "Adicionado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Tag = "DT_CADASTRO"
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Tag = "DS_USUARIO_CADASTRO"
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Tag = "DT_ATUALIZACAO"
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Tag = "DS_USUARIO_ATUALIZACAO"
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'pnlLancamento
        '
        Me.pnlLancamento.Controls.Add(Me.Label2)
        Me.pnlLancamento.Controls.Add(Me.txtFormaPagamento)
        Me.pnlLancamento.Controls.Add(Me.lbkFormaPagamento)
        Me.pnlLancamento.Controls.Add(Me.btnFormaPagamento)
        Me.pnlLancamento.Controls.Add(Me.lblFormaPagamento)
        Me.pnlLancamento.Controls.Add(Me.txtCarteira)
        Me.pnlLancamento.Controls.Add(Me.lbkCarteira)
        Me.pnlLancamento.Controls.Add(Me.btnCarteira)
        Me.pnlLancamento.Controls.Add(Me.lblCarteira)
        Me.pnlLancamento.Controls.Add(Me.txtLancamento)
        Me.pnlLancamento.Controls.Add(Me.Label1)
        Me.pnlLancamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLancamento.Location = New System.Drawing.Point(0, 47)
        Me.pnlLancamento.Name = "pnlLancamento"
        Me.pnlLancamento.Size = New System.Drawing.Size(961, 118)
        Me.pnlLancamento.TabIndex = 266
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 13)
        Me.Label2.TabIndex = 102
        Me.Label2.Text = "Itens Devolvidos"
        '
        'txtFormaPagamento
        '
        Me.txtFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamento.Location = New System.Drawing.Point(147, 62)
        Me.txtFormaPagamento.MaxLength = 9
        Me.txtFormaPagamento.Name = "txtFormaPagamento"
        Me.txtFormaPagamento.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamento.TabIndex = 98
        Me.txtFormaPagamento.Tag = ""
        Me.txtFormaPagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbkFormaPagamento
        '
        Me.lbkFormaPagamento.AutoSize = True
        Me.lbkFormaPagamento.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkFormaPagamento.Location = New System.Drawing.Point(13, 66)
        Me.lbkFormaPagamento.Name = "lbkFormaPagamento"
        Me.lbkFormaPagamento.Size = New System.Drawing.Size(128, 13)
        Me.lbkFormaPagamento.TabIndex = 100
        Me.lbkFormaPagamento.Tag = ""
        Me.lbkFormaPagamento.Text = "Forma de Pagamento"
        '
        'btnFormaPagamento
        '
        Me.btnFormaPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamento.Location = New System.Drawing.Point(207, 61)
        Me.btnFormaPagamento.Name = "btnFormaPagamento"
        Me.btnFormaPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamento.TabIndex = 99
        Me.btnFormaPagamento.Tag = ""
        Me.btnFormaPagamento.Text = "..."
        Me.btnFormaPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamento.UseVisualStyleBackColor = True
        '
        'lblFormaPagamento
        '
        Me.lblFormaPagamento.AutoSize = True
        Me.lblFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamento.Location = New System.Drawing.Point(234, 66)
        Me.lblFormaPagamento.Name = "lblFormaPagamento"
        Me.lblFormaPagamento.Size = New System.Drawing.Size(136, 13)
        Me.lblFormaPagamento.TabIndex = 101
        Me.lblFormaPagamento.Text = "FORMA DE PAGAMENTO"
        '
        'txtCarteira
        '
        Me.txtCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteira.Location = New System.Drawing.Point(147, 39)
        Me.txtCarteira.MaxLength = 9
        Me.txtCarteira.Name = "txtCarteira"
        Me.txtCarteira.Size = New System.Drawing.Size(60, 21)
        Me.txtCarteira.TabIndex = 3
        Me.txtCarteira.Tag = ""
        Me.txtCarteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbkCarteira
        '
        Me.lbkCarteira.AutoSize = True
        Me.lbkCarteira.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkCarteira.Location = New System.Drawing.Point(88, 43)
        Me.lbkCarteira.Name = "lbkCarteira"
        Me.lbkCarteira.Size = New System.Drawing.Size(53, 13)
        Me.lbkCarteira.TabIndex = 96
        Me.lbkCarteira.Tag = ""
        Me.lbkCarteira.Text = "Carteira"
        '
        'btnCarteira
        '
        Me.btnCarteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteira.Location = New System.Drawing.Point(207, 38)
        Me.btnCarteira.Name = "btnCarteira"
        Me.btnCarteira.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteira.TabIndex = 35
        Me.btnCarteira.Tag = ""
        Me.btnCarteira.Text = "..."
        Me.btnCarteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteira.UseVisualStyleBackColor = True
        '
        'lblCarteira
        '
        Me.lblCarteira.AutoSize = True
        Me.lblCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarteira.Location = New System.Drawing.Point(234, 43)
        Me.lblCarteira.Name = "lblCarteira"
        Me.lblCarteira.Size = New System.Drawing.Size(64, 13)
        Me.lblCarteira.TabIndex = 97
        Me.lblCarteira.Text = "CARTEIRA"
        '
        'txtLancamento
        '
        Me.txtLancamento.Enabled = False
        Me.txtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancamento.Location = New System.Drawing.Point(147, 16)
        Me.txtLancamento.MaxLength = 9
        Me.txtLancamento.Name = "txtLancamento"
        Me.txtLancamento.Size = New System.Drawing.Size(60, 21)
        Me.txtLancamento.TabIndex = 1
        Me.txtLancamento.Tag = ""
        Me.txtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(64, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Lançamento"
        '
        'pnlProdutoDevolvido
        '
        Me.pnlProdutoDevolvido.Controls.Add(Me.dgvItensDevolvidos)
        Me.pnlProdutoDevolvido.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlProdutoDevolvido.Location = New System.Drawing.Point(0, 165)
        Me.pnlProdutoDevolvido.Name = "pnlProdutoDevolvido"
        Me.pnlProdutoDevolvido.Size = New System.Drawing.Size(961, 138)
        Me.pnlProdutoDevolvido.TabIndex = 267
        '
        'dgvItensDevolvidos
        '
        Me.dgvItensDevolvidos.AllowUserToAddRows = False
        Me.dgvItensDevolvidos.AllowUserToDeleteRows = False
        Me.dgvItensDevolvidos.AllowUserToOrderColumns = True
        Me.dgvItensDevolvidos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvItensDevolvidos.BackgroundColor = System.Drawing.Color.White
        Me.dgvItensDevolvidos.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvItensDevolvidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_TOTAL})
        Me.dgvItensDevolvidos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvItensDevolvidos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvItensDevolvidos.Location = New System.Drawing.Point(0, 0)
        Me.dgvItensDevolvidos.MultiSelect = False
        Me.dgvItensDevolvidos.Name = "dgvItensDevolvidos"
        Me.dgvItensDevolvidos.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvItensDevolvidos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvItensDevolvidos.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvItensDevolvidos.RowTemplate.Height = 16
        Me.dgvItensDevolvidos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvItensDevolvidos.Size = New System.Drawing.Size(961, 138)
        Me.dgvItensDevolvidos.TabIndex = 267
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CodigoItem"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CodigoMaterial"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.HeaderText = "Código"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 75
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "Material"
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.MinimumWidth = 300
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "Quantidade"
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.MinimumWidth = 120
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 120
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "ValorUnitario"
        Me.VL_UNITARIO.HeaderText = "Valor Unit."
        Me.VL_UNITARIO.MinimumWidth = 120
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.ReadOnly = True
        Me.VL_UNITARIO.Width = 120
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "ValorTotal"
        Me.VL_TOTAL.HeaderText = "Valor Total"
        Me.VL_TOTAL.MinimumWidth = 120
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.Width = 120
        '
        'pnlAgregadoIndustrializado
        '
        Me.pnlAgregadoIndustrializado.Controls.Add(Me.Label3)
        Me.pnlAgregadoIndustrializado.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAgregadoIndustrializado.Location = New System.Drawing.Point(0, 303)
        Me.pnlAgregadoIndustrializado.Name = "pnlAgregadoIndustrializado"
        Me.pnlAgregadoIndustrializado.Size = New System.Drawing.Size(961, 29)
        Me.pnlAgregadoIndustrializado.TabIndex = 268
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 103
        Me.Label3.Text = "Itens Venda"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dgvItensVenda)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 332)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(961, 222)
        Me.Panel1.TabIndex = 269
        '
        'dgvItensVenda
        '
        Me.dgvItensVenda.AllowUserToAddRows = False
        Me.dgvItensVenda.AllowUserToDeleteRows = False
        Me.dgvItensVenda.AllowUserToOrderColumns = True
        Me.dgvItensVenda.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvItensVenda.BackgroundColor = System.Drawing.Color.White
        Me.dgvItensVenda.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvItensVenda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodigoItem, Me.CodigoMaterial, Me.DescricaoMaterial, Me.NumeroQuantidadeApontada, Me.ValorUnitario, Me.ValorTotal})
        Me.dgvItensVenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvItensVenda.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvItensVenda.Location = New System.Drawing.Point(0, 0)
        Me.dgvItensVenda.MultiSelect = False
        Me.dgvItensVenda.Name = "dgvItensVenda"
        Me.dgvItensVenda.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvItensVenda.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvItensVenda.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvItensVenda.RowTemplate.Height = 16
        Me.dgvItensVenda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvItensVenda.Size = New System.Drawing.Size(961, 222)
        Me.dgvItensVenda.TabIndex = 268
        '
        'CodigoItem
        '
        Me.CodigoItem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoItem.DataPropertyName = "CodigoItem"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CodigoItem.DefaultCellStyle = DataGridViewCellStyle5
        Me.CodigoItem.FillWeight = 47.70442!
        Me.CodigoItem.HeaderText = "Item"
        Me.CodigoItem.Name = "CodigoItem"
        Me.CodigoItem.ReadOnly = True
        Me.CodigoItem.Width = 40
        '
        'CodigoMaterial
        '
        Me.CodigoMaterial.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoMaterial.DataPropertyName = "CodigoMaterial"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CodigoMaterial.DefaultCellStyle = DataGridViewCellStyle6
        Me.CodigoMaterial.HeaderText = "Código"
        Me.CodigoMaterial.Name = "CodigoMaterial"
        Me.CodigoMaterial.ReadOnly = True
        Me.CodigoMaterial.Width = 75
        '
        'DescricaoMaterial
        '
        Me.DescricaoMaterial.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescricaoMaterial.DataPropertyName = "DescricaoMaterial"
        Me.DescricaoMaterial.HeaderText = "Produto"
        Me.DescricaoMaterial.MinimumWidth = 300
        Me.DescricaoMaterial.Name = "DescricaoMaterial"
        Me.DescricaoMaterial.ReadOnly = True
        '
        'NumeroQuantidadeApontada
        '
        Me.NumeroQuantidadeApontada.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NumeroQuantidadeApontada.DataPropertyName = "NumeroQuantidadeApontada"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N7"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.NumeroQuantidadeApontada.DefaultCellStyle = DataGridViewCellStyle7
        Me.NumeroQuantidadeApontada.HeaderText = "Quantidade"
        Me.NumeroQuantidadeApontada.MinimumWidth = 120
        Me.NumeroQuantidadeApontada.Name = "NumeroQuantidadeApontada"
        Me.NumeroQuantidadeApontada.Width = 120
        '
        'ValorUnitario
        '
        Me.ValorUnitario.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ValorUnitario.DataPropertyName = "ValorUnitario"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N7"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.ValorUnitario.DefaultCellStyle = DataGridViewCellStyle8
        Me.ValorUnitario.HeaderText = "Valor Unit."
        Me.ValorUnitario.MinimumWidth = 120
        Me.ValorUnitario.Name = "ValorUnitario"
        Me.ValorUnitario.Width = 120
        '
        'ValorTotal
        '
        Me.ValorTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ValorTotal.DataPropertyName = "ValorTotal"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N7"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.ValorTotal.DefaultCellStyle = DataGridViewCellStyle9
        Me.ValorTotal.HeaderText = "Valor Total"
        Me.ValorTotal.MinimumWidth = 120
        Me.ValorTotal.Name = "ValorTotal"
        Me.ValorTotal.ReadOnly = True
        Me.ValorTotal.Width = 120
        '
        'frmGeracaoNotaVenda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(961, 554)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlAgregadoIndustrializado)
        Me.Controls.Add(Me.pnlProdutoDevolvido)
        Me.Controls.Add(Me.pnlLancamento)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frmGeracaoNotaVenda"
        Me.Text = "Geração de Nota de Venda"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnlLancamento.ResumeLayout(False)
        Me.pnlLancamento.PerformLayout()
        Me.pnlProdutoDevolvido.ResumeLayout(False)
        CType(Me.dgvItensDevolvidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAgregadoIndustrializado.ResumeLayout(False)
        Me.pnlAgregadoIndustrializado.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvItensVenda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnGerarNotaVenda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlLancamento As System.Windows.Forms.Panel
    Friend WithEvents txtCarteira As System.Windows.Forms.TextBox
    Friend WithEvents lbkCarteira As System.Windows.Forms.Label
    Friend WithEvents btnCarteira As System.Windows.Forms.Button
    Friend WithEvents lblCarteira As System.Windows.Forms.Label
    Friend WithEvents txtLancamento As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFormaPagamento As System.Windows.Forms.TextBox
    Friend WithEvents lbkFormaPagamento As System.Windows.Forms.Label
    Friend WithEvents btnFormaPagamento As System.Windows.Forms.Button
    Friend WithEvents lblFormaPagamento As System.Windows.Forms.Label
    Friend WithEvents pnlProdutoDevolvido As System.Windows.Forms.Panel
    Friend WithEvents pnlAgregadoIndustrializado As System.Windows.Forms.Panel
    Friend WithEvents dgvItensDevolvidos As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvItensVenda As System.Windows.Forms.DataGridView
    Friend WithEvents CodigoItem As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CodigoMaterial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescricaoMaterial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumeroQuantidadeApontada As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValorUnitario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValorTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
