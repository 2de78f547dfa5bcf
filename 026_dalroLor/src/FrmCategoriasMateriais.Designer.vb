<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCategoriasMateriais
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCategoriasMateriais))
        Me.tbpnlPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlMenu = New System.Windows.Forms.Panel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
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
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.btnCodigoCategoriaPai = New System.Windows.Forms.Button()
        Me.lblCategoriaPai = New System.Windows.Forms.Label()
        Me.lbIntegrarEcommerce = New System.Windows.Forms.Label()
        Me.lbAtivo = New System.Windows.Forms.Label()
        Me.cmbIntegrarEcommerce = New System.Windows.Forms.ComboBox()
        Me.cmbAtivo = New System.Windows.Forms.ComboBox()
        Me.txtDescricaoCategoria = New System.Windows.Forms.TextBox()
        Me.lbDescricaoCategoria = New System.Windows.Forms.Label()
        Me.txtUrlEcommerce = New System.Windows.Forms.TextBox()
        Me.lbUrlEcommerce = New System.Windows.Forms.Label()
        Me.txtCodigoCategoriaEcommerce = New System.Windows.Forms.TextBox()
        Me.lbCodigoCategoriaEcommerce = New System.Windows.Forms.Label()
        Me.txtCodigoCategoriaPai = New System.Windows.Forms.TextBox()
        Me.lbCodigoCategoriaPai = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbpnlPrincipal.SuspendLayout()
        Me.pnlMenu.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnlPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbpnlPrincipal
        '
        Me.tbpnlPrincipal.ColumnCount = 1
        Me.tbpnlPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbpnlPrincipal.Controls.Add(Me.pnlMenu, 0, 0)
        Me.tbpnlPrincipal.Controls.Add(Me.pnlStatus, 0, 1)
        Me.tbpnlPrincipal.Controls.Add(Me.pnlPrincipal, 0, 2)
        Me.tbpnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbpnlPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbpnlPrincipal.Name = "tbpnlPrincipal"
        Me.tbpnlPrincipal.RowCount = 3
        Me.tbpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tbpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tbpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbpnlPrincipal.Size = New System.Drawing.Size(1034, 681)
        Me.tbpnlPrincipal.TabIndex = 0
        '
        'pnlMenu
        '
        Me.pnlMenu.Controls.Add(Me.bar_Menu)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMenu.Location = New System.Drawing.Point(3, 3)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(1028, 24)
        Me.pnlMenu.TabIndex = 0
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnPesquisar, Me.separador2, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.separador4, Me.btnSair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1028, 25)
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
        'btnPesquisar
        '
        Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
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
        Me.pnlStatus.Size = New System.Drawing.Size(1028, 22)
        Me.pnlStatus.TabIndex = 1
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lblDataCadastro, Me.ed_Usuario_Cadastro, Me.lblUsuario, Me.ed_DtAtualizacao, Me.lblDataAtualizacao, Me.ed_Usuario_Atualizou, Me.lblUsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1028, 22)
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
        Me.pnlPrincipal.Controls.Add(Me.lblCodigo)
        Me.pnlPrincipal.Controls.Add(Me.btnCodigoCategoriaPai)
        Me.pnlPrincipal.Controls.Add(Me.lblCategoriaPai)
        Me.pnlPrincipal.Controls.Add(Me.lbIntegrarEcommerce)
        Me.pnlPrincipal.Controls.Add(Me.lbAtivo)
        Me.pnlPrincipal.Controls.Add(Me.cmbIntegrarEcommerce)
        Me.pnlPrincipal.Controls.Add(Me.cmbAtivo)
        Me.pnlPrincipal.Controls.Add(Me.txtDescricaoCategoria)
        Me.pnlPrincipal.Controls.Add(Me.lbDescricaoCategoria)
        Me.pnlPrincipal.Controls.Add(Me.txtUrlEcommerce)
        Me.pnlPrincipal.Controls.Add(Me.lbUrlEcommerce)
        Me.pnlPrincipal.Controls.Add(Me.txtCodigoCategoriaEcommerce)
        Me.pnlPrincipal.Controls.Add(Me.lbCodigoCategoriaEcommerce)
        Me.pnlPrincipal.Controls.Add(Me.txtCodigoCategoriaPai)
        Me.pnlPrincipal.Controls.Add(Me.lbCodigoCategoriaPai)
        Me.pnlPrincipal.Controls.Add(Me.txtCodigo)
        Me.pnlPrincipal.Controls.Add(Me.Label1)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrincipal.Location = New System.Drawing.Point(3, 61)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Size = New System.Drawing.Size(1028, 617)
        Me.pnlPrincipal.TabIndex = 2
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(269, 15)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(42, 13)
        Me.lblCodigo.TabIndex = 100
        Me.lblCodigo.Tag = "CD_CATEGORIA"
        Me.lblCodigo.Text = "00000"
        Me.lblCodigo.Visible = False
        '
        'btnCodigoCategoriaPai
        '
        Me.btnCodigoCategoriaPai.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCodigoCategoriaPai.Location = New System.Drawing.Point(265, 60)
        Me.btnCodigoCategoriaPai.Name = "btnCodigoCategoriaPai"
        Me.btnCodigoCategoriaPai.Size = New System.Drawing.Size(25, 23)
        Me.btnCodigoCategoriaPai.TabIndex = 98
        Me.btnCodigoCategoriaPai.Tag = ""
        Me.btnCodigoCategoriaPai.Text = "..."
        Me.btnCodigoCategoriaPai.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCodigoCategoriaPai.UseVisualStyleBackColor = True
        '
        'lblCategoriaPai
        '
        Me.lblCategoriaPai.AutoSize = True
        Me.lblCategoriaPai.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategoriaPai.Location = New System.Drawing.Point(292, 65)
        Me.lblCategoriaPai.Name = "lblCategoriaPai"
        Me.lblCategoriaPai.Size = New System.Drawing.Size(128, 13)
        Me.lblCategoriaPai.TabIndex = 99
        Me.lblCategoriaPai.Text = "CategoriaEcommerce"
        '
        'lbIntegrarEcommerce
        '
        Me.lbIntegrarEcommerce.AutoSize = True
        Me.lbIntegrarEcommerce.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIntegrarEcommerce.Location = New System.Drawing.Point(41, 159)
        Me.lbIntegrarEcommerce.Name = "lbIntegrarEcommerce"
        Me.lbIntegrarEcommerce.Size = New System.Drawing.Size(124, 13)
        Me.lbIntegrarEcommerce.TabIndex = 18
        Me.lbIntegrarEcommerce.Text = "Integrar Ecommerce"
        '
        'lbAtivo
        '
        Me.lbAtivo.AutoSize = True
        Me.lbAtivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtivo.Location = New System.Drawing.Point(126, 135)
        Me.lbAtivo.Name = "lbAtivo"
        Me.lbAtivo.Size = New System.Drawing.Size(37, 13)
        Me.lbAtivo.TabIndex = 17
        Me.lbAtivo.Text = "Ativo"
        '
        'cmbIntegrarEcommerce
        '
        Me.cmbIntegrarEcommerce.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntegrarEcommerce.FormattingEnabled = True
        Me.cmbIntegrarEcommerce.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIntegrarEcommerce.Location = New System.Drawing.Point(183, 156)
        Me.cmbIntegrarEcommerce.Name = "cmbIntegrarEcommerce"
        Me.cmbIntegrarEcommerce.Size = New System.Drawing.Size(80, 21)
        Me.cmbIntegrarEcommerce.TabIndex = 16
        Me.cmbIntegrarEcommerce.Tag = "X_INTEGRAR_ECOMMERCE"
        '
        'cmbAtivo
        '
        Me.cmbAtivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAtivo.FormattingEnabled = True
        Me.cmbAtivo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbAtivo.Location = New System.Drawing.Point(183, 132)
        Me.cmbAtivo.Name = "cmbAtivo"
        Me.cmbAtivo.Size = New System.Drawing.Size(80, 21)
        Me.cmbAtivo.TabIndex = 15
        Me.cmbAtivo.Tag = "X_ATIVO"
        '
        'txtDescricaoCategoria
        '
        Me.txtDescricaoCategoria.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescricaoCategoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoCategoria.Location = New System.Drawing.Point(183, 36)
        Me.txtDescricaoCategoria.Name = "txtDescricaoCategoria"
        Me.txtDescricaoCategoria.Size = New System.Drawing.Size(450, 21)
        Me.txtDescricaoCategoria.TabIndex = 13
        Me.txtDescricaoCategoria.Tag = "DS_CATEGORIA"
        '
        'lbDescricaoCategoria
        '
        Me.lbDescricaoCategoria.AutoSize = True
        Me.lbDescricaoCategoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricaoCategoria.Location = New System.Drawing.Point(45, 39)
        Me.lbDescricaoCategoria.Name = "lbDescricaoCategoria"
        Me.lbDescricaoCategoria.Size = New System.Drawing.Size(120, 13)
        Me.lbDescricaoCategoria.TabIndex = 14
        Me.lbDescricaoCategoria.Text = "Descrição Categoria"
        '
        'txtUrlEcommerce
        '
        Me.txtUrlEcommerce.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUrlEcommerce.Location = New System.Drawing.Point(183, 108)
        Me.txtUrlEcommerce.Name = "txtUrlEcommerce"
        Me.txtUrlEcommerce.Size = New System.Drawing.Size(450, 21)
        Me.txtUrlEcommerce.TabIndex = 11
        Me.txtUrlEcommerce.Tag = "DS_URL_ECOMMERCE"
        '
        'lbUrlEcommerce
        '
        Me.lbUrlEcommerce.AutoSize = True
        Me.lbUrlEcommerce.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUrlEcommerce.Location = New System.Drawing.Point(88, 111)
        Me.lbUrlEcommerce.Name = "lbUrlEcommerce"
        Me.lbUrlEcommerce.Size = New System.Drawing.Size(77, 13)
        Me.lbUrlEcommerce.TabIndex = 12
        Me.lbUrlEcommerce.Text = "Url Ecommerce"
        '
        'txtCodigoCategoriaEcommerce
        '
        Me.txtCodigoCategoriaEcommerce.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoCategoriaEcommerce.Location = New System.Drawing.Point(183, 84)
        Me.txtCodigoCategoriaEcommerce.Name = "txtCodigoCategoriaEcommerce"
        Me.txtCodigoCategoriaEcommerce.Size = New System.Drawing.Size(80, 21)
        Me.txtCodigoCategoriaEcommerce.TabIndex = 9
        Me.txtCodigoCategoriaEcommerce.Tag = "CD_CATEGORIA_ECOMMERCE"
        '
        'lbCodigoCategoriaEcommerce
        '
        Me.lbCodigoCategoriaEcommerce.AutoSize = True
        Me.lbCodigoCategoriaEcommerce.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigoCategoriaEcommerce.Location = New System.Drawing.Point(68, 87)
        Me.lbCodigoCategoriaEcommerce.Name = "lbCodigoCategoriaEcommerce"
        Me.lbCodigoCategoriaEcommerce.Size = New System.Drawing.Size(97, 13)
        Me.lbCodigoCategoriaEcommerce.TabIndex = 10
        Me.lbCodigoCategoriaEcommerce.Text = "Código Ecommerce"
        '
        'txtCodigoCategoriaPai
        '
        Me.txtCodigoCategoriaPai.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoCategoriaPai.Location = New System.Drawing.Point(183, 60)
        Me.txtCodigoCategoriaPai.Name = "txtCodigoCategoriaPai"
        Me.txtCodigoCategoriaPai.Size = New System.Drawing.Size(80, 21)
        Me.txtCodigoCategoriaPai.TabIndex = 7
        Me.txtCodigoCategoriaPai.Tag = "CD_CATEGORIA_PAI"
        '
        'lbCodigoCategoriaPai
        '
        Me.lbCodigoCategoriaPai.AutoSize = True
        Me.lbCodigoCategoriaPai.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigoCategoriaPai.Location = New System.Drawing.Point(40, 63)
        Me.lbCodigoCategoriaPai.Name = "lbCodigoCategoriaPai"
        Me.lbCodigoCategoriaPai.Size = New System.Drawing.Size(123, 13)
        Me.lbCodigoCategoriaPai.TabIndex = 8
        Me.lbCodigoCategoriaPai.Text = "Código Categoria Pai"
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(183, 12)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(80, 21)
        Me.txtCodigo.TabIndex = 5
        Me.txtCodigo.Tag = "CD_CATEGORIA"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(120, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Código"
        '
        'FrmCategoriasMateriais
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1034, 681)
        Me.Controls.Add(Me.tbpnlPrincipal)
        Me.Name = "FrmCategoriasMateriais"
        Me.Text = "Cadastro Categorias Materiais"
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
        Me.pnlPrincipal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbpnlPrincipal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlMenu As System.Windows.Forms.Panel
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSair As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDataCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUsuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDataAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlPrincipal As System.Windows.Forms.Panel
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUrlEcommerce As System.Windows.Forms.TextBox
    Friend WithEvents lbUrlEcommerce As System.Windows.Forms.Label
    Friend WithEvents txtCodigoCategoriaEcommerce As System.Windows.Forms.TextBox
    Friend WithEvents lbCodigoCategoriaEcommerce As System.Windows.Forms.Label
    Friend WithEvents txtCodigoCategoriaPai As System.Windows.Forms.TextBox
    Friend WithEvents lbCodigoCategoriaPai As System.Windows.Forms.Label
    Friend WithEvents txtDescricaoCategoria As System.Windows.Forms.TextBox
    Friend WithEvents lbDescricaoCategoria As System.Windows.Forms.Label
    Friend WithEvents lbIntegrarEcommerce As System.Windows.Forms.Label
    Friend WithEvents lbAtivo As System.Windows.Forms.Label
    Friend WithEvents cmbIntegrarEcommerce As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAtivo As System.Windows.Forms.ComboBox
    Friend WithEvents btnCodigoCategoriaPai As System.Windows.Forms.Button
    Friend WithEvents lblCategoriaPai As System.Windows.Forms.Label
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
End Class
