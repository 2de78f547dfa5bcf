<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMateriaisCategorias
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

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMateriaisCategorias))
        Me.tbpnlPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlMenu = New System.Windows.Forms.Panel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSair = New System.Windows.Forms.ToolStripButton()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDataCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDataAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.gbxCategoria = New System.Windows.Forms.GroupBox()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.btnCodigoCategoria = New System.Windows.Forms.Button()
        Me.lblCategoria = New System.Windows.Forms.Label()
        Me.txtCodigoCategoria = New System.Windows.Forms.TextBox()
        Me.lbCodigoCategoria = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlDadosMaterial = New System.Windows.Forms.Panel()
        Me.gbxMaterial = New System.Windows.Forms.GroupBox()
        Me.txtDescricaoMaterial = New System.Windows.Forms.TextBox()
        Me.lbDescricaoMaterial = New System.Windows.Forms.Label()
        Me.txtCodigoMaterial = New System.Windows.Forms.TextBox()
        Me.lbCodigoMaterial = New System.Windows.Forms.Label()
        Me.pnlGrid = New System.Windows.Forms.Panel()
        Me.dgvCategorias = New System.Windows.Forms.DataGridView()
        Me.CD_CODIGO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CATEGORIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CATEGORIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tbpnlPrincipal.SuspendLayout()
        Me.pnlMenu.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnlPrincipal.SuspendLayout()
        Me.gbxCategoria.SuspendLayout()
        Me.pnlDadosMaterial.SuspendLayout()
        Me.gbxMaterial.SuspendLayout()
        Me.pnlGrid.SuspendLayout()
        CType(Me.dgvCategorias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbpnlPrincipal
        '
        Me.tbpnlPrincipal.ColumnCount = 1
        Me.tbpnlPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbpnlPrincipal.Controls.Add(Me.pnlMenu, 0, 0)
        Me.tbpnlPrincipal.Controls.Add(Me.pnlStatus, 0, 1)
        Me.tbpnlPrincipal.Controls.Add(Me.pnlPrincipal, 0, 3)
        Me.tbpnlPrincipal.Controls.Add(Me.pnlDadosMaterial, 0, 2)
        Me.tbpnlPrincipal.Controls.Add(Me.pnlGrid, 0, 4)
        Me.tbpnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbpnlPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbpnlPrincipal.Name = "tbpnlPrincipal"
        Me.tbpnlPrincipal.RowCount = 5
        Me.tbpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tbpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tbpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tbpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tbpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbpnlPrincipal.Size = New System.Drawing.Size(1160, 741)
        Me.tbpnlPrincipal.TabIndex = 1
        '
        'pnlMenu
        '
        Me.pnlMenu.Controls.Add(Me.bar_Menu)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMenu.Location = New System.Drawing.Point(3, 3)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(1154, 24)
        Me.pnlMenu.TabIndex = 0
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnInformacao, Me.separador4, Me.btnSair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1154, 25)
        Me.bar_Menu.TabIndex = 1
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
        Me.btnCancelar.Text = "."
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        Me.btnInformacao.Text = "ToolStripButton4"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btnSair
        '
        Me.btnSair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
        Me.btnSair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(23, 22)
        '
        'pnlStatus
        '
        Me.pnlStatus.Controls.Add(Me.stb_Usuarios)
        Me.pnlStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlStatus.Location = New System.Drawing.Point(3, 33)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(1154, 22)
        Me.pnlStatus.TabIndex = 1
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lblDataCadastro, Me.ed_Usuario_Cadastro, Me.lblUsuario, Me.ed_DtAtualizacao, Me.lblDataAtualizacao, Me.ed_Usuario_Atualizou, Me.lblUsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1154, 22)
        Me.stb_Usuarios.TabIndex = 2
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lblDataCadastro
        '
        Me.lblDataCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblDataCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lblDataCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataCadastro.Name = "lblDataCadastro"
        Me.lblDataCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lblDataCadastro.Text = "99/99/9999 00:00:00"
        Me.lblDataCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lblUsuario
        '
        Me.lblUsuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(111, 17)
        Me.lblUsuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lblDataAtualizacao
        '
        Me.lblDataAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataAtualizacao.Name = "lblDataAtualizacao"
        Me.lblDataAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lblDataAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lblUsuarioAt
        '
        Me.lblUsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioAt.Name = "lblUsuarioAt"
        Me.lblUsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lblUsuarioAt.Text = "Usuário Atualizou"
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.Controls.Add(Me.gbxCategoria)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrincipal.Location = New System.Drawing.Point(3, 121)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Size = New System.Drawing.Size(1154, 84)
        Me.pnlPrincipal.TabIndex = 2
        '
        'gbxCategoria
        '
        Me.gbxCategoria.Controls.Add(Me.lblCodigo)
        Me.gbxCategoria.Controls.Add(Me.btnCodigoCategoria)
        Me.gbxCategoria.Controls.Add(Me.lblCategoria)
        Me.gbxCategoria.Controls.Add(Me.txtCodigoCategoria)
        Me.gbxCategoria.Controls.Add(Me.lbCodigoCategoria)
        Me.gbxCategoria.Controls.Add(Me.txtCodigo)
        Me.gbxCategoria.Controls.Add(Me.Label1)
        Me.gbxCategoria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxCategoria.Location = New System.Drawing.Point(0, 0)
        Me.gbxCategoria.Name = "gbxCategoria"
        Me.gbxCategoria.Size = New System.Drawing.Size(1154, 84)
        Me.gbxCategoria.TabIndex = 0
        Me.gbxCategoria.TabStop = False
        Me.gbxCategoria.Text = " Categoria Material "
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(270, 32)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(42, 13)
        Me.lblCodigo.TabIndex = 117
        Me.lblCodigo.Tag = "CD_CODIGO"
        Me.lblCodigo.Text = "00000"
        Me.lblCodigo.Visible = False
        '
        'btnCodigoCategoria
        '
        Me.btnCodigoCategoria.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCodigoCategoria.Location = New System.Drawing.Point(266, 53)
        Me.btnCodigoCategoria.Name = "btnCodigoCategoria"
        Me.btnCodigoCategoria.Size = New System.Drawing.Size(25, 23)
        Me.btnCodigoCategoria.TabIndex = 115
        Me.btnCodigoCategoria.Tag = ""
        Me.btnCodigoCategoria.Text = "..."
        Me.btnCodigoCategoria.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCodigoCategoria.UseVisualStyleBackColor = True
        '
        'lblCategoria
        '
        Me.lblCategoria.AutoSize = True
        Me.lblCategoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategoria.Location = New System.Drawing.Point(293, 58)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Size = New System.Drawing.Size(128, 13)
        Me.lblCategoria.TabIndex = 116
        Me.lblCategoria.Text = "CategoriaEcommerce"
        '
        'txtCodigoCategoria
        '
        Me.txtCodigoCategoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoCategoria.Location = New System.Drawing.Point(184, 53)
        Me.txtCodigoCategoria.Name = "txtCodigoCategoria"
        Me.txtCodigoCategoria.Size = New System.Drawing.Size(80, 21)
        Me.txtCodigoCategoria.TabIndex = 103
        Me.txtCodigoCategoria.Tag = "CD_CATEGORIA"
        '
        'lbCodigoCategoria
        '
        Me.lbCodigoCategoria.AutoSize = True
        Me.lbCodigoCategoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigoCategoria.Location = New System.Drawing.Point(63, 56)
        Me.lbCodigoCategoria.Name = "lbCodigoCategoria"
        Me.lbCodigoCategoria.Size = New System.Drawing.Size(103, 13)
        Me.lbCodigoCategoria.TabIndex = 104
        Me.lbCodigoCategoria.Text = "Código Categoria"
        '
        'txtCodigo
        '
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(184, 29)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(80, 21)
        Me.txtCodigo.TabIndex = 101
        Me.txtCodigo.Tag = "CD_CODIGO"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(121, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 102
        Me.Label1.Text = "Código"
        '
        'pnlDadosMaterial
        '
        Me.pnlDadosMaterial.Controls.Add(Me.gbxMaterial)
        Me.pnlDadosMaterial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDadosMaterial.Location = New System.Drawing.Point(3, 61)
        Me.pnlDadosMaterial.Name = "pnlDadosMaterial"
        Me.pnlDadosMaterial.Size = New System.Drawing.Size(1154, 54)
        Me.pnlDadosMaterial.TabIndex = 3
        '
        'gbxMaterial
        '
        Me.gbxMaterial.Controls.Add(Me.txtDescricaoMaterial)
        Me.gbxMaterial.Controls.Add(Me.lbDescricaoMaterial)
        Me.gbxMaterial.Controls.Add(Me.txtCodigoMaterial)
        Me.gbxMaterial.Controls.Add(Me.lbCodigoMaterial)
        Me.gbxMaterial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxMaterial.Location = New System.Drawing.Point(0, 0)
        Me.gbxMaterial.Name = "gbxMaterial"
        Me.gbxMaterial.Size = New System.Drawing.Size(1154, 54)
        Me.gbxMaterial.TabIndex = 0
        Me.gbxMaterial.TabStop = False
        Me.gbxMaterial.Text = " Material "
        '
        'txtDescricaoMaterial
        '
        Me.txtDescricaoMaterial.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescricaoMaterial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoMaterial.Location = New System.Drawing.Point(350, 19)
        Me.txtDescricaoMaterial.Name = "txtDescricaoMaterial"
        Me.txtDescricaoMaterial.Size = New System.Drawing.Size(450, 21)
        Me.txtDescricaoMaterial.TabIndex = 111
        Me.txtDescricaoMaterial.Tag = ""
        '
        'lbDescricaoMaterial
        '
        Me.lbDescricaoMaterial.AutoSize = True
        Me.lbDescricaoMaterial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricaoMaterial.Location = New System.Drawing.Point(282, 22)
        Me.lbDescricaoMaterial.Name = "lbDescricaoMaterial"
        Me.lbDescricaoMaterial.Size = New System.Drawing.Size(62, 13)
        Me.lbDescricaoMaterial.TabIndex = 112
        Me.lbDescricaoMaterial.Text = "Descrição"
        '
        'txtCodigoMaterial
        '
        Me.txtCodigoMaterial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoMaterial.Location = New System.Drawing.Point(184, 19)
        Me.txtCodigoMaterial.Name = "txtCodigoMaterial"
        Me.txtCodigoMaterial.Size = New System.Drawing.Size(80, 21)
        Me.txtCodigoMaterial.TabIndex = 103
        Me.txtCodigoMaterial.Tag = "CD_MATERIAL"
        '
        'lbCodigoMaterial
        '
        Me.lbCodigoMaterial.AutoSize = True
        Me.lbCodigoMaterial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigoMaterial.Location = New System.Drawing.Point(121, 22)
        Me.lbCodigoMaterial.Name = "lbCodigoMaterial"
        Me.lbCodigoMaterial.Size = New System.Drawing.Size(45, 13)
        Me.lbCodigoMaterial.TabIndex = 104
        Me.lbCodigoMaterial.Text = "Código"
        '
        'pnlGrid
        '
        Me.pnlGrid.Controls.Add(Me.dgvCategorias)
        Me.pnlGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGrid.Location = New System.Drawing.Point(3, 211)
        Me.pnlGrid.Name = "pnlGrid"
        Me.pnlGrid.Size = New System.Drawing.Size(1154, 527)
        Me.pnlGrid.TabIndex = 4
        '
        'dgvCategorias
        '
        Me.dgvCategorias.AllowUserToAddRows = False
        Me.dgvCategorias.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvCategorias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCategorias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_CODIGO, Me.CD_CATEGORIA, Me.DS_CATEGORIA})
        Me.dgvCategorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCategorias.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvCategorias.Location = New System.Drawing.Point(0, 0)
        Me.dgvCategorias.MultiSelect = False
        Me.dgvCategorias.Name = "dgvCategorias"
        Me.dgvCategorias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCategorias.Size = New System.Drawing.Size(1154, 527)
        Me.dgvCategorias.TabIndex = 0
        '
        'CD_CODIGO
        '
        Me.CD_CODIGO.DataPropertyName = "CD_CODIGO"
        Me.CD_CODIGO.HeaderText = "Código"
        Me.CD_CODIGO.Name = "CD_CODIGO"
        '
        'CD_CATEGORIA
        '
        Me.CD_CATEGORIA.DataPropertyName = "CD_CATEGORIA"
        Me.CD_CATEGORIA.HeaderText = "Código Categoria"
        Me.CD_CATEGORIA.Name = "CD_CATEGORIA"
        Me.CD_CATEGORIA.Width = 120
        '
        'DS_CATEGORIA
        '
        Me.DS_CATEGORIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CATEGORIA.DataPropertyName = "DS_CATEGORIA"
        Me.DS_CATEGORIA.HeaderText = "Descrição"
        Me.DS_CATEGORIA.Name = "DS_CATEGORIA"
        '
        'FrmMateriaisCategorias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1160, 741)
        Me.Controls.Add(Me.tbpnlPrincipal)
        Me.Name = "FrmMateriaisCategorias"
        Me.Text = "Detalhamento Categorias Materiais"
        Me.tbpnlPrincipal.ResumeLayout(False)
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlMenu.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnlPrincipal.ResumeLayout(False)
        Me.gbxCategoria.ResumeLayout(False)
        Me.gbxCategoria.PerformLayout()
        Me.pnlDadosMaterial.ResumeLayout(False)
        Me.gbxMaterial.ResumeLayout(False)
        Me.gbxMaterial.PerformLayout()
        Me.pnlGrid.ResumeLayout(False)
        CType(Me.dgvCategorias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbpnlPrincipal As TableLayoutPanel
    Friend WithEvents pnlMenu As Panel
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btnNovo As ToolStripButton
    Friend WithEvents btnEditar As ToolStripButton
    Friend WithEvents btnExcluir As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btnSalvar As ToolStripButton
    Friend WithEvents btnCancelar As ToolStripButton
    Friend WithEvents separador3 As ToolStripSeparator
    Friend WithEvents btnInformacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btnSair As ToolStripButton
    Friend WithEvents pnlStatus As Panel
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lblDataCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lblUsuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lblDataAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lblUsuarioAt As ToolStripStatusLabel
    Friend WithEvents pnlPrincipal As Panel
    Friend WithEvents pnlDadosMaterial As Panel
    Friend WithEvents pnlGrid As Panel
    Friend WithEvents gbxCategoria As GroupBox
    Friend WithEvents lblCodigo As Label
    Friend WithEvents btnCodigoCategoria As Button
    Friend WithEvents lblCategoria As Label
    Friend WithEvents txtCodigoCategoria As TextBox
    Friend WithEvents lbCodigoCategoria As Label
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents gbxMaterial As GroupBox
    Friend WithEvents txtCodigoMaterial As TextBox
    Friend WithEvents lbCodigoMaterial As Label
    Friend WithEvents dgvCategorias As DataGridView
    Friend WithEvents txtDescricaoMaterial As TextBox
    Friend WithEvents lbDescricaoMaterial As Label
    Friend WithEvents CD_CODIGO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CATEGORIA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CATEGORIA As DataGridViewTextBoxColumn
End Class
