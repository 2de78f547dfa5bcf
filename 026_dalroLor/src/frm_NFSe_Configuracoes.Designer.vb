Partial Class frm_NFSe_Configuracoes
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_NFSe_Configuracoes))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_ImprimirBoleto = New System.Windows.Forms.ComboBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_NrCNPJ = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Senha = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Sistema_NFSe = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Cancelar_Somente_Site = New System.Windows.Forms.ComboBox()
        Me.lab_Cancelar_Somente_Site = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbRegimeEspecial = New System.Windows.Forms.ComboBox()
        Me.txt_Chave_Acesso = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE = New System.Windows.Forms.ComboBox()
        Me.lab_Adiciona_Forma_Pagamento_Parcela_XML_NFSE = New System.Windows.Forms.Label()
        Me.txt_Inscricao_Mobiliaria = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Tipo_Tributacao_Prestador = New System.Windows.Forms.ComboBox()
        Me.txt_Codigo_Usuario = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Codigo_Contribuinte_RPS = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbVersaoNFSe = New System.Windows.Forms.ComboBox()
        Me.cmbConcatenarValorServico = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtToken = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbUtilizarApi = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.txtSenhaCertificado = New System.Windows.Forms.TextBox()
        Me.cmbNaturezaOperacao = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbl_CadastradoSucesso = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbConcatenarServicos = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Incentivo_Cultural = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbNRSimplesNacional = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.pnlVersaoSoftware = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.pnlToken = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.pnl_NRSimplesNacional = New System.Windows.Forms.Panel()
        Me.pnl_NRRegimeApuracao = New System.Windows.Forms.Panel()
        Me.cmbNrRegimeApuracao = New System.Windows.Forms.ComboBox()
        Me.pnl_SimplesNacionalAtividade = New System.Windows.Forms.Panel()
        Me.lb_SimplesNacionalAtividade = New System.Windows.Forms.Label()
        Me.cmb_SimplesNacionalAtividade = New System.Windows.Forms.ComboBox()
        Me.pnl_NrRegimeEspecial = New System.Windows.Forms.Panel()
        Me.pnlCodigoUsuario = New System.Windows.Forms.Panel()
        Me.pnlCodigoContribuinte = New System.Windows.Forms.Panel()
        Me.pnlTipoTributacaoPrestador = New System.Windows.Forms.Panel()
        Me.pnlCancelarSomenteSite = New System.Windows.Forms.Panel()
        Me.pnlFormaPagamentoXML = New System.Windows.Forms.Panel()
        Me.pnlConcatenarValorServicos = New System.Windows.Forms.Panel()
        Me.pnlConcatenarServicos = New System.Windows.Forms.Panel()
        Me.pnlNaturezaOperacao = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.pnlAliquotaSimplesNacional = New System.Windows.Forms.Panel()
        Me.txt_Aliquota_Simples_Nacional = New System.Windows.Forms.TextBox()
        Me.lab_Simples_Nacional = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.img_Foto = New System.Windows.Forms.PictureBox()
        Me.btn_Apagar = New System.Windows.Forms.Button()
        Me.btn_Localizar = New System.Windows.Forms.Button()
        Me.lbl_CaminhoImagem = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlVersaoSoftware.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.pnlToken.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.pnl_NRSimplesNacional.SuspendLayout()
        Me.pnl_NRRegimeApuracao.SuspendLayout()
        Me.pnl_SimplesNacionalAtividade.SuspendLayout()
        Me.pnl_NrRegimeEspecial.SuspendLayout()
        Me.pnlCodigoUsuario.SuspendLayout()
        Me.pnlCodigoContribuinte.SuspendLayout()
        Me.pnlTipoTributacaoPrestador.SuspendLayout()
        Me.pnlCancelarSomenteSite.SuspendLayout()
        Me.pnlFormaPagamentoXML.SuspendLayout()
        Me.pnlConcatenarValorServicos.SuspendLayout()
        Me.pnlConcatenarServicos.SuspendLayout()
        Me.pnlNaturezaOperacao.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.pnlAliquotaSimplesNacional.SuspendLayout()
        Me.Panel26.SuspendLayout()
        CType(Me.img_Foto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1129, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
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
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(202, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(268, 4)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(163, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Ambiente NFS-e"
        '
        'cmb_ImprimirBoleto
        '
        Me.cmb_ImprimirBoleto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ImprimirBoleto.FormattingEnabled = True
        Me.cmb_ImprimirBoleto.Items.AddRange(New Object() {"1 - Produção", "2 - Testes/Homologação"})
        Me.cmb_ImprimirBoleto.Location = New System.Drawing.Point(271, 1)
        Me.cmb_ImprimirBoleto.Name = "cmb_ImprimirBoleto"
        Me.cmb_ImprimirBoleto.Size = New System.Drawing.Size(199, 21)
        Me.cmb_ImprimirBoleto.TabIndex = 2
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(363, 4)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 5
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(332, 1)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 21)
        Me.btn_Filial.TabIndex = 1
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(215, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(271, 1)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 0
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1129, 22)
        Me.stb_Usuarios.TabIndex = 1
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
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
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'txt_NrCNPJ
        '
        Me.txt_NrCNPJ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_NrCNPJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCNPJ.Location = New System.Drawing.Point(271, 1)
        Me.txt_NrCNPJ.MaxLength = 14
        Me.txt_NrCNPJ.Name = "txt_NrCNPJ"
        Me.txt_NrCNPJ.Size = New System.Drawing.Size(116, 21)
        Me.txt_NrCNPJ.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(142, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 13)
        Me.Label2.TabIndex = 228
        Me.Label2.Text = "CPF do Responsável"
        '
        'txt_Senha
        '
        Me.txt_Senha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Senha.Location = New System.Drawing.Point(271, 1)
        Me.txt_Senha.MaxLength = 200
        Me.txt_Senha.Name = "txt_Senha"
        Me.txt_Senha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Senha.Size = New System.Drawing.Size(116, 21)
        Me.txt_Senha.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(210, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 229
        Me.Label4.Text = "Senha"
        '
        'txt_Sistema_NFSe
        '
        Me.txt_Sistema_NFSe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Sistema_NFSe.Location = New System.Drawing.Point(271, 1)
        Me.txt_Sistema_NFSe.MaxLength = 200
        Me.txt_Sistema_NFSe.Name = "txt_Sistema_NFSe"
        Me.txt_Sistema_NFSe.Size = New System.Drawing.Size(311, 21)
        Me.txt_Sistema_NFSe.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(149, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 13)
        Me.Label5.TabIndex = 231
        Me.Label5.Text = "URL Sistema NFS-e"
        '
        'cmb_Cancelar_Somente_Site
        '
        Me.cmb_Cancelar_Somente_Site.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Cancelar_Somente_Site.FormattingEnabled = True
        Me.cmb_Cancelar_Somente_Site.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Cancelar_Somente_Site.Location = New System.Drawing.Point(271, 1)
        Me.cmb_Cancelar_Somente_Site.Name = "cmb_Cancelar_Somente_Site"
        Me.cmb_Cancelar_Somente_Site.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Cancelar_Somente_Site.TabIndex = 14
        Me.cmb_Cancelar_Somente_Site.Tag = "tag_Cancelar_Somente_Site"
        '
        'lab_Cancelar_Somente_Site
        '
        Me.lab_Cancelar_Somente_Site.AutoSize = True
        Me.lab_Cancelar_Somente_Site.Location = New System.Drawing.Point(100, 4)
        Me.lab_Cancelar_Somente_Site.Name = "lab_Cancelar_Somente_Site"
        Me.lab_Cancelar_Somente_Site.Size = New System.Drawing.Size(147, 13)
        Me.lab_Cancelar_Somente_Site.TabIndex = 233
        Me.lab_Cancelar_Somente_Site.Tag = "tag_Cancelar_Somente_Site"
        Me.lab_Cancelar_Somente_Site.Text = "Cancelar NFS-e Somente Site"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(110, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(137, 13)
        Me.Label6.TabIndex = 235
        Me.Label6.Text = "Regime Especial Tributação"
        '
        'cmbRegimeEspecial
        '
        Me.cmbRegimeEspecial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegimeEspecial.FormattingEnabled = True
        Me.cmbRegimeEspecial.Items.AddRange(New Object() {"1 - Microempresa municipal", "2 - Estimativa", "3 - Sociedade de profissionais", "4 - Cooperativa", "5 - Microempresário Individual (MEI)", "6 - Microempresário e Empresa de Pequeno Porte (ME EPP)", "7 - Optante pelo Simples Nacional"})
        Me.cmbRegimeEspecial.Location = New System.Drawing.Point(271, 1)
        Me.cmbRegimeEspecial.Name = "cmbRegimeEspecial"
        Me.cmbRegimeEspecial.Size = New System.Drawing.Size(358, 21)
        Me.cmbRegimeEspecial.TabIndex = 10
        '
        'txt_Chave_Acesso
        '
        Me.txt_Chave_Acesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Chave_Acesso.Location = New System.Drawing.Point(271, 1)
        Me.txt_Chave_Acesso.MaxLength = 50
        Me.txt_Chave_Acesso.Name = "txt_Chave_Acesso"
        Me.txt_Chave_Acesso.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Chave_Acesso.Size = New System.Drawing.Size(199, 21)
        Me.txt_Chave_Acesso.TabIndex = 6
        Me.txt_Chave_Acesso.Tag = "tag_Chave_Acesso"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(96, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(151, 13)
        Me.Label7.TabIndex = 237
        Me.Label7.Tag = "tag_Chave_Acesso"
        Me.Label7.Text = "Chave/Login de Acesso NFS-e"
        '
        'cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE
        '
        Me.cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.FormattingEnabled = True
        Me.cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.Location = New System.Drawing.Point(271, 1)
        Me.cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.Name = "cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE"
        Me.cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.TabIndex = 15
        Me.cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.Tag = "tag_Adiciona_Forma_Pagamento_Parcela_XML_NFSE"
        '
        'lab_Adiciona_Forma_Pagamento_Parcela_XML_NFSE
        '
        Me.lab_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.AutoSize = True
        Me.lab_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.Location = New System.Drawing.Point(5, 4)
        Me.lab_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.Name = "lab_Adiciona_Forma_Pagamento_Parcela_XML_NFSE"
        Me.lab_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.Size = New System.Drawing.Size(242, 13)
        Me.lab_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.TabIndex = 239
        Me.lab_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.Tag = "tag_Adiciona_Forma_Pagamento_Parcela_XML_NFSE"
        Me.lab_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.Text = "Adiciona a Forma de Pagamento/Parcelas no XML"
        '
        'txt_Inscricao_Mobiliaria
        '
        Me.txt_Inscricao_Mobiliaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Inscricao_Mobiliaria.Location = New System.Drawing.Point(271, 1)
        Me.txt_Inscricao_Mobiliaria.MaxLength = 9
        Me.txt_Inscricao_Mobiliaria.Name = "txt_Inscricao_Mobiliaria"
        Me.txt_Inscricao_Mobiliaria.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Inscricao_Mobiliaria.Size = New System.Drawing.Size(116, 21)
        Me.txt_Inscricao_Mobiliaria.TabIndex = 9
        Me.txt_Inscricao_Mobiliaria.Tag = "tag_Chave_Acesso"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(150, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 13)
        Me.Label8.TabIndex = 241
        Me.Label8.Text = "Inscrição Mobiliária"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Enabled = False
        Me.Label9.Location = New System.Drawing.Point(86, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(161, 13)
        Me.Label9.TabIndex = 243
        Me.Label9.Text = "Tipo de Tributação do Prestador"
        '
        'cmb_Tipo_Tributacao_Prestador
        '
        Me.cmb_Tipo_Tributacao_Prestador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Tributacao_Prestador.Enabled = False
        Me.cmb_Tipo_Tributacao_Prestador.FormattingEnabled = True
        Me.cmb_Tipo_Tributacao_Prestador.Items.AddRange(New Object() {"0 - Nenhum.", "1 - Tributado. O Serviço é tributado de acordo com a alíquota do serviço da lista da prefeitura.", "2 - Isenção/ Imunidade. Neste caso a alíquota é igual a zero.", "3 - Suspensão. Se a tributação está em decisão judicial, será acatada a alíquota informada no RPS, podendo esta ser igual a zero.", "4 - Simples Nacional. O serviço é tributado de acordo com a alíquota do contribuinte no Simples Nacional.", "5 - ISS Fixo.", "6 - Isenção parcial. O serviço é tributado de acordo com a Alíquota no Cadastro do contribuinte. Esta não é a alíquota do simples nacional."})
        Me.cmb_Tipo_Tributacao_Prestador.Location = New System.Drawing.Point(271, 1)
        Me.cmb_Tipo_Tributacao_Prestador.Name = "cmb_Tipo_Tributacao_Prestador"
        Me.cmb_Tipo_Tributacao_Prestador.Size = New System.Drawing.Size(651, 21)
        Me.cmb_Tipo_Tributacao_Prestador.TabIndex = 0
        '
        'txt_Codigo_Usuario
        '
        Me.txt_Codigo_Usuario.Enabled = False
        Me.txt_Codigo_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo_Usuario.Location = New System.Drawing.Point(271, 1)
        Me.txt_Codigo_Usuario.MaxLength = 100
        Me.txt_Codigo_Usuario.Name = "txt_Codigo_Usuario"
        Me.txt_Codigo_Usuario.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Codigo_Usuario.Size = New System.Drawing.Size(199, 21)
        Me.txt_Codigo_Usuario.TabIndex = 11
        Me.txt_Codigo_Usuario.Tag = "tag_Codigo_Usuario"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Enabled = False
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(153, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 13)
        Me.Label11.TabIndex = 245
        Me.Label11.Tag = ""
        Me.Label11.Text = "Código do Usuário"
        '
        'txt_Codigo_Contribuinte_RPS
        '
        Me.txt_Codigo_Contribuinte_RPS.Enabled = False
        Me.txt_Codigo_Contribuinte_RPS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo_Contribuinte_RPS.Location = New System.Drawing.Point(271, 1)
        Me.txt_Codigo_Contribuinte_RPS.MaxLength = 100
        Me.txt_Codigo_Contribuinte_RPS.Name = "txt_Codigo_Contribuinte_RPS"
        Me.txt_Codigo_Contribuinte_RPS.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Codigo_Contribuinte_RPS.Size = New System.Drawing.Size(199, 21)
        Me.txt_Codigo_Contribuinte_RPS.TabIndex = 12
        Me.txt_Codigo_Contribuinte_RPS.Tag = "tag_Codigo_Contribuinte_RPS"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(93, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(154, 13)
        Me.Label12.TabIndex = 247
        Me.Label12.Tag = ""
        Me.Label12.Text = "Código do Contribuinte do RPS"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(128, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(119, 13)
        Me.Label13.TabIndex = 251
        Me.Label13.Text = "Versão Software NFS-e"
        '
        'cmbVersaoNFSe
        '
        Me.cmbVersaoNFSe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVersaoNFSe.Enabled = False
        Me.cmbVersaoNFSe.FormattingEnabled = True
        Me.cmbVersaoNFSe.Items.AddRange(New Object() {"1.0", "2.02", "2.03"})
        Me.cmbVersaoNFSe.Location = New System.Drawing.Point(271, 1)
        Me.cmbVersaoNFSe.Name = "cmbVersaoNFSe"
        Me.cmbVersaoNFSe.Size = New System.Drawing.Size(116, 21)
        Me.cmbVersaoNFSe.TabIndex = 3
        '
        'cmbConcatenarValorServico
        '
        Me.cmbConcatenarValorServico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConcatenarValorServico.FormattingEnabled = True
        Me.cmbConcatenarValorServico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbConcatenarValorServico.Location = New System.Drawing.Point(271, 1)
        Me.cmbConcatenarValorServico.Name = "cmbConcatenarValorServico"
        Me.cmbConcatenarValorServico.Size = New System.Drawing.Size(60, 21)
        Me.cmbConcatenarValorServico.TabIndex = 16
        Me.cmbConcatenarValorServico.Tag = "tag_Concatenar_Servico"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(94, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(153, 13)
        Me.Label14.TabIndex = 253
        Me.Label14.Tag = "tag_Adiciona_Forma_Pagamento_Parcela_XML_NFSE"
        Me.Label14.Text = "Concatenar Valor dos Serviços"
        '
        'txtToken
        '
        Me.txtToken.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtToken.Location = New System.Drawing.Point(271, 1)
        Me.txtToken.MaxLength = 50
        Me.txtToken.Name = "txtToken"
        Me.txtToken.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtToken.Size = New System.Drawing.Size(199, 21)
        Me.txtToken.TabIndex = 8
        Me.txtToken.Tag = "tag_Chave_Acesso"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(149, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(98, 13)
        Me.Label15.TabIndex = 255
        Me.Label15.Tag = "tag_Chave_Acesso"
        Me.Label15.Text = "Token Transmissão"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(190, 4)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 13)
        Me.Label16.TabIndex = 256
        Me.Label16.Tag = "tag_Adiciona_Forma_Pagamento_Parcela_XML_NFSE"
        Me.Label16.Text = "Utilizar Api"
        '
        'cmbUtilizarApi
        '
        Me.cmbUtilizarApi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUtilizarApi.FormattingEnabled = True
        Me.cmbUtilizarApi.Items.AddRange(New Object() {"Não (DESCONTINUADO)", "Api Mivorio (DESCONTINUADO)", "Api Nota Fácil (DESCONTINUADO)", "Api TecnoSpeed", "Api Nota Nacional (DESCONTINUADO)", "Mivorio DocFiscais"})
        Me.cmbUtilizarApi.Location = New System.Drawing.Point(271, 1)
        Me.cmbUtilizarApi.Name = "cmbUtilizarApi"
        Me.cmbUtilizarApi.Size = New System.Drawing.Size(199, 21)
        Me.cmbUtilizarApi.TabIndex = 18
        Me.cmbUtilizarApi.Tag = "tag_Utitlizar_Api"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(155, 4)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(92, 13)
        Me.Label17.TabIndex = 259
        Me.Label17.Tag = "tag_Adiciona_Forma_Pagamento_Parcela_XML_NFSE"
        Me.Label17.Text = "Senha Certificado"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'txtSenhaCertificado
        '
        Me.txtSenhaCertificado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSenhaCertificado.Location = New System.Drawing.Point(271, 1)
        Me.txtSenhaCertificado.MaxLength = 200
        Me.txtSenhaCertificado.Name = "txtSenhaCertificado"
        Me.txtSenhaCertificado.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSenhaCertificado.Size = New System.Drawing.Size(118, 21)
        Me.txtSenhaCertificado.TabIndex = 19
        '
        'cmbNaturezaOperacao
        '
        Me.cmbNaturezaOperacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNaturezaOperacao.FormattingEnabled = True
        Me.cmbNaturezaOperacao.Items.AddRange(New Object() {"1 - Tributação no município", "2 - Tributação fora do município", "3 - Isenção", "4 - Imune", "5 - Processo Judicial"})
        Me.cmbNaturezaOperacao.Location = New System.Drawing.Point(271, 1)
        Me.cmbNaturezaOperacao.Name = "cmbNaturezaOperacao"
        Me.cmbNaturezaOperacao.Size = New System.Drawing.Size(199, 21)
        Me.cmbNaturezaOperacao.TabIndex = 17
        Me.cmbNaturezaOperacao.Tag = "tag_Utitlizar_Api"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(146, 4)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(101, 13)
        Me.Label18.TabIndex = 262
        Me.Label18.Tag = "tag_Natureza_Operacao"
        Me.Label18.Text = "Natureza Operação"
        '
        'lbl_CadastradoSucesso
        '
        Me.lbl_CadastradoSucesso.AutoSize = True
        Me.lbl_CadastradoSucesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CadastradoSucesso.Location = New System.Drawing.Point(476, 4)
        Me.lbl_CadastradoSucesso.Name = "lbl_CadastradoSucesso"
        Me.lbl_CadastradoSucesso.Size = New System.Drawing.Size(168, 13)
        Me.lbl_CadastradoSucesso.TabIndex = 264
        Me.lbl_CadastradoSucesso.Tag = "tag_Cadastrado_Sucesso"
        Me.lbl_CadastradoSucesso.Text = "CADASTRADO COM SUCESSO!"
        Me.lbl_CadastradoSucesso.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(141, 4)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(106, 13)
        Me.Label19.TabIndex = 266
        Me.Label19.Tag = "tag_Concatenar_Servicos"
        Me.Label19.Text = "Concatenar Serviços"
        '
        'cmbConcatenarServicos
        '
        Me.cmbConcatenarServicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConcatenarServicos.FormattingEnabled = True
        Me.cmbConcatenarServicos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbConcatenarServicos.Location = New System.Drawing.Point(271, 1)
        Me.cmbConcatenarServicos.Name = "cmbConcatenarServicos"
        Me.cmbConcatenarServicos.Size = New System.Drawing.Size(60, 21)
        Me.cmbConcatenarServicos.TabIndex = 265
        Me.cmbConcatenarServicos.Tag = "tag_Concatenar_Servicos"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(337, 4)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(285, 13)
        Me.Label20.TabIndex = 267
        Me.Label20.Tag = "tag_Concatenar_Servicos_Prefeitura"
        Me.Label20.Text = "Validar na prefeitura o envio de mais de 1 serviço"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmb_Incentivo_Cultural
        '
        Me.cmb_Incentivo_Cultural.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Incentivo_Cultural.FormattingEnabled = True
        Me.cmb_Incentivo_Cultural.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Incentivo_Cultural.Location = New System.Drawing.Point(271, 1)
        Me.cmb_Incentivo_Cultural.Name = "cmb_Incentivo_Cultural"
        Me.cmb_Incentivo_Cultural.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Incentivo_Cultural.TabIndex = 268
        Me.cmb_Incentivo_Cultural.Tag = "tag_Cancelar_Somente_Site"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(155, 4)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(92, 13)
        Me.Label21.TabIndex = 269
        Me.Label21.Tag = "tag_IncentivoCultural"
        Me.Label21.Text = "Incentivo Cultural"
        '
        'cmbNRSimplesNacional
        '
        Me.cmbNRSimplesNacional.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNRSimplesNacional.FormattingEnabled = True
        Me.cmbNRSimplesNacional.Location = New System.Drawing.Point(271, 1)
        Me.cmbNRSimplesNacional.Name = "cmbNRSimplesNacional"
        Me.cmbNRSimplesNacional.Size = New System.Drawing.Size(358, 21)
        Me.cmbNRSimplesNacional.TabIndex = 10
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(162, 4)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(85, 13)
        Me.Label22.TabIndex = 235
        Me.Label22.Text = "Simples Nacional"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(27, 4)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(220, 13)
        Me.Label23.TabIndex = 235
        Me.Label23.Text = "Regime de Apuração Trib. (Simples Nacional)"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel2)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel4)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlVersaoSoftware)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel6)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel7)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel8)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel9)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlToken)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel11)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnl_NRSimplesNacional)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnl_NRRegimeApuracao)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnl_SimplesNacionalAtividade)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnl_NrRegimeEspecial)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlCodigoUsuario)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlCodigoContribuinte)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlTipoTributacaoPrestador)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlCancelarSomenteSite)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlFormaPagamentoXML)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlConcatenarValorServicos)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlConcatenarServicos)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlNaturezaOperacao)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel23)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel24)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlAliquotaSimplesNacional)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel26)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 47)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(1)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1129, 744)
        Me.FlowLayoutPanel1.TabIndex = 270
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lbl_Cod)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1107, 22)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txt_Filial)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.btn_Filial)
        Me.Panel2.Controls.Add(Me.lbl_Filial)
        Me.Panel2.Location = New System.Drawing.Point(0, 22)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1107, 22)
        Me.Panel2.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cmb_ImprimirBoleto)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Location = New System.Drawing.Point(0, 44)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1107, 22)
        Me.Panel3.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label16)
        Me.Panel4.Controls.Add(Me.cmbUtilizarApi)
        Me.Panel4.Controls.Add(Me.lbl_CadastradoSucesso)
        Me.Panel4.Location = New System.Drawing.Point(0, 66)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1107, 22)
        Me.Panel4.TabIndex = 10
        '
        'pnlVersaoSoftware
        '
        Me.pnlVersaoSoftware.Controls.Add(Me.cmbVersaoNFSe)
        Me.pnlVersaoSoftware.Controls.Add(Me.Label13)
        Me.pnlVersaoSoftware.Location = New System.Drawing.Point(0, 88)
        Me.pnlVersaoSoftware.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlVersaoSoftware.Name = "pnlVersaoSoftware"
        Me.pnlVersaoSoftware.Size = New System.Drawing.Size(1107, 22)
        Me.pnlVersaoSoftware.TabIndex = 6
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label2)
        Me.Panel6.Controls.Add(Me.txt_NrCNPJ)
        Me.Panel6.Location = New System.Drawing.Point(0, 110)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1107, 22)
        Me.Panel6.TabIndex = 9
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txt_Senha)
        Me.Panel7.Controls.Add(Me.Label4)
        Me.Panel7.Location = New System.Drawing.Point(0, 132)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1107, 22)
        Me.Panel7.TabIndex = 6
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_Chave_Acesso)
        Me.Panel8.Controls.Add(Me.Label7)
        Me.Panel8.Location = New System.Drawing.Point(0, 154)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1107, 22)
        Me.Panel8.TabIndex = 2
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_Sistema_NFSe)
        Me.Panel9.Controls.Add(Me.Label5)
        Me.Panel9.Location = New System.Drawing.Point(0, 176)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1107, 22)
        Me.Panel9.TabIndex = 8
        '
        'pnlToken
        '
        Me.pnlToken.Controls.Add(Me.txtToken)
        Me.pnlToken.Controls.Add(Me.Label15)
        Me.pnlToken.Location = New System.Drawing.Point(0, 198)
        Me.pnlToken.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlToken.Name = "pnlToken"
        Me.pnlToken.Size = New System.Drawing.Size(1107, 22)
        Me.pnlToken.TabIndex = 7
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_Inscricao_Mobiliaria)
        Me.Panel11.Controls.Add(Me.Label8)
        Me.Panel11.Location = New System.Drawing.Point(0, 220)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1107, 22)
        Me.Panel11.TabIndex = 8
        '
        'pnl_NRSimplesNacional
        '
        Me.pnl_NRSimplesNacional.Controls.Add(Me.cmbNRSimplesNacional)
        Me.pnl_NRSimplesNacional.Controls.Add(Me.Label22)
        Me.pnl_NRSimplesNacional.Location = New System.Drawing.Point(0, 242)
        Me.pnl_NRSimplesNacional.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_NRSimplesNacional.Name = "pnl_NRSimplesNacional"
        Me.pnl_NRSimplesNacional.Size = New System.Drawing.Size(1107, 22)
        Me.pnl_NRSimplesNacional.TabIndex = 11
        '
        'pnl_NRRegimeApuracao
        '
        Me.pnl_NRRegimeApuracao.Controls.Add(Me.Label23)
        Me.pnl_NRRegimeApuracao.Controls.Add(Me.cmbNrRegimeApuracao)
        Me.pnl_NRRegimeApuracao.Location = New System.Drawing.Point(0, 264)
        Me.pnl_NRRegimeApuracao.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_NRRegimeApuracao.Name = "pnl_NRRegimeApuracao"
        Me.pnl_NRRegimeApuracao.Size = New System.Drawing.Size(1107, 22)
        Me.pnl_NRRegimeApuracao.TabIndex = 11
        Me.pnl_NRRegimeApuracao.Visible = False
        '
        'cmbNrRegimeApuracao
        '
        Me.cmbNrRegimeApuracao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNrRegimeApuracao.FormattingEnabled = True
        Me.cmbNrRegimeApuracao.Items.AddRange(New Object() {"1 – Regime de apuração dos tributos federais e municipal pelo SN", "2 – Regime de apuração dos tributos federais pelo SN e o ISSQN pela NFS-e conforme respectiva legislação municipal do tributo", "3 – Regime de apuração dos tributos federais e municipal pela NFS-e conforme respectivas legilações federal e municipal de cada tributo"})
        Me.cmbNrRegimeApuracao.Location = New System.Drawing.Point(271, 1)
        Me.cmbNrRegimeApuracao.Name = "cmbNrRegimeApuracao"
        Me.cmbNrRegimeApuracao.Size = New System.Drawing.Size(675, 21)
        Me.cmbNrRegimeApuracao.TabIndex = 10
        '
        'pnl_SimplesNacionalAtividade
        '
        Me.pnl_SimplesNacionalAtividade.Controls.Add(Me.lb_SimplesNacionalAtividade)
        Me.pnl_SimplesNacionalAtividade.Controls.Add(Me.cmb_SimplesNacionalAtividade)
        Me.pnl_SimplesNacionalAtividade.Location = New System.Drawing.Point(0, 286)
        Me.pnl_SimplesNacionalAtividade.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_SimplesNacionalAtividade.Name = "pnl_SimplesNacionalAtividade"
        Me.pnl_SimplesNacionalAtividade.Size = New System.Drawing.Size(1107, 22)
        Me.pnl_SimplesNacionalAtividade.TabIndex = 27
        Me.pnl_SimplesNacionalAtividade.Visible = False
        '
        'lb_SimplesNacionalAtividade
        '
        Me.lb_SimplesNacionalAtividade.AutoSize = True
        Me.lb_SimplesNacionalAtividade.Location = New System.Drawing.Point(106, 4)
        Me.lb_SimplesNacionalAtividade.Name = "lb_SimplesNacionalAtividade"
        Me.lb_SimplesNacionalAtividade.Size = New System.Drawing.Size(141, 13)
        Me.lb_SimplesNacionalAtividade.TabIndex = 235
        Me.lb_SimplesNacionalAtividade.Text = "Atividade (Simples Nacional)"
        '
        'cmb_SimplesNacionalAtividade
        '
        Me.cmb_SimplesNacionalAtividade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SimplesNacionalAtividade.FormattingEnabled = True
        Me.cmb_SimplesNacionalAtividade.Location = New System.Drawing.Point(271, 1)
        Me.cmb_SimplesNacionalAtividade.Name = "cmb_SimplesNacionalAtividade"
        Me.cmb_SimplesNacionalAtividade.Size = New System.Drawing.Size(675, 21)
        Me.cmb_SimplesNacionalAtividade.TabIndex = 10
        '
        'pnl_NrRegimeEspecial
        '
        Me.pnl_NrRegimeEspecial.Controls.Add(Me.cmbRegimeEspecial)
        Me.pnl_NrRegimeEspecial.Controls.Add(Me.Label6)
        Me.pnl_NrRegimeEspecial.Location = New System.Drawing.Point(0, 308)
        Me.pnl_NrRegimeEspecial.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_NrRegimeEspecial.Name = "pnl_NrRegimeEspecial"
        Me.pnl_NrRegimeEspecial.Size = New System.Drawing.Size(1107, 22)
        Me.pnl_NrRegimeEspecial.TabIndex = 13
        '
        'pnlCodigoUsuario
        '
        Me.pnlCodigoUsuario.Controls.Add(Me.txt_Codigo_Usuario)
        Me.pnlCodigoUsuario.Controls.Add(Me.Label11)
        Me.pnlCodigoUsuario.Location = New System.Drawing.Point(0, 330)
        Me.pnlCodigoUsuario.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCodigoUsuario.Name = "pnlCodigoUsuario"
        Me.pnlCodigoUsuario.Size = New System.Drawing.Size(1107, 22)
        Me.pnlCodigoUsuario.TabIndex = 14
        '
        'pnlCodigoContribuinte
        '
        Me.pnlCodigoContribuinte.Controls.Add(Me.txt_Codigo_Contribuinte_RPS)
        Me.pnlCodigoContribuinte.Controls.Add(Me.Label12)
        Me.pnlCodigoContribuinte.Location = New System.Drawing.Point(0, 352)
        Me.pnlCodigoContribuinte.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCodigoContribuinte.Name = "pnlCodigoContribuinte"
        Me.pnlCodigoContribuinte.Size = New System.Drawing.Size(1107, 22)
        Me.pnlCodigoContribuinte.TabIndex = 15
        '
        'pnlTipoTributacaoPrestador
        '
        Me.pnlTipoTributacaoPrestador.Controls.Add(Me.cmb_Tipo_Tributacao_Prestador)
        Me.pnlTipoTributacaoPrestador.Controls.Add(Me.Label9)
        Me.pnlTipoTributacaoPrestador.Location = New System.Drawing.Point(0, 374)
        Me.pnlTipoTributacaoPrestador.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlTipoTributacaoPrestador.Name = "pnlTipoTributacaoPrestador"
        Me.pnlTipoTributacaoPrestador.Size = New System.Drawing.Size(1107, 22)
        Me.pnlTipoTributacaoPrestador.TabIndex = 16
        Me.pnlTipoTributacaoPrestador.Visible = False
        '
        'pnlCancelarSomenteSite
        '
        Me.pnlCancelarSomenteSite.Controls.Add(Me.cmb_Cancelar_Somente_Site)
        Me.pnlCancelarSomenteSite.Controls.Add(Me.lab_Cancelar_Somente_Site)
        Me.pnlCancelarSomenteSite.Location = New System.Drawing.Point(0, 396)
        Me.pnlCancelarSomenteSite.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCancelarSomenteSite.Name = "pnlCancelarSomenteSite"
        Me.pnlCancelarSomenteSite.Size = New System.Drawing.Size(1107, 22)
        Me.pnlCancelarSomenteSite.TabIndex = 17
        '
        'pnlFormaPagamentoXML
        '
        Me.pnlFormaPagamentoXML.Controls.Add(Me.cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE)
        Me.pnlFormaPagamentoXML.Controls.Add(Me.lab_Adiciona_Forma_Pagamento_Parcela_XML_NFSE)
        Me.pnlFormaPagamentoXML.Location = New System.Drawing.Point(0, 418)
        Me.pnlFormaPagamentoXML.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFormaPagamentoXML.Name = "pnlFormaPagamentoXML"
        Me.pnlFormaPagamentoXML.Size = New System.Drawing.Size(1107, 22)
        Me.pnlFormaPagamentoXML.TabIndex = 18
        '
        'pnlConcatenarValorServicos
        '
        Me.pnlConcatenarValorServicos.Controls.Add(Me.cmbConcatenarValorServico)
        Me.pnlConcatenarValorServicos.Controls.Add(Me.Label14)
        Me.pnlConcatenarValorServicos.Location = New System.Drawing.Point(0, 440)
        Me.pnlConcatenarValorServicos.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlConcatenarValorServicos.Name = "pnlConcatenarValorServicos"
        Me.pnlConcatenarValorServicos.Size = New System.Drawing.Size(1107, 22)
        Me.pnlConcatenarValorServicos.TabIndex = 19
        '
        'pnlConcatenarServicos
        '
        Me.pnlConcatenarServicos.Controls.Add(Me.Label20)
        Me.pnlConcatenarServicos.Controls.Add(Me.cmbConcatenarServicos)
        Me.pnlConcatenarServicos.Controls.Add(Me.Label19)
        Me.pnlConcatenarServicos.Location = New System.Drawing.Point(0, 462)
        Me.pnlConcatenarServicos.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlConcatenarServicos.Name = "pnlConcatenarServicos"
        Me.pnlConcatenarServicos.Size = New System.Drawing.Size(1107, 22)
        Me.pnlConcatenarServicos.TabIndex = 20
        '
        'pnlNaturezaOperacao
        '
        Me.pnlNaturezaOperacao.Controls.Add(Me.cmbNaturezaOperacao)
        Me.pnlNaturezaOperacao.Controls.Add(Me.Label18)
        Me.pnlNaturezaOperacao.Location = New System.Drawing.Point(0, 484)
        Me.pnlNaturezaOperacao.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlNaturezaOperacao.Name = "pnlNaturezaOperacao"
        Me.pnlNaturezaOperacao.Size = New System.Drawing.Size(1107, 22)
        Me.pnlNaturezaOperacao.TabIndex = 21
        Me.pnlNaturezaOperacao.Visible = False
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.cmb_Incentivo_Cultural)
        Me.Panel23.Controls.Add(Me.Label21)
        Me.Panel23.Location = New System.Drawing.Point(0, 506)
        Me.Panel23.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1107, 22)
        Me.Panel23.TabIndex = 3
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.txtSenhaCertificado)
        Me.Panel24.Controls.Add(Me.Label17)
        Me.Panel24.Location = New System.Drawing.Point(0, 528)
        Me.Panel24.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(1107, 22)
        Me.Panel24.TabIndex = 23
        '
        'pnlAliquotaSimplesNacional
        '
        Me.pnlAliquotaSimplesNacional.Controls.Add(Me.txt_Aliquota_Simples_Nacional)
        Me.pnlAliquotaSimplesNacional.Controls.Add(Me.lab_Simples_Nacional)
        Me.pnlAliquotaSimplesNacional.Location = New System.Drawing.Point(0, 550)
        Me.pnlAliquotaSimplesNacional.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlAliquotaSimplesNacional.Name = "pnlAliquotaSimplesNacional"
        Me.pnlAliquotaSimplesNacional.Size = New System.Drawing.Size(1107, 22)
        Me.pnlAliquotaSimplesNacional.TabIndex = 24
        '
        'txt_Aliquota_Simples_Nacional
        '
        Me.txt_Aliquota_Simples_Nacional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_Simples_Nacional.Location = New System.Drawing.Point(271, 1)
        Me.txt_Aliquota_Simples_Nacional.Name = "txt_Aliquota_Simples_Nacional"
        Me.txt_Aliquota_Simples_Nacional.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_Simples_Nacional.TabIndex = 20
        Me.txt_Aliquota_Simples_Nacional.Tag = "tag_PrCredito_Simples_Nacional"
        Me.txt_Aliquota_Simples_Nacional.Text = "0,00"
        Me.txt_Aliquota_Simples_Nacional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_Simples_Nacional
        '
        Me.lab_Simples_Nacional.AutoSize = True
        Me.lab_Simples_Nacional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Simples_Nacional.Location = New System.Drawing.Point(120, 4)
        Me.lab_Simples_Nacional.Name = "lab_Simples_Nacional"
        Me.lab_Simples_Nacional.Size = New System.Drawing.Size(127, 13)
        Me.lab_Simples_Nacional.TabIndex = 249
        Me.lab_Simples_Nacional.Tag = ""
        Me.lab_Simples_Nacional.Text = "Alíquota Simples Nacional"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.Label38)
        Me.Panel26.Controls.Add(Me.img_Foto)
        Me.Panel26.Controls.Add(Me.btn_Apagar)
        Me.Panel26.Controls.Add(Me.btn_Localizar)
        Me.Panel26.Controls.Add(Me.lbl_CaminhoImagem)
        Me.Panel26.Location = New System.Drawing.Point(0, 572)
        Me.Panel26.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1107, 176)
        Me.Panel26.TabIndex = 26
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(135, 2)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(112, 13)
        Me.Label38.TabIndex = 12
        Me.Label38.Text = "Logotipo Municipal"
        '
        'img_Foto
        '
        Me.img_Foto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_Foto.Location = New System.Drawing.Point(271, 2)
        Me.img_Foto.Name = "img_Foto"
        Me.img_Foto.Size = New System.Drawing.Size(230, 147)
        Me.img_Foto.TabIndex = 225
        Me.img_Foto.TabStop = False
        '
        'btn_Apagar
        '
        Me.btn_Apagar.Location = New System.Drawing.Point(507, 102)
        Me.btn_Apagar.Name = "btn_Apagar"
        Me.btn_Apagar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Apagar.TabIndex = 16
        Me.btn_Apagar.Text = "Apagar"
        Me.btn_Apagar.UseVisualStyleBackColor = True
        '
        'btn_Localizar
        '
        Me.btn_Localizar.Location = New System.Drawing.Point(507, 125)
        Me.btn_Localizar.Name = "btn_Localizar"
        Me.btn_Localizar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Localizar.TabIndex = 17
        Me.btn_Localizar.Text = "Localizar"
        Me.btn_Localizar.UseVisualStyleBackColor = True
        '
        'lbl_CaminhoImagem
        '
        Me.lbl_CaminhoImagem.AutoSize = True
        Me.lbl_CaminhoImagem.Location = New System.Drawing.Point(268, 152)
        Me.lbl_CaminhoImagem.Name = "lbl_CaminhoImagem"
        Me.lbl_CaminhoImagem.Size = New System.Drawing.Size(48, 13)
        Me.lbl_CaminhoImagem.TabIndex = 18
        Me.lbl_CaminhoImagem.Text = "Caminho"
        '
        'frm_NFSe_Configuracoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1129, 791)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_NFSe_Configuracoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Configurações NFS-e"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnlVersaoSoftware.ResumeLayout(False)
        Me.pnlVersaoSoftware.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.pnlToken.ResumeLayout(False)
        Me.pnlToken.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.pnl_NRSimplesNacional.ResumeLayout(False)
        Me.pnl_NRSimplesNacional.PerformLayout()
        Me.pnl_NRRegimeApuracao.ResumeLayout(False)
        Me.pnl_NRRegimeApuracao.PerformLayout()
        Me.pnl_SimplesNacionalAtividade.ResumeLayout(False)
        Me.pnl_SimplesNacionalAtividade.PerformLayout()
        Me.pnl_NrRegimeEspecial.ResumeLayout(False)
        Me.pnl_NrRegimeEspecial.PerformLayout()
        Me.pnlCodigoUsuario.ResumeLayout(False)
        Me.pnlCodigoUsuario.PerformLayout()
        Me.pnlCodigoContribuinte.ResumeLayout(False)
        Me.pnlCodigoContribuinte.PerformLayout()
        Me.pnlTipoTributacaoPrestador.ResumeLayout(False)
        Me.pnlTipoTributacaoPrestador.PerformLayout()
        Me.pnlCancelarSomenteSite.ResumeLayout(False)
        Me.pnlCancelarSomenteSite.PerformLayout()
        Me.pnlFormaPagamentoXML.ResumeLayout(False)
        Me.pnlFormaPagamentoXML.PerformLayout()
        Me.pnlConcatenarValorServicos.ResumeLayout(False)
        Me.pnlConcatenarValorServicos.PerformLayout()
        Me.pnlConcatenarServicos.ResumeLayout(False)
        Me.pnlConcatenarServicos.PerformLayout()
        Me.pnlNaturezaOperacao.ResumeLayout(False)
        Me.pnlNaturezaOperacao.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.pnlAliquotaSimplesNacional.ResumeLayout(False)
        Me.pnlAliquotaSimplesNacional.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        CType(Me.img_Foto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
