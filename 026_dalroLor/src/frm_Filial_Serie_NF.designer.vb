Partial Class frm_Filial_Serie_NF
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Filial_Serie_NF))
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
        Me.btn_Importar_AIDF = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Serie = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_UltimaNF = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_SPED = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_NrSerie_Danfe = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_UltimaNSU = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_Especie = New System.Windows.Forms.ComboBox()
        Me.lbl_Sintegra = New System.Windows.Forms.Label()
        Me.btn_Sintegra = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_Sintegra = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Fatura = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Contingencia_SCAN = New System.Windows.Forms.ComboBox()
        Me.lab_Nome_Fatura = New System.Windows.Forms.Label()
        Me.txt_Nome_Fatura = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_Digitacao_Retroativa = New System.Windows.Forms.ComboBox()
        Me.btn_Nome_NFVendas = New System.Windows.Forms.Button()
        Me.txt_Nome_NFVendas = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_NrLote_NFSE = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Inf_Adicional_ISS = New System.Windows.Forms.ComboBox()
        Me.lab_Informacao_SerieNFSE = New System.Windows.Forms.Label()
        Me.txt_SerieNFSE = New System.Windows.Forms.TextBox()
        Me.btn_SerieNFSE = New System.Windows.Forms.Button()
        Me.lbl_SerieNFSE = New System.Windows.Forms.Label()
        Me.lab_SerieNFSE = New System.Windows.Forms.Label()
        Me.lab_Exibir_NrNFSe_Boleto = New System.Windows.Forms.Label()
        Me.cmb_Exibir_NrNFSe_Boleto = New System.Windows.Forms.ComboBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Permite_Detalhar_Servicos_NF_Venda = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.img_Foto = New System.Windows.Forms.PictureBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.btn_Localizar = New System.Windows.Forms.Button()
        Me.btn_Apagar = New System.Windows.Forms.Button()
        Me.lbl_CaminhoImagem = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Ultimo_Volume = New System.Windows.Forms.TextBox()
        Me.cmbCteSimplificado = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbObservacaoNfse = New System.Windows.Forms.ComboBox()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        CType(Me.img_Foto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Importar_AIDF, Me.ToolStripSeparator1, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(797, 25)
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
        'btn_Importar_AIDF
        '
        Me.btn_Importar_AIDF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_AIDF.Image = CType(resources.GetObject("btn_Importar_AIDF.Image"), System.Drawing.Image)
        Me.btn_Importar_AIDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_AIDF.Name = "btn_Importar_AIDF"
        Me.btn_Importar_AIDF.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_AIDF.Text = "Importar AIDF"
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
        Me.Label1.Location = New System.Drawing.Point(130, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Código"
        '
        'txt_Serie
        '
        Me.txt_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie.Location = New System.Drawing.Point(192, 102)
        Me.txt_Serie.MaxLength = 50
        Me.txt_Serie.Name = "txt_Serie"
        Me.txt_Serie.Size = New System.Drawing.Size(229, 21)
        Me.txt_Serie.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(139, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Série"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(252, 58)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(192, 78)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 3
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(143, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Filial"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(252, 77)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 4
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(279, 82)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 5
        Me.lbl_Filial.Text = "FILIAL"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(22, 154)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(152, 13)
        Me.Label23.TabIndex = 20
        Me.Label23.Text = "Número da Última NF/RPS"
        '
        'txt_UltimaNF
        '
        Me.txt_UltimaNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UltimaNF.Location = New System.Drawing.Point(192, 150)
        Me.txt_UltimaNF.MaxLength = 9
        Me.txt_UltimaNF.Name = "txt_UltimaNF"
        Me.txt_UltimaNF.Size = New System.Drawing.Size(131, 21)
        Me.txt_UltimaNF.TabIndex = 8
        Me.txt_UltimaNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(82, 129)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Descrição SPED"
        '
        'txt_SPED
        '
        Me.txt_SPED.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SPED.Location = New System.Drawing.Point(192, 126)
        Me.txt_SPED.MaxLength = 5
        Me.txt_SPED.Name = "txt_SPED"
        Me.txt_SPED.Size = New System.Drawing.Size(229, 21)
        Me.txt_SPED.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(84, 179)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(91, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Série Danfe/NF"
        '
        'txt_NrSerie_Danfe
        '
        Me.txt_NrSerie_Danfe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrSerie_Danfe.Location = New System.Drawing.Point(192, 174)
        Me.txt_NrSerie_Danfe.MaxLength = 4
        Me.txt_NrSerie_Danfe.Name = "txt_NrSerie_Danfe"
        Me.txt_NrSerie_Danfe.Size = New System.Drawing.Size(131, 21)
        Me.txt_NrSerie_Danfe.TabIndex = 9
        Me.txt_NrSerie_Danfe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(797, 22)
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
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(143, 442)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Ativa"
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(192, 438)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 22
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(59, 203)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Número Última NSU"
        '
        'txt_UltimaNSU
        '
        Me.txt_UltimaNSU.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UltimaNSU.Location = New System.Drawing.Point(192, 198)
        Me.txt_UltimaNSU.MaxLength = 9
        Me.txt_UltimaNSU.Name = "txt_UltimaNSU"
        Me.txt_UltimaNSU.Size = New System.Drawing.Size(131, 21)
        Me.txt_UltimaNSU.TabIndex = 10
        Me.txt_UltimaNSU.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(132, 322)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 13)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Espécie"
        '
        'cmb_Especie
        '
        Me.cmb_Especie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Especie.FormattingEnabled = True
        Me.cmb_Especie.Items.AddRange(New Object() {"NF", "NFE", "NF/NFE", "NFS", "CTRC", "NFSE", "CTE", "NFCE", "MDFE", "SAT", "CTE OS", "DCE"})
        Me.cmb_Especie.Location = New System.Drawing.Point(192, 318)
        Me.cmb_Especie.Name = "cmb_Especie"
        Me.cmb_Especie.Size = New System.Drawing.Size(85, 21)
        Me.cmb_Especie.TabIndex = 15
        '
        'lbl_Sintegra
        '
        Me.lbl_Sintegra.AutoSize = True
        Me.lbl_Sintegra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Sintegra.Location = New System.Drawing.Point(279, 250)
        Me.lbl_Sintegra.Name = "lbl_Sintegra"
        Me.lbl_Sintegra.Size = New System.Drawing.Size(63, 13)
        Me.lbl_Sintegra.TabIndex = 14
        Me.lbl_Sintegra.Text = "SINTEGRA"
        '
        'btn_Sintegra
        '
        Me.btn_Sintegra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Sintegra.Location = New System.Drawing.Point(252, 245)
        Me.btn_Sintegra.Name = "btn_Sintegra"
        Me.btn_Sintegra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Sintegra.TabIndex = 13
        Me.btn_Sintegra.TabStop = False
        Me.btn_Sintegra.Text = "..."
        Me.btn_Sintegra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Sintegra.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(80, 250)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(95, 13)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "Sintegra / SPED"
        '
        'txt_Sintegra
        '
        Me.txt_Sintegra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Sintegra.Location = New System.Drawing.Point(192, 246)
        Me.txt_Sintegra.Name = "txt_Sintegra"
        Me.txt_Sintegra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Sintegra.TabIndex = 12
        Me.txt_Sintegra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(95, 346)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 13)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Imprime Fatura"
        '
        'cmb_Fatura
        '
        Me.cmb_Fatura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Fatura.FormattingEnabled = True
        Me.cmb_Fatura.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Fatura.Location = New System.Drawing.Point(192, 342)
        Me.cmb_Fatura.Name = "cmb_Fatura"
        Me.cmb_Fatura.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Fatura.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(76, 370)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 13)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "Contingência SCAN"
        '
        'cmb_Contingencia_SCAN
        '
        Me.cmb_Contingencia_SCAN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Contingencia_SCAN.FormattingEnabled = True
        Me.cmb_Contingencia_SCAN.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Contingencia_SCAN.Location = New System.Drawing.Point(192, 366)
        Me.cmb_Contingencia_SCAN.Name = "cmb_Contingencia_SCAN"
        Me.cmb_Contingencia_SCAN.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Contingencia_SCAN.TabIndex = 19
        '
        'lab_Nome_Fatura
        '
        Me.lab_Nome_Fatura.AutoSize = True
        Me.lab_Nome_Fatura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Nome_Fatura.Location = New System.Drawing.Point(267, 346)
        Me.lab_Nome_Fatura.Name = "lab_Nome_Fatura"
        Me.lab_Nome_Fatura.Size = New System.Drawing.Size(117, 13)
        Me.lab_Nome_Fatura.TabIndex = 17
        Me.lab_Nome_Fatura.Text = "Descrição Relatório"
        '
        'txt_Nome_Fatura
        '
        Me.txt_Nome_Fatura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nome_Fatura.Location = New System.Drawing.Point(390, 342)
        Me.txt_Nome_Fatura.MaxLength = 50
        Me.txt_Nome_Fatura.Name = "txt_Nome_Fatura"
        Me.txt_Nome_Fatura.Size = New System.Drawing.Size(327, 21)
        Me.txt_Nome_Fatura.TabIndex = 18
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(31, 394)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(144, 13)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Permite Digitação Retroativa"
        '
        'cmb_Digitacao_Retroativa
        '
        Me.cmb_Digitacao_Retroativa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Digitacao_Retroativa.FormattingEnabled = True
        Me.cmb_Digitacao_Retroativa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Digitacao_Retroativa.Location = New System.Drawing.Point(192, 390)
        Me.cmb_Digitacao_Retroativa.Name = "cmb_Digitacao_Retroativa"
        Me.cmb_Digitacao_Retroativa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Digitacao_Retroativa.TabIndex = 20
        '
        'btn_Nome_NFVendas
        '
        Me.btn_Nome_NFVendas.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Nome_NFVendas.Location = New System.Drawing.Point(689, 461)
        Me.btn_Nome_NFVendas.Name = "btn_Nome_NFVendas"
        Me.btn_Nome_NFVendas.Size = New System.Drawing.Size(25, 23)
        Me.btn_Nome_NFVendas.TabIndex = 24
        Me.btn_Nome_NFVendas.Tag = "tag_Nome_NFVendas"
        Me.btn_Nome_NFVendas.Text = "..."
        Me.btn_Nome_NFVendas.UseVisualStyleBackColor = True
        '
        'txt_Nome_NFVendas
        '
        Me.txt_Nome_NFVendas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nome_NFVendas.Location = New System.Drawing.Point(192, 462)
        Me.txt_Nome_NFVendas.Name = "txt_Nome_NFVendas"
        Me.txt_Nome_NFVendas.Size = New System.Drawing.Size(497, 21)
        Me.txt_Nome_NFVendas.TabIndex = 23
        Me.txt_Nome_NFVendas.Tag = "tag_Nome_NFVendas"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(13, 465)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(162, 13)
        Me.Label34.TabIndex = 163
        Me.Label34.Tag = "tag_Nome_NFVendas"
        Me.Label34.Text = "Nome Relatório Vendas/Serviços"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(61, 227)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(114, 13)
        Me.Label11.TabIndex = 165
        Me.Label11.Text = "Número Lote NFS-e"
        '
        'txt_NrLote_NFSE
        '
        Me.txt_NrLote_NFSE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrLote_NFSE.Location = New System.Drawing.Point(192, 222)
        Me.txt_NrLote_NFSE.MaxLength = 9
        Me.txt_NrLote_NFSE.Name = "txt_NrLote_NFSE"
        Me.txt_NrLote_NFSE.Size = New System.Drawing.Size(131, 21)
        Me.txt_NrLote_NFSE.TabIndex = 11
        Me.txt_NrLote_NFSE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 418)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(162, 13)
        Me.Label12.TabIndex = 167
        Me.Label12.Tag = "tag_Gerar_Inf_Adicional_ISS"
        Me.Label12.Text = "Gera Informações Adicionais ISS"
        '
        'cmb_Gerar_Inf_Adicional_ISS
        '
        Me.cmb_Gerar_Inf_Adicional_ISS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Inf_Adicional_ISS.FormattingEnabled = True
        Me.cmb_Gerar_Inf_Adicional_ISS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Inf_Adicional_ISS.Location = New System.Drawing.Point(192, 414)
        Me.cmb_Gerar_Inf_Adicional_ISS.Name = "cmb_Gerar_Inf_Adicional_ISS"
        Me.cmb_Gerar_Inf_Adicional_ISS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Inf_Adicional_ISS.TabIndex = 21
        Me.cmb_Gerar_Inf_Adicional_ISS.Tag = "tag_Gerar_Inf_Adicional_ISS"
        '
        'lab_Informacao_SerieNFSE
        '
        Me.lab_Informacao_SerieNFSE.AutoSize = True
        Me.lab_Informacao_SerieNFSE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Informacao_SerieNFSE.Location = New System.Drawing.Point(409, 490)
        Me.lab_Informacao_SerieNFSE.Name = "lab_Informacao_SerieNFSE"
        Me.lab_Informacao_SerieNFSE.Size = New System.Drawing.Size(368, 13)
        Me.lab_Informacao_SerieNFSE.TabIndex = 168
        Me.lab_Informacao_SerieNFSE.Tag = "tag_Enviar_Dados_NFSe"
        Me.lab_Informacao_SerieNFSE.Text = "Envia Dados NFSE e NFE de Acordo com a Legislação do Município"
        Me.lab_Informacao_SerieNFSE.Visible = False
        '
        'txt_SerieNFSE
        '
        Me.txt_SerieNFSE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SerieNFSE.Location = New System.Drawing.Point(192, 486)
        Me.txt_SerieNFSE.Name = "txt_SerieNFSE"
        Me.txt_SerieNFSE.Size = New System.Drawing.Size(60, 21)
        Me.txt_SerieNFSE.TabIndex = 25
        Me.txt_SerieNFSE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_SerieNFSE
        '
        Me.btn_SerieNFSE.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SerieNFSE.Location = New System.Drawing.Point(252, 485)
        Me.btn_SerieNFSE.Name = "btn_SerieNFSE"
        Me.btn_SerieNFSE.Size = New System.Drawing.Size(25, 23)
        Me.btn_SerieNFSE.TabIndex = 26
        Me.btn_SerieNFSE.TabStop = False
        Me.btn_SerieNFSE.Text = "..."
        Me.btn_SerieNFSE.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SerieNFSE.UseVisualStyleBackColor = True
        '
        'lbl_SerieNFSE
        '
        Me.lbl_SerieNFSE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SerieNFSE.Location = New System.Drawing.Point(279, 490)
        Me.lbl_SerieNFSE.Name = "lbl_SerieNFSE"
        Me.lbl_SerieNFSE.Size = New System.Drawing.Size(127, 13)
        Me.lbl_SerieNFSE.TabIndex = 176
        Me.lbl_SerieNFSE.Text = "SERIE NOTA FISCAL"
        '
        'lab_SerieNFSE
        '
        Me.lab_SerieNFSE.AutoSize = True
        Me.lab_SerieNFSE.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_SerieNFSE.Location = New System.Drawing.Point(50, 490)
        Me.lab_SerieNFSE.Name = "lab_SerieNFSE"
        Me.lab_SerieNFSE.Size = New System.Drawing.Size(125, 13)
        Me.lab_SerieNFSE.TabIndex = 177
        Me.lab_SerieNFSE.Text = "Série Enviar Dados NFSE"
        '
        'lab_Exibir_NrNFSe_Boleto
        '
        Me.lab_Exibir_NrNFSe_Boleto.AutoSize = True
        Me.lab_Exibir_NrNFSe_Boleto.Location = New System.Drawing.Point(32, 514)
        Me.lab_Exibir_NrNFSe_Boleto.Name = "lab_Exibir_NrNFSe_Boleto"
        Me.lab_Exibir_NrNFSe_Boleto.Size = New System.Drawing.Size(143, 13)
        Me.lab_Exibir_NrNFSe_Boleto.TabIndex = 178
        Me.lab_Exibir_NrNFSe_Boleto.Text = "Exibir Número NFS-e Boletos"
        '
        'cmb_Exibir_NrNFSe_Boleto
        '
        Me.cmb_Exibir_NrNFSe_Boleto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_NrNFSe_Boleto.FormattingEnabled = True
        Me.cmb_Exibir_NrNFSe_Boleto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_NrNFSe_Boleto.Location = New System.Drawing.Point(192, 510)
        Me.cmb_Exibir_NrNFSe_Boleto.Name = "cmb_Exibir_NrNFSe_Boleto"
        Me.cmb_Exibir_NrNFSe_Boleto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_NrNFSe_Boleto.TabIndex = 27
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(192, 54)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 2
        Me.txt_Codigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(40, 537)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(135, 13)
        Me.Label13.TabIndex = 180
        Me.Label13.Text = "Permite Serviços NF Venda"
        '
        'cmb_Permite_Detalhar_Servicos_NF_Venda
        '
        Me.cmb_Permite_Detalhar_Servicos_NF_Venda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permite_Detalhar_Servicos_NF_Venda.FormattingEnabled = True
        Me.cmb_Permite_Detalhar_Servicos_NF_Venda.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permite_Detalhar_Servicos_NF_Venda.Location = New System.Drawing.Point(192, 533)
        Me.cmb_Permite_Detalhar_Servicos_NF_Venda.Name = "cmb_Permite_Detalhar_Servicos_NF_Venda"
        Me.cmb_Permite_Detalhar_Servicos_NF_Venda.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permite_Detalhar_Servicos_NF_Venda.TabIndex = 28
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(279, 537)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(217, 13)
        Me.Label14.TabIndex = 181
        Me.Label14.Tag = "tag_Enviar_Dados_NFSe"
        Me.Label14.Text = "[ EMISSÃO DE NF VENDA CONJUGADA ]"
        Me.Label14.Visible = False
        '
        'img_Foto
        '
        Me.img_Foto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_Foto.Location = New System.Drawing.Point(192, 607)
        Me.img_Foto.Name = "img_Foto"
        Me.img_Foto.Size = New System.Drawing.Size(230, 145)
        Me.img_Foto.TabIndex = 185
        Me.img_Foto.TabStop = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(192, 591)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(56, 13)
        Me.Label48.TabIndex = 184
        Me.Label48.Text = "Logotipo"
        '
        'btn_Localizar
        '
        Me.btn_Localizar.Location = New System.Drawing.Point(441, 675)
        Me.btn_Localizar.Name = "btn_Localizar"
        Me.btn_Localizar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Localizar.TabIndex = 182
        Me.btn_Localizar.Text = "Localizar"
        Me.btn_Localizar.UseVisualStyleBackColor = True
        '
        'btn_Apagar
        '
        Me.btn_Apagar.Location = New System.Drawing.Point(441, 700)
        Me.btn_Apagar.Name = "btn_Apagar"
        Me.btn_Apagar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Apagar.TabIndex = 183
        Me.btn_Apagar.Text = "Apagar"
        Me.btn_Apagar.UseVisualStyleBackColor = True
        '
        'lbl_CaminhoImagem
        '
        Me.lbl_CaminhoImagem.AutoSize = True
        Me.lbl_CaminhoImagem.Location = New System.Drawing.Point(192, 753)
        Me.lbl_CaminhoImagem.Name = "lbl_CaminhoImagem"
        Me.lbl_CaminhoImagem.Size = New System.Drawing.Size(48, 13)
        Me.lbl_CaminhoImagem.TabIndex = 186
        Me.lbl_CaminhoImagem.Text = "Caminho"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Enabled = False
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(102, 273)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(73, 13)
        Me.Label16.TabIndex = 188
        Me.Label16.Text = "Último Volume"
        '
        'txt_Ultimo_Volume
        '
        Me.txt_Ultimo_Volume.Enabled = False
        Me.txt_Ultimo_Volume.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ultimo_Volume.Location = New System.Drawing.Point(192, 270)
        Me.txt_Ultimo_Volume.Name = "txt_Ultimo_Volume"
        Me.txt_Ultimo_Volume.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ultimo_Volume.TabIndex = 187
        Me.txt_Ultimo_Volume.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbCteSimplificado
        '
        Me.cmbCteSimplificado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCteSimplificado.FormattingEnabled = True
        Me.cmbCteSimplificado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCteSimplificado.Location = New System.Drawing.Point(192, 557)
        Me.cmbCteSimplificado.Name = "cmbCteSimplificado"
        Me.cmbCteSimplificado.Size = New System.Drawing.Size(60, 21)
        Me.cmbCteSimplificado.TabIndex = 28
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(83, 560)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(92, 13)
        Me.Label17.TabIndex = 163
        Me.Label17.Tag = ""
        Me.Label17.Text = "Cte-e Simplificado"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(78, 298)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(97, 13)
        Me.Label18.TabIndex = 190
        Me.Label18.Text = "Observação NFS-e"
        '
        'cmbObservacaoNfse
        '
        Me.cmbObservacaoNfse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbObservacaoNfse.FormattingEnabled = True
        Me.cmbObservacaoNfse.Items.AddRange(New Object() {"0 - Descrição e Observações do Serviço", "1 - Descrição do Serviço", "2 - Observações do Serviço"})
        Me.cmbObservacaoNfse.Location = New System.Drawing.Point(192, 294)
        Me.cmbObservacaoNfse.Name = "cmbObservacaoNfse"
        Me.cmbObservacaoNfse.Size = New System.Drawing.Size(229, 21)
        Me.cmbObservacaoNfse.TabIndex = 189
        '
        'frm_Filial_Serie_NF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(797, 781)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.cmbObservacaoNfse)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txt_Ultimo_Volume)
        Me.Controls.Add(Me.img_Foto)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.btn_Localizar)
        Me.Controls.Add(Me.btn_Apagar)
        Me.Controls.Add(Me.lbl_CaminhoImagem)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cmbCteSimplificado)
        Me.Controls.Add(Me.cmb_Permite_Detalhar_Servicos_NF_Venda)
        Me.Controls.Add(Me.txt_Codigo)
        Me.Controls.Add(Me.lab_Exibir_NrNFSe_Boleto)
        Me.Controls.Add(Me.cmb_Exibir_NrNFSe_Boleto)
        Me.Controls.Add(Me.txt_SerieNFSE)
        Me.Controls.Add(Me.btn_SerieNFSE)
        Me.Controls.Add(Me.lbl_SerieNFSE)
        Me.Controls.Add(Me.lab_SerieNFSE)
        Me.Controls.Add(Me.lab_Informacao_SerieNFSE)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmb_Gerar_Inf_Adicional_ISS)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txt_NrLote_NFSE)
        Me.Controls.Add(Me.btn_Nome_NFVendas)
        Me.Controls.Add(Me.txt_Nome_NFVendas)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmb_Digitacao_Retroativa)
        Me.Controls.Add(Me.lab_Nome_Fatura)
        Me.Controls.Add(Me.txt_Nome_Fatura)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmb_Contingencia_SCAN)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmb_Fatura)
        Me.Controls.Add(Me.lbl_Sintegra)
        Me.Controls.Add(Me.btn_Sintegra)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txt_Sintegra)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cmb_Especie)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txt_UltimaNSU)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmb_Ativo)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_NrSerie_Danfe)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_SPED)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txt_UltimaNF)
        Me.Controls.Add(Me.ed_Filial)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btn_Filial)
        Me.Controls.Add(Me.lbl_Filial)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_Serie)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Filial_Serie_NF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Série de Documentos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        CType(Me.img_Foto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
