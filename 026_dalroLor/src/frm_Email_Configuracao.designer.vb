Partial Class frm_Email_Configuracao
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Email_Configuracao))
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
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_SMTP = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Porta = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_SSL = New System.Windows.Forms.ComboBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Nome = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_Email = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_Nome_Conta_Email = New System.Windows.Forms.TextBox()
        Me.txt_Email_Senha = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_SSL_Padrao = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Porta_Email = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_SMTP_Email = New System.Windows.Forms.TextBox()
        Me.txt_Rodape_Email = New System.Windows.Forms.TextBox()
        Me.mnu_Titulo_Padrao = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Titulo_NrDocumento = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Titulo_DtEmissao = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Titulo_VlTotal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Titulo_Serie_NF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Titulo_Observacoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Titulo_Cliente = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Titulo_CNPJCliente = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Titulo_Empresa = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Titulo_CNPJEmpresa = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Titulo_NrTelefone_Empresa = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNumeroPedido = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCodigoOrdemServico = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_Cabecalho_Email = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.gb_Email_Padrao = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCopia = New System.Windows.Forms.TextBox()
        Me.txt_Titulo_Padrao = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_Titulo_Padrao_NFSe = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Rodape_Email_NFSe = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_Cabecalho_Email_NFSe = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.mnuCodigoOcamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chb_utilizar_email_padrao = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtCopiaEmailCobranca = New System.Windows.Forms.TextBox()
        Me.txtTituloEmailCobranca = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtRodapeEmailCobranca = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtContaEmailCobranca = New System.Windows.Forms.TextBox()
        Me.cmbSSLEmailCobranca = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtEmailCobranca = New System.Windows.Forms.TextBox()
        Me.txtSenhaEmailCobranca = New System.Windows.Forms.TextBox()
        Me.txtPortaEmailCobranca = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtCabecalhoEmailCobranca = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtSmtpEmailCobranca = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.mnu_Titulo_Padrao.SuspendLayout()
        Me.gb_Email_Padrao.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(830, 25)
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        Me.Label1.Location = New System.Drawing.Point(89, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_SMTP
        '
        Me.txt_SMTP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SMTP.Location = New System.Drawing.Point(154, 120)
        Me.txt_SMTP.Name = "txt_SMTP"
        Me.txt_SMTP.Size = New System.Drawing.Size(555, 21)
        Me.txt_SMTP.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(96, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "SMTP"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(154, 53)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(96, 147)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Porta"
        '
        'txt_Porta
        '
        Me.txt_Porta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Porta.Location = New System.Drawing.Point(154, 144)
        Me.txt_Porta.Name = "txt_Porta"
        Me.txt_Porta.Size = New System.Drawing.Size(87, 21)
        Me.txt_Porta.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(56, 172)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Segurança SSL"
        '
        'cmb_SSL
        '
        Me.cmb_SSL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SSL.FormattingEnabled = True
        Me.cmb_SSL.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_SSL.Location = New System.Drawing.Point(154, 168)
        Me.cmb_SSL.Name = "cmb_SSL"
        Me.cmb_SSL.Size = New System.Drawing.Size(60, 21)
        Me.cmb_SSL.TabIndex = 9
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(241, 76)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 5
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(214, 71)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 4
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(102, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(154, 72)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 3
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(95, 99)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Nome"
        '
        'txt_Nome
        '
        Me.txt_Nome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nome.Location = New System.Drawing.Point(154, 96)
        Me.txt_Nome.Name = "txt_Nome"
        Me.txt_Nome.Size = New System.Drawing.Size(555, 21)
        Me.txt_Nome.TabIndex = 6
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(830, 22)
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
        'txt_Email
        '
        Me.txt_Email.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Email.Location = New System.Drawing.Point(142, 21)
        Me.txt_Email.MaxLength = 100
        Me.txt_Email.Name = "txt_Email"
        Me.txt_Email.Size = New System.Drawing.Size(555, 21)
        Me.txt_Email.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(91, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 178
        Me.Label4.Text = "Email"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(14, 48)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(108, 13)
        Me.Label22.TabIndex = 180
        Me.Label22.Text = "Nome Conta de Email"
        '
        'txt_Nome_Conta_Email
        '
        Me.txt_Nome_Conta_Email.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nome_Conta_Email.Location = New System.Drawing.Point(142, 45)
        Me.txt_Nome_Conta_Email.MaxLength = 50
        Me.txt_Nome_Conta_Email.Name = "txt_Nome_Conta_Email"
        Me.txt_Nome_Conta_Email.Size = New System.Drawing.Size(197, 21)
        Me.txt_Nome_Conta_Email.TabIndex = 1
        '
        'txt_Email_Senha
        '
        Me.txt_Email_Senha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Email_Senha.Location = New System.Drawing.Point(142, 69)
        Me.txt_Email_Senha.MaxLength = 50
        Me.txt_Email_Senha.Name = "txt_Email_Senha"
        Me.txt_Email_Senha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txt_Email_Senha.Size = New System.Drawing.Size(197, 21)
        Me.txt_Email_Senha.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(58, 72)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 13)
        Me.Label13.TabIndex = 179
        Me.Label13.Text = "Senha Email"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(44, 169)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 257
        Me.Label5.Text = "Segurança SSL"
        '
        'cmb_SSL_Padrao
        '
        Me.cmb_SSL_Padrao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SSL_Padrao.FormattingEnabled = True
        Me.cmb_SSL_Padrao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_SSL_Padrao.Location = New System.Drawing.Point(142, 165)
        Me.cmb_SSL_Padrao.Name = "cmb_SSL_Padrao"
        Me.cmb_SSL_Padrao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_SSL_Padrao.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(89, 144)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 256
        Me.Label8.Text = "Porta"
        '
        'txt_Porta_Email
        '
        Me.txt_Porta_Email.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Porta_Email.Location = New System.Drawing.Point(142, 141)
        Me.txt_Porta_Email.Name = "txt_Porta_Email"
        Me.txt_Porta_Email.Size = New System.Drawing.Size(87, 21)
        Me.txt_Porta_Email.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(89, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 252
        Me.Label9.Text = "SMTP"
        '
        'txt_SMTP_Email
        '
        Me.txt_SMTP_Email.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SMTP_Email.Location = New System.Drawing.Point(142, 117)
        Me.txt_SMTP_Email.Name = "txt_SMTP_Email"
        Me.txt_SMTP_Email.Size = New System.Drawing.Size(555, 21)
        Me.txt_SMTP_Email.TabIndex = 3
        '
        'txt_Rodape_Email
        '
        Me.txt_Rodape_Email.ContextMenuStrip = Me.mnu_Titulo_Padrao
        Me.txt_Rodape_Email.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Rodape_Email.Location = New System.Drawing.Point(142, 303)
        Me.txt_Rodape_Email.MaxLength = 400
        Me.txt_Rodape_Email.Multiline = True
        Me.txt_Rodape_Email.Name = "txt_Rodape_Email"
        Me.txt_Rodape_Email.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Rodape_Email.Size = New System.Drawing.Size(555, 52)
        Me.txt_Rodape_Email.TabIndex = 8
        '
        'mnu_Titulo_Padrao
        '
        Me.mnu_Titulo_Padrao.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.mnu_Titulo_Padrao.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Titulo_NrDocumento, Me.mnu_Titulo_DtEmissao, Me.mnu_Titulo_VlTotal, Me.mnu_Titulo_Serie_NF, Me.mnu_Titulo_Observacoes, Me.ToolStripMenuItem2, Me.mnu_Titulo_Cliente, Me.mnu_Titulo_CNPJCliente, Me.ToolStripMenuItem1, Me.mnu_Titulo_Empresa, Me.mnu_Titulo_CNPJEmpresa, Me.mnu_Titulo_NrTelefone_Empresa, Me.mnuNumeroPedido, Me.mnuCodigoOrdemServico})
        Me.mnu_Titulo_Padrao.Name = "mnu_Relatorios"
        Me.mnu_Titulo_Padrao.Size = New System.Drawing.Size(211, 280)
        '
        'mnu_Titulo_NrDocumento
        '
        Me.mnu_Titulo_NrDocumento.Name = "mnu_Titulo_NrDocumento"
        Me.mnu_Titulo_NrDocumento.Size = New System.Drawing.Size(210, 22)
        Me.mnu_Titulo_NrDocumento.Text = "Número do Documento"
        '
        'mnu_Titulo_DtEmissao
        '
        Me.mnu_Titulo_DtEmissao.Name = "mnu_Titulo_DtEmissao"
        Me.mnu_Titulo_DtEmissao.Size = New System.Drawing.Size(210, 22)
        Me.mnu_Titulo_DtEmissao.Text = "Data de Emissão"
        '
        'mnu_Titulo_VlTotal
        '
        Me.mnu_Titulo_VlTotal.Name = "mnu_Titulo_VlTotal"
        Me.mnu_Titulo_VlTotal.Size = New System.Drawing.Size(210, 22)
        Me.mnu_Titulo_VlTotal.Text = "Valor Total"
        '
        'mnu_Titulo_Serie_NF
        '
        Me.mnu_Titulo_Serie_NF.Name = "mnu_Titulo_Serie_NF"
        Me.mnu_Titulo_Serie_NF.Size = New System.Drawing.Size(210, 22)
        Me.mnu_Titulo_Serie_NF.Text = "Série NF"
        '
        'mnu_Titulo_Observacoes
        '
        Me.mnu_Titulo_Observacoes.Name = "mnu_Titulo_Observacoes"
        Me.mnu_Titulo_Observacoes.Size = New System.Drawing.Size(210, 22)
        Me.mnu_Titulo_Observacoes.Text = "Observações"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(207, 6)
        '
        'mnu_Titulo_Cliente
        '
        Me.mnu_Titulo_Cliente.Name = "mnu_Titulo_Cliente"
        Me.mnu_Titulo_Cliente.Size = New System.Drawing.Size(210, 22)
        Me.mnu_Titulo_Cliente.Text = "Cliente"
        '
        'mnu_Titulo_CNPJCliente
        '
        Me.mnu_Titulo_CNPJCliente.Name = "mnu_Titulo_CNPJCliente"
        Me.mnu_Titulo_CNPJCliente.Size = New System.Drawing.Size(210, 22)
        Me.mnu_Titulo_CNPJCliente.Text = "CNPJ Cliente"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(207, 6)
        '
        'mnu_Titulo_Empresa
        '
        Me.mnu_Titulo_Empresa.Name = "mnu_Titulo_Empresa"
        Me.mnu_Titulo_Empresa.Size = New System.Drawing.Size(210, 22)
        Me.mnu_Titulo_Empresa.Text = "Nome Empresa"
        '
        'mnu_Titulo_CNPJEmpresa
        '
        Me.mnu_Titulo_CNPJEmpresa.Name = "mnu_Titulo_CNPJEmpresa"
        Me.mnu_Titulo_CNPJEmpresa.Size = New System.Drawing.Size(210, 22)
        Me.mnu_Titulo_CNPJEmpresa.Text = "CNPJ Empresa"
        '
        'mnu_Titulo_NrTelefone_Empresa
        '
        Me.mnu_Titulo_NrTelefone_Empresa.Name = "mnu_Titulo_NrTelefone_Empresa"
        Me.mnu_Titulo_NrTelefone_Empresa.Size = New System.Drawing.Size(210, 22)
        Me.mnu_Titulo_NrTelefone_Empresa.Text = "Telefone Empresa"
        '
        'mnuNumeroPedido
        '
        Me.mnuNumeroPedido.Name = "mnuNumeroPedido"
        Me.mnuNumeroPedido.Size = New System.Drawing.Size(210, 22)
        Me.mnuNumeroPedido.Text = "Numero Pedido"
        '
        'mnuCodigoOrdemServico
        '
        Me.mnuCodigoOrdemServico.Name = "mnuCodigoOrdemServico"
        Me.mnuCodigoOrdemServico.Size = New System.Drawing.Size(210, 22)
        Me.mnuCodigoOrdemServico.Text = "Codigo Ordem de Serviço"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(20, 301)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(102, 13)
        Me.Label36.TabIndex = 251
        Me.Label36.Text = "Texto Rodapé Email"
        '
        'txt_Cabecalho_Email
        '
        Me.txt_Cabecalho_Email.ContextMenuStrip = Me.mnu_Titulo_Padrao
        Me.txt_Cabecalho_Email.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cabecalho_Email.Location = New System.Drawing.Point(142, 247)
        Me.txt_Cabecalho_Email.MaxLength = 400
        Me.txt_Cabecalho_Email.Multiline = True
        Me.txt_Cabecalho_Email.Name = "txt_Cabecalho_Email"
        Me.txt_Cabecalho_Email.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Cabecalho_Email.Size = New System.Drawing.Size(555, 52)
        Me.txt_Cabecalho_Email.TabIndex = 7
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(7, 250)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(115, 13)
        Me.Label35.TabIndex = 250
        Me.Label35.Text = "Texto Cabeçalho Email"
        '
        'gb_Email_Padrao
        '
        Me.gb_Email_Padrao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Email_Padrao.Controls.Add(Me.Label14)
        Me.gb_Email_Padrao.Controls.Add(Me.txtCopia)
        Me.gb_Email_Padrao.Controls.Add(Me.txt_Titulo_Padrao)
        Me.gb_Email_Padrao.Controls.Add(Me.Label11)
        Me.gb_Email_Padrao.Controls.Add(Me.txt_Rodape_Email)
        Me.gb_Email_Padrao.Controls.Add(Me.Label5)
        Me.gb_Email_Padrao.Controls.Add(Me.Label22)
        Me.gb_Email_Padrao.Controls.Add(Me.txt_Nome_Conta_Email)
        Me.gb_Email_Padrao.Controls.Add(Me.cmb_SSL_Padrao)
        Me.gb_Email_Padrao.Controls.Add(Me.Label4)
        Me.gb_Email_Padrao.Controls.Add(Me.Label13)
        Me.gb_Email_Padrao.Controls.Add(Me.Label8)
        Me.gb_Email_Padrao.Controls.Add(Me.txt_Email)
        Me.gb_Email_Padrao.Controls.Add(Me.txt_Email_Senha)
        Me.gb_Email_Padrao.Controls.Add(Me.txt_Porta_Email)
        Me.gb_Email_Padrao.Controls.Add(Me.Label35)
        Me.gb_Email_Padrao.Controls.Add(Me.txt_Cabecalho_Email)
        Me.gb_Email_Padrao.Controls.Add(Me.Label9)
        Me.gb_Email_Padrao.Controls.Add(Me.Label36)
        Me.gb_Email_Padrao.Controls.Add(Me.txt_SMTP_Email)
        Me.gb_Email_Padrao.Location = New System.Drawing.Point(12, 218)
        Me.gb_Email_Padrao.Name = "gb_Email_Padrao"
        Me.gb_Email_Padrao.Size = New System.Drawing.Size(772, 363)
        Me.gb_Email_Padrao.TabIndex = 10
        Me.gb_Email_Padrao.TabStop = False
        Me.gb_Email_Padrao.Text = " Email Padrão NF-e "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(88, 96)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 13)
        Me.Label14.TabIndex = 261
        Me.Label14.Text = "Cópia"
        '
        'txtCopia
        '
        Me.txtCopia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCopia.Location = New System.Drawing.Point(142, 93)
        Me.txtCopia.MaxLength = 500
        Me.txtCopia.Name = "txtCopia"
        Me.txtCopia.Size = New System.Drawing.Size(555, 21)
        Me.txtCopia.TabIndex = 260
        '
        'txt_Titulo_Padrao
        '
        Me.txt_Titulo_Padrao.ContextMenuStrip = Me.mnu_Titulo_Padrao
        Me.txt_Titulo_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Titulo_Padrao.Location = New System.Drawing.Point(142, 191)
        Me.txt_Titulo_Padrao.MaxLength = 400
        Me.txt_Titulo_Padrao.Multiline = True
        Me.txt_Titulo_Padrao.Name = "txt_Titulo_Padrao"
        Me.txt_Titulo_Padrao.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Titulo_Padrao.Size = New System.Drawing.Size(555, 52)
        Me.txt_Titulo_Padrao.TabIndex = 6
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 191)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(112, 13)
        Me.Label11.TabIndex = 259
        Me.Label11.Text = "Título Padrão do Email"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txt_Titulo_Padrao_NFSe)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txt_Rodape_Email_NFSe)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.txt_Cabecalho_Email_NFSe)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 585)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(772, 203)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Email Padrão NFS-e "
        '
        'txt_Titulo_Padrao_NFSe
        '
        Me.txt_Titulo_Padrao_NFSe.ContextMenuStrip = Me.mnu_Titulo_Padrao
        Me.txt_Titulo_Padrao_NFSe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Titulo_Padrao_NFSe.Location = New System.Drawing.Point(142, 24)
        Me.txt_Titulo_Padrao_NFSe.MaxLength = 400
        Me.txt_Titulo_Padrao_NFSe.Multiline = True
        Me.txt_Titulo_Padrao_NFSe.Name = "txt_Titulo_Padrao_NFSe"
        Me.txt_Titulo_Padrao_NFSe.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Titulo_Padrao_NFSe.Size = New System.Drawing.Size(555, 52)
        Me.txt_Titulo_Padrao_NFSe.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(10, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(112, 13)
        Me.Label12.TabIndex = 259
        Me.Label12.Text = "Título Padrão do Email"
        '
        'txt_Rodape_Email_NFSe
        '
        Me.txt_Rodape_Email_NFSe.ContextMenuStrip = Me.mnu_Titulo_Padrao
        Me.txt_Rodape_Email_NFSe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Rodape_Email_NFSe.Location = New System.Drawing.Point(142, 136)
        Me.txt_Rodape_Email_NFSe.MaxLength = 400
        Me.txt_Rodape_Email_NFSe.Multiline = True
        Me.txt_Rodape_Email_NFSe.Name = "txt_Rodape_Email_NFSe"
        Me.txt_Rodape_Email_NFSe.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Rodape_Email_NFSe.Size = New System.Drawing.Size(555, 52)
        Me.txt_Rodape_Email_NFSe.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(7, 84)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(115, 13)
        Me.Label19.TabIndex = 250
        Me.Label19.Text = "Texto Cabeçalho Email"
        '
        'txt_Cabecalho_Email_NFSe
        '
        Me.txt_Cabecalho_Email_NFSe.ContextMenuStrip = Me.mnu_Titulo_Padrao
        Me.txt_Cabecalho_Email_NFSe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cabecalho_Email_NFSe.Location = New System.Drawing.Point(142, 81)
        Me.txt_Cabecalho_Email_NFSe.MaxLength = 400
        Me.txt_Cabecalho_Email_NFSe.Multiline = True
        Me.txt_Cabecalho_Email_NFSe.Name = "txt_Cabecalho_Email_NFSe"
        Me.txt_Cabecalho_Email_NFSe.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Cabecalho_Email_NFSe.Size = New System.Drawing.Size(555, 52)
        Me.txt_Cabecalho_Email_NFSe.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(20, 134)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(102, 13)
        Me.Label21.TabIndex = 251
        Me.Label21.Text = "Texto Rodapé Email"
        '
        'mnuCodigoOcamento
        '
        Me.mnuCodigoOcamento.Name = "mnuCodigoOcamento"
        Me.mnuCodigoOcamento.Size = New System.Drawing.Size(297, 32)
        Me.mnuCodigoOcamento.Text = "Número Orçamento"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(32, 195)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(102, 13)
        Me.Label15.TabIndex = 42
        Me.Label15.Text = "Usar E-mail Mivorio"
        '
        'chb_utilizar_email_padrao
        '
        Me.chb_utilizar_email_padrao.AutoSize = True
        Me.chb_utilizar_email_padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chb_utilizar_email_padrao.Location = New System.Drawing.Point(154, 195)
        Me.chb_utilizar_email_padrao.Name = "chb_utilizar_email_padrao"
        Me.chb_utilizar_email_padrao.Size = New System.Drawing.Size(478, 17)
        Me.chb_utilizar_email_padrao.TabIndex = 41
        Me.chb_utilizar_email_padrao.Text = "(Utiliza o e-mail padrão da Mivorio para envios: naoresponder@fornecedor.example)"
        Me.chb_utilizar_email_padrao.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.txtCopiaEmailCobranca)
        Me.GroupBox2.Controls.Add(Me.txtTituloEmailCobranca)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.txtRodapeEmailCobranca)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.txtContaEmailCobranca)
        Me.GroupBox2.Controls.Add(Me.cmbSSLEmailCobranca)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.txtEmailCobranca)
        Me.GroupBox2.Controls.Add(Me.txtSenhaEmailCobranca)
        Me.GroupBox2.Controls.Add(Me.txtPortaEmailCobranca)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.txtCabecalhoEmailCobranca)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.txtSmtpEmailCobranca)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 794)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(772, 363)
        Me.GroupBox2.TabIndex = 43
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Email Padrão Cobrança"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(88, 96)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 13)
        Me.Label16.TabIndex = 261
        Me.Label16.Text = "Cópia"
        '
        'txtCopiaEmailCobranca
        '
        Me.txtCopiaEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCopiaEmailCobranca.Location = New System.Drawing.Point(142, 93)
        Me.txtCopiaEmailCobranca.MaxLength = 500
        Me.txtCopiaEmailCobranca.Name = "txtCopiaEmailCobranca"
        Me.txtCopiaEmailCobranca.Size = New System.Drawing.Size(555, 21)
        Me.txtCopiaEmailCobranca.TabIndex = 260
        '
        'txtTituloEmailCobranca
        '
        Me.txtTituloEmailCobranca.ContextMenuStrip = Me.mnu_Titulo_Padrao
        Me.txtTituloEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTituloEmailCobranca.Location = New System.Drawing.Point(142, 191)
        Me.txtTituloEmailCobranca.MaxLength = 400
        Me.txtTituloEmailCobranca.Multiline = True
        Me.txtTituloEmailCobranca.Name = "txtTituloEmailCobranca"
        Me.txtTituloEmailCobranca.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTituloEmailCobranca.Size = New System.Drawing.Size(555, 52)
        Me.txtTituloEmailCobranca.TabIndex = 6
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(10, 191)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(112, 13)
        Me.Label17.TabIndex = 259
        Me.Label17.Text = "Título Padrão do Email"
        '
        'txtRodapeEmailCobranca
        '
        Me.txtRodapeEmailCobranca.ContextMenuStrip = Me.mnu_Titulo_Padrao
        Me.txtRodapeEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRodapeEmailCobranca.Location = New System.Drawing.Point(142, 303)
        Me.txtRodapeEmailCobranca.MaxLength = 400
        Me.txtRodapeEmailCobranca.Multiline = True
        Me.txtRodapeEmailCobranca.Name = "txtRodapeEmailCobranca"
        Me.txtRodapeEmailCobranca.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRodapeEmailCobranca.Size = New System.Drawing.Size(555, 52)
        Me.txtRodapeEmailCobranca.TabIndex = 8
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(44, 169)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 13)
        Me.Label18.TabIndex = 257
        Me.Label18.Text = "Segurança SSL"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(14, 48)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(108, 13)
        Me.Label20.TabIndex = 180
        Me.Label20.Text = "Nome Conta de Email"
        '
        'txtContaEmailCobranca
        '
        Me.txtContaEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaEmailCobranca.Location = New System.Drawing.Point(142, 45)
        Me.txtContaEmailCobranca.MaxLength = 50
        Me.txtContaEmailCobranca.Name = "txtContaEmailCobranca"
        Me.txtContaEmailCobranca.Size = New System.Drawing.Size(197, 21)
        Me.txtContaEmailCobranca.TabIndex = 1
        '
        'cmbSSLEmailCobranca
        '
        Me.cmbSSLEmailCobranca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSSLEmailCobranca.FormattingEnabled = True
        Me.cmbSSLEmailCobranca.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbSSLEmailCobranca.Location = New System.Drawing.Point(142, 165)
        Me.cmbSSLEmailCobranca.Name = "cmbSSLEmailCobranca"
        Me.cmbSSLEmailCobranca.Size = New System.Drawing.Size(60, 21)
        Me.cmbSSLEmailCobranca.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(91, 24)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(31, 13)
        Me.Label23.TabIndex = 178
        Me.Label23.Text = "Email"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(58, 72)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(64, 13)
        Me.Label24.TabIndex = 179
        Me.Label24.Text = "Senha Email"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(89, 144)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(33, 13)
        Me.Label25.TabIndex = 256
        Me.Label25.Text = "Porta"
        '
        'txtEmailCobranca
        '
        Me.txtEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailCobranca.Location = New System.Drawing.Point(142, 21)
        Me.txtEmailCobranca.MaxLength = 100
        Me.txtEmailCobranca.Name = "txtEmailCobranca"
        Me.txtEmailCobranca.Size = New System.Drawing.Size(555, 21)
        Me.txtEmailCobranca.TabIndex = 0
        '
        'txtSenhaEmailCobranca
        '
        Me.txtSenhaEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSenhaEmailCobranca.Location = New System.Drawing.Point(142, 69)
        Me.txtSenhaEmailCobranca.MaxLength = 50
        Me.txtSenhaEmailCobranca.Name = "txtSenhaEmailCobranca"
        Me.txtSenhaEmailCobranca.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txtSenhaEmailCobranca.Size = New System.Drawing.Size(197, 21)
        Me.txtSenhaEmailCobranca.TabIndex = 2
        '
        'txtPortaEmailCobranca
        '
        Me.txtPortaEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPortaEmailCobranca.Location = New System.Drawing.Point(142, 141)
        Me.txtPortaEmailCobranca.Name = "txtPortaEmailCobranca"
        Me.txtPortaEmailCobranca.Size = New System.Drawing.Size(87, 21)
        Me.txtPortaEmailCobranca.TabIndex = 4
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(7, 250)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(115, 13)
        Me.Label26.TabIndex = 250
        Me.Label26.Text = "Texto Cabeçalho Email"
        '
        'txtCabecalhoEmailCobranca
        '
        Me.txtCabecalhoEmailCobranca.ContextMenuStrip = Me.mnu_Titulo_Padrao
        Me.txtCabecalhoEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCabecalhoEmailCobranca.Location = New System.Drawing.Point(142, 247)
        Me.txtCabecalhoEmailCobranca.MaxLength = 400
        Me.txtCabecalhoEmailCobranca.Multiline = True
        Me.txtCabecalhoEmailCobranca.Name = "txtCabecalhoEmailCobranca"
        Me.txtCabecalhoEmailCobranca.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCabecalhoEmailCobranca.Size = New System.Drawing.Size(555, 52)
        Me.txtCabecalhoEmailCobranca.TabIndex = 7
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(89, 120)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(33, 13)
        Me.Label27.TabIndex = 252
        Me.Label27.Text = "SMTP"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(20, 301)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(102, 13)
        Me.Label28.TabIndex = 251
        Me.Label28.Text = "Texto Rodapé Email"
        '
        'txtSmtpEmailCobranca
        '
        Me.txtSmtpEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSmtpEmailCobranca.Location = New System.Drawing.Point(142, 117)
        Me.txtSmtpEmailCobranca.Name = "txtSmtpEmailCobranca"
        Me.txtSmtpEmailCobranca.Size = New System.Drawing.Size(555, 21)
        Me.txtSmtpEmailCobranca.TabIndex = 3
        '
        'frm_Email_Configuracao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(847, 1061)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.chb_utilizar_email_padrao)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gb_Email_Padrao)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_Nome)
        Me.Controls.Add(Me.lbl_Filial)
        Me.Controls.Add(Me.btn_Filial)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_Filial)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmb_SSL)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_Porta)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_SMTP)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Email_Configuracao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Configurações de Email"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.mnu_Titulo_Padrao.ResumeLayout(False)
        Me.gb_Email_Padrao.ResumeLayout(False)
        Me.gb_Email_Padrao.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
