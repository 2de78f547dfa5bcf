Partial Class frm_Materiais_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_Dados_Adicionais))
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
        Me.lbl_Material = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.txt_LimitePF = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.txt_LimitePJ = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.gb_DadosAdicionais = New System.Windows.Forms.GroupBox()
        Me.txt_Cacamba = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Motor = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Modelo = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_LimitePJ_Sem_Licenca = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_LimitePF_Sem_Licenca = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.txt_VlMargem_Minima = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Conversao_Unidade_ISIMP = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.btn_Unidade_ANP = New System.Windows.Forms.Button()
        Me.txt_Unidade_ANP = New System.Windows.Forms.TextBox()
        Me.lab_Unidade_ANP = New System.Windows.Forms.Label()
        Me.txt_NrMassa_Especifica_ANP = New System.Windows.Forms.TextBox()
        Me.lab_NrMassa_Especifica_ANP = New System.Windows.Forms.Label()
        Me.cmb_Material_Informante_ANP = New System.Windows.Forms.ComboBox()
        Me.lab_Material_Informante_ANP = New System.Windows.Forms.Label()
        Me.cmb_Material_SEF_ANP = New System.Windows.Forms.ComboBox()
        Me.lab_Material_SEF_ANP = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.gb_Indutria_Textil = New System.Windows.Forms.GroupBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txt_NrFolha = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_NrSanfona = New System.Windows.Forms.TextBox()
        Me.txt_NrAba = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_NrFaixa = New System.Windows.Forms.TextBox()
        Me.txt_NrCostura = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NrZiper = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmb_Informa_Comando_Pedido_Web = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmb_Informa_Modelo_Pedido_Web = New System.Windows.Forms.ComboBox()
        Me.gb_Persianas = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.gb_TRR = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.gb_TabelaNutricional = New System.Windows.Forms.GroupBox()
        Me.txt_ObsQtde_Quatorze = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.txt_ObsQtde_Treze = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.txt_ObsQtde_Doze = New System.Windows.Forms.TextBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.txt_ObsQtde_Onze = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.txt_ObsQtde_Seis = New System.Windows.Forms.TextBox()
        Me.txt_ObsQtde_Cinco = New System.Windows.Forms.TextBox()
        Me.txt_ObsQtde_Dois = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.txt_ObsQtde_Quatro = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.txt_ObsQtde_Tres = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.txt_ObsQtde_Um = New System.Windows.Forms.TextBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.txt_ObsQtde_Dez = New System.Windows.Forms.TextBox()
        Me.txt_ObsQtde_Sete = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.txt_ObsQtde_Nove = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.txt_ObsQtde_Oito = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.txt_ObsPeso_Quatorze = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txt_ObsPeso_Treze = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txt_ObsPeso_Doze = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txt_ObsPeso_Onze = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txt_ObsPeso_Seis = New System.Windows.Forms.TextBox()
        Me.txt_ObsPeso_Cinco = New System.Windows.Forms.TextBox()
        Me.txt_ObsPeso_Dois = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.txt_ObsPeso_Quatro = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.txt_ObsPeso_Tres = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.txt_ObsPeso_Um = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.txt_ObsPeso_Dez = New System.Windows.Forms.TextBox()
        Me.txt_ObsPeso_Sete = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.txt_ObsPeso_Nove = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txt_ObsPeso_Oito = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.txt_diasValidade = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Quatorze = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Quatorze = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Treze = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Treze = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Doze = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Doze = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Onze = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Onze = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txt_descricao_quatorze = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txt_descricao_treze = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txt_descricao_doze = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txt_descricao_onze = New System.Windows.Forms.TextBox()
        Me.txt_DtValidade = New System.Windows.Forms.TextBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Seis = New System.Windows.Forms.TextBox()
        Me.txt_NrQuantidade_Cinco = New System.Windows.Forms.TextBox()
        Me.txt_NrQuantidade_Dois = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Quatro = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Tres = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Um = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Dez = New System.Windows.Forms.TextBox()
        Me.txt_NrQuantidade_Sete = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Nove = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Oito = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Seis = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Cinco = New System.Windows.Forms.TextBox()
        Me.txt_NrPeso_Dois = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Quatro = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Tres = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_um = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Dez = New System.Windows.Forms.TextBox()
        Me.txt_NrPeso_Sete = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Nove = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Oito = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_descricao_dez = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_descricao_nove = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_descricao_oito = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_descricao_sete = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_descricao_seis = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_descricao_cinco = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_descricao_quatro = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_descricao_tres = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_descricao_dois = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_descricao_um = New System.Windows.Forms.TextBox()
        Me.gbCombustiveis = New System.Windows.Forms.GroupBox()
        Me.txt_ValorTransferenciaMonoMult = New System.Windows.Forms.TextBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.txt_ValorTransferenciaMonoDiv = New System.Windows.Forms.TextBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.labelVlPartida = New System.Windows.Forms.Label()
        Me.txtValorPartida = New System.Windows.Forms.TextBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.txt_ValorICMSProprio = New System.Windows.Forms.TextBox()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.txt_ValorICMSDiferido = New System.Windows.Forms.TextBox()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.txt_ValorICMSSujeitoRetencao = New System.Windows.Forms.TextBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.txt_ValorIcmsRetidoAnteriormente = New System.Windows.Forms.TextBox()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.cmb_IndicadorImportacao = New System.Windows.Forms.ComboBox()
        Me.cmb_UfOrigem = New System.Windows.Forms.ComboBox()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.txt_PercentualDiferimento = New System.Windows.Forms.TextBox()
        Me.txt_PercentualOriginarioUF = New System.Windows.Forms.TextBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.txt_IndicadorOrigem = New System.Windows.Forms.TextBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.txt_PercentualDieselA = New System.Windows.Forms.TextBox()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.txt_PercentualBiodiesel = New System.Windows.Forms.TextBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.txtPercentualGasNaturalImportado = New System.Windows.Forms.TextBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.txtPercentualGasNaturalNacional = New System.Windows.Forms.TextBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.txtPercentualGLPDerivadoPetroleo = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.txtDescricaoANP = New System.Windows.Forms.TextBox()
        Me.txt_Codigo_ANP = New System.Windows.Forms.TextBox()
        Me.lab_Codigo_ANP = New System.Windows.Forms.Label()
        Me.btn_Codigo_ANP = New System.Windows.Forms.Button()
        Me.gbxANPProducao = New System.Windows.Forms.GroupBox()
        Me.btnOperacaoProducao = New System.Windows.Forms.Button()
        Me.txtOperacaoProducao = New System.Windows.Forms.TextBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtIbsSujeitoRetencao = New System.Windows.Forms.TextBox()
        Me.txtRemCbs = New System.Windows.Forms.TextBox()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.txtRemIbs = New System.Windows.Forms.TextBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtLimitePJSemLicencaExercito = New System.Windows.Forms.TextBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.txtLimitePFSemLicencaExercito = New System.Windows.Forms.TextBox()
        Me.txtLimitePFExercito = New System.Windows.Forms.TextBox()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.txtLimitePJExercito = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.gb_DadosAdicionais.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.gb_Indutria_Textil.SuspendLayout()
        Me.gb_Persianas.SuspendLayout()
        Me.gb_TRR.SuspendLayout()
        Me.gb_TabelaNutricional.SuspendLayout()
        Me.gbCombustiveis.SuspendLayout()
        Me.gbxANPProducao.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(1000, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Novo.Visible = False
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
        Me.separador1.Visible = False
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.Visible = False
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
        'lbl_Material
        '
        Me.lbl_Material.AutoSize = True
        Me.lbl_Material.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Material.Location = New System.Drawing.Point(324, 77)
        Me.lbl_Material.Name = "lbl_Material"
        Me.lbl_Material.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Material.TabIndex = 81
        Me.lbl_Material.Text = "MATERIAL"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(249, 57)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 201
        Me.Label6.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(324, 57)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 202
        Me.lbl_Cod.Text = "00000"
        '
        'txt_LimitePF
        '
        Me.txt_LimitePF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_LimitePF.Location = New System.Drawing.Point(315, 43)
        Me.txt_LimitePF.Name = "txt_LimitePF"
        Me.txt_LimitePF.Size = New System.Drawing.Size(86, 21)
        Me.txt_LimitePF.TabIndex = 1
        Me.txt_LimitePF.Text = "0,00"
        Me.txt_LimitePF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(85, 47)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(209, 13)
        Me.Label74.TabIndex = 212
        Me.Label74.Text = "Limite de Venda Mensal para Pessoa Física"
        '
        'txt_LimitePJ
        '
        Me.txt_LimitePJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_LimitePJ.Location = New System.Drawing.Point(315, 19)
        Me.txt_LimitePJ.Name = "txt_LimitePJ"
        Me.txt_LimitePJ.Size = New System.Drawing.Size(86, 21)
        Me.txt_LimitePJ.TabIndex = 0
        Me.txt_LimitePJ.Text = "0,00"
        Me.txt_LimitePJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(75, 23)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(219, 13)
        Me.Label72.TabIndex = 208
        Me.Label72.Text = "Limite de Venda Mensal para Pessoa Jurídica"
        '
        'gb_DadosAdicionais
        '
        Me.gb_DadosAdicionais.Controls.Add(Me.txt_Cacamba)
        Me.gb_DadosAdicionais.Controls.Add(Me.Label13)
        Me.gb_DadosAdicionais.Controls.Add(Me.txt_Motor)
        Me.gb_DadosAdicionais.Controls.Add(Me.Label11)
        Me.gb_DadosAdicionais.Controls.Add(Me.txt_Modelo)
        Me.gb_DadosAdicionais.Controls.Add(Me.Label10)
        Me.gb_DadosAdicionais.Controls.Add(Me.txt_LimitePJ_Sem_Licenca)
        Me.gb_DadosAdicionais.Controls.Add(Me.Label12)
        Me.gb_DadosAdicionais.Controls.Add(Me.Label14)
        Me.gb_DadosAdicionais.Controls.Add(Me.txt_LimitePF_Sem_Licenca)
        Me.gb_DadosAdicionais.Controls.Add(Me.Label50)
        Me.gb_DadosAdicionais.Controls.Add(Me.txt_OBS)
        Me.gb_DadosAdicionais.Controls.Add(Me.txt_VlMargem_Minima)
        Me.gb_DadosAdicionais.Controls.Add(Me.Label2)
        Me.gb_DadosAdicionais.Controls.Add(Me.txt_LimitePF)
        Me.gb_DadosAdicionais.Controls.Add(Me.Label74)
        Me.gb_DadosAdicionais.Controls.Add(Me.Label72)
        Me.gb_DadosAdicionais.Controls.Add(Me.txt_LimitePJ)
        Me.gb_DadosAdicionais.Location = New System.Drawing.Point(12, 95)
        Me.gb_DadosAdicionais.Name = "gb_DadosAdicionais"
        Me.gb_DadosAdicionais.Size = New System.Drawing.Size(950, 268)
        Me.gb_DadosAdicionais.TabIndex = 2
        Me.gb_DadosAdicionais.TabStop = False
        Me.gb_DadosAdicionais.Text = " Dados Adicionais"
        '
        'txt_Cacamba
        '
        Me.txt_Cacamba.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cacamba.Location = New System.Drawing.Point(315, 187)
        Me.txt_Cacamba.MaxLength = 10
        Me.txt_Cacamba.Name = "txt_Cacamba"
        Me.txt_Cacamba.Size = New System.Drawing.Size(86, 21)
        Me.txt_Cacamba.TabIndex = 9
        Me.txt_Cacamba.Tag = "tag_Cacamba"
        Me.txt_Cacamba.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(243, 191)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 13)
        Me.Label13.TabIndex = 290
        Me.Label13.Tag = "tag_Cacamba"
        Me.Label13.Text = "Caçamba"
        '
        'txt_Motor
        '
        Me.txt_Motor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Motor.Location = New System.Drawing.Point(315, 163)
        Me.txt_Motor.MaxLength = 10
        Me.txt_Motor.Name = "txt_Motor"
        Me.txt_Motor.Size = New System.Drawing.Size(86, 21)
        Me.txt_Motor.TabIndex = 8
        Me.txt_Motor.Tag = "tag_Motor"
        Me.txt_Motor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(259, 167)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 288
        Me.Label11.Tag = "tag_Motor"
        Me.Label11.Text = "Motor"
        '
        'txt_Modelo
        '
        Me.txt_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Modelo.Location = New System.Drawing.Point(315, 139)
        Me.txt_Modelo.MaxLength = 10
        Me.txt_Modelo.Name = "txt_Modelo"
        Me.txt_Modelo.Size = New System.Drawing.Size(86, 21)
        Me.txt_Modelo.TabIndex = 7
        Me.txt_Modelo.Tag = "tag_Modelo"
        Me.txt_Modelo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(253, 143)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.TabIndex = 286
        Me.Label10.Tag = "tag_Modelo"
        Me.Label10.Text = "Modelo"
        '
        'txt_LimitePJ_Sem_Licenca
        '
        Me.txt_LimitePJ_Sem_Licenca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_LimitePJ_Sem_Licenca.Location = New System.Drawing.Point(315, 67)
        Me.txt_LimitePJ_Sem_Licenca.Name = "txt_LimitePJ_Sem_Licenca"
        Me.txt_LimitePJ_Sem_Licenca.Size = New System.Drawing.Size(86, 21)
        Me.txt_LimitePJ_Sem_Licenca.TabIndex = 2
        Me.txt_LimitePJ_Sem_Licenca.Tag = "tag_LimitePJ_Sem_Licenca"
        Me.txt_LimitePJ_Sem_Licenca.Text = "0,00"
        Me.txt_LimitePJ_Sem_Licenca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(14, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(280, 13)
        Me.Label12.TabIndex = 283
        Me.Label12.Tag = "tag_LimitePJ_Sem_Licenca"
        Me.Label12.Text = "Limite de Venda Mensal para Pessoa Jurídica Sem Licença"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(24, 95)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(270, 13)
        Me.Label14.TabIndex = 284
        Me.Label14.Tag = "tag_LimitePF_Sem_Licenca"
        Me.Label14.Text = "Limite de Venda Mensal para Pessoa Física Sem Licença"
        '
        'txt_LimitePF_Sem_Licenca
        '
        Me.txt_LimitePF_Sem_Licenca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_LimitePF_Sem_Licenca.Location = New System.Drawing.Point(315, 91)
        Me.txt_LimitePF_Sem_Licenca.Name = "txt_LimitePF_Sem_Licenca"
        Me.txt_LimitePF_Sem_Licenca.Size = New System.Drawing.Size(86, 21)
        Me.txt_LimitePF_Sem_Licenca.TabIndex = 3
        Me.txt_LimitePF_Sem_Licenca.Tag = "tag_LimitePF_Sem_Licenca"
        Me.txt_LimitePF_Sem_Licenca.Text = "0,00"
        Me.txt_LimitePF_Sem_Licenca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(224, 212)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(70, 13)
        Me.Label50.TabIndex = 280
        Me.Label50.Tag = "tag_obs"
        Me.Label50.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(315, 212)
        Me.txt_OBS.MaxLength = 500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(581, 50)
        Me.txt_OBS.TabIndex = 10
        Me.txt_OBS.Tag = "tag_obs"
        '
        'txt_VlMargem_Minima
        '
        Me.txt_VlMargem_Minima.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMargem_Minima.Location = New System.Drawing.Point(315, 115)
        Me.txt_VlMargem_Minima.Name = "txt_VlMargem_Minima"
        Me.txt_VlMargem_Minima.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlMargem_Minima.TabIndex = 4
        Me.txt_VlMargem_Minima.Text = "0,00"
        Me.txt_VlMargem_Minima.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(167, 119)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(127, 13)
        Me.Label2.TabIndex = 214
        Me.Label2.Text = "% Margem Mínima Venda"
        '
        'txt_Conversao_Unidade_ISIMP
        '
        Me.txt_Conversao_Unidade_ISIMP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conversao_Unidade_ISIMP.Location = New System.Drawing.Point(315, 111)
        Me.txt_Conversao_Unidade_ISIMP.Name = "txt_Conversao_Unidade_ISIMP"
        Me.txt_Conversao_Unidade_ISIMP.Size = New System.Drawing.Size(86, 21)
        Me.txt_Conversao_Unidade_ISIMP.TabIndex = 10
        Me.txt_Conversao_Unidade_ISIMP.Text = "0,000"
        Me.txt_Conversao_Unidade_ISIMP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.Location = New System.Drawing.Point(158, 114)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(136, 13)
        Me.Label91.TabIndex = 292
        Me.Label91.Text = "Conversão Unidade I-SIMP"
        '
        'btn_Unidade_ANP
        '
        Me.btn_Unidade_ANP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Unidade_ANP.Location = New System.Drawing.Point(402, 86)
        Me.btn_Unidade_ANP.Name = "btn_Unidade_ANP"
        Me.btn_Unidade_ANP.Size = New System.Drawing.Size(25, 23)
        Me.btn_Unidade_ANP.TabIndex = 10
        Me.btn_Unidade_ANP.Text = "..."
        Me.btn_Unidade_ANP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Unidade_ANP.UseVisualStyleBackColor = True
        '
        'txt_Unidade_ANP
        '
        Me.txt_Unidade_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Unidade_ANP.Location = New System.Drawing.Point(315, 87)
        Me.txt_Unidade_ANP.Name = "txt_Unidade_ANP"
        Me.txt_Unidade_ANP.Size = New System.Drawing.Size(86, 21)
        Me.txt_Unidade_ANP.TabIndex = 9
        '
        'lab_Unidade_ANP
        '
        Me.lab_Unidade_ANP.AutoSize = True
        Me.lab_Unidade_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Unidade_ANP.Location = New System.Drawing.Point(153, 90)
        Me.lab_Unidade_ANP.Name = "lab_Unidade_ANP"
        Me.lab_Unidade_ANP.Size = New System.Drawing.Size(142, 13)
        Me.lab_Unidade_ANP.TabIndex = 278
        Me.lab_Unidade_ANP.Text = "Unidade Medida ANP/I-SIMP"
        '
        'txt_NrMassa_Especifica_ANP
        '
        Me.txt_NrMassa_Especifica_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMassa_Especifica_ANP.Location = New System.Drawing.Point(315, 63)
        Me.txt_NrMassa_Especifica_ANP.Name = "txt_NrMassa_Especifica_ANP"
        Me.txt_NrMassa_Especifica_ANP.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrMassa_Especifica_ANP.TabIndex = 8
        Me.txt_NrMassa_Especifica_ANP.Text = "0,00"
        Me.txt_NrMassa_Especifica_ANP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrMassa_Especifica_ANP
        '
        Me.lab_NrMassa_Especifica_ANP.AutoSize = True
        Me.lab_NrMassa_Especifica_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrMassa_Especifica_ANP.Location = New System.Drawing.Point(149, 67)
        Me.lab_NrMassa_Especifica_ANP.Name = "lab_NrMassa_Especifica_ANP"
        Me.lab_NrMassa_Especifica_ANP.Size = New System.Drawing.Size(146, 13)
        Me.lab_NrMassa_Especifica_ANP.TabIndex = 276
        Me.lab_NrMassa_Especifica_ANP.Text = "Massa Específica ANP/I-SIMP"
        '
        'cmb_Material_Informante_ANP
        '
        Me.cmb_Material_Informante_ANP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Material_Informante_ANP.FormattingEnabled = True
        Me.cmb_Material_Informante_ANP.Items.AddRange(New Object() {"", "22403 - GLP", "62006 - GASOLINA A", "62103 - GASOLINA B", "62154 - GASOLINA C", "62155 - GASOLINA C ADITIVADA", "62308 - GASOLINA DE AVIACAO", "62448 - GASOLINA A PREMIUM,62Y", "62456 - GASOLINA C PREMIUM", "63991 - QUEROSENE ILUMINANTE", "64106 - QUEROSENE DE AVIACAO", "64300 - DIESEL", "64301 - DSL - ÓLEO DIESEL A S10", "64432 - BIODIESEL B100", "64440 - BIODIESEL BX - INTERIOR COMUM", "64475 - BIODIESEL BX - INTERIOR ADITIVADO", "64483 - BIODIESEL BX – METROP. COMUM", "64491 - BIODIESEL BX – METROP. ADITIVADO", "66575 - OLEO COMBUSTIVEL TIPO 1A", "66664 - OLEO COMBUSTIVEL TIPO 1B", "65583 - OLEO COMBUSTIVEL TIPO 2A", "66591 - OLEO COMBUSTIVEL TIPO 3A", "66680 - OLEO COMBUSTIVEL TIPO 3B", "66605 - OLEO COMBUSTIVEL TIPO 4A", "66699 - OLEO COMBUSTIVEL TIPO 4B", "66702 - OLEO COMBUSTIVEL TIPO 5B", "66621 - OLEO COMBUSTIVEL TIPO 6A", "66710 - OLEO COMBUSTIVEL TIPO 6B", "66630 - OLEO COMBUSTIVEL TIPO 7A", "66729 - OLEO COMBUSTIVEL TIPO 7B", "66648 - OLEO COMBUSTIVEL TIPO 8A", "99600 - ALCOOL ANIDRO", "99900 - OLEO FUSEL"})
        Me.cmb_Material_Informante_ANP.Location = New System.Drawing.Point(315, 15)
        Me.cmb_Material_Informante_ANP.Name = "cmb_Material_Informante_ANP"
        Me.cmb_Material_Informante_ANP.Size = New System.Drawing.Size(335, 21)
        Me.cmb_Material_Informante_ANP.TabIndex = 6
        '
        'lab_Material_Informante_ANP
        '
        Me.lab_Material_Informante_ANP.AutoSize = True
        Me.lab_Material_Informante_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Material_Informante_ANP.Location = New System.Drawing.Point(156, 19)
        Me.lab_Material_Informante_ANP.Name = "lab_Material_Informante_ANP"
        Me.lab_Material_Informante_ANP.Size = New System.Drawing.Size(139, 13)
        Me.lab_Material_Informante_ANP.TabIndex = 274
        Me.lab_Material_Informante_ANP.Text = "Material Informante SCANC"
        '
        'cmb_Material_SEF_ANP
        '
        Me.cmb_Material_SEF_ANP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Material_SEF_ANP.FormattingEnabled = True
        Me.cmb_Material_SEF_ANP.Items.AddRange(New Object() {"", "AEA -ÁLCOOL ETÍLICO ANIDRO COMBUSTÍVEL", "DSL - DIESEL", "B00 - BIODIESEL B100", "BXD - MISTURA ÓLEO DIESEL/BIODIESEL (100-X)%", "BDX - BIODIESEL B02", "GSL - GASOLINA", "GSV - GASOLINA DE AVIAÇÃO", "GLP - GLP", "OCB - OLEO COMBUSTIVEL", "QAV - QUEROSENE AVIACAO", "QRS - QUEROSENE"})
        Me.cmb_Material_SEF_ANP.Location = New System.Drawing.Point(315, 39)
        Me.cmb_Material_SEF_ANP.Name = "cmb_Material_SEF_ANP"
        Me.cmb_Material_SEF_ANP.Size = New System.Drawing.Size(335, 21)
        Me.cmb_Material_SEF_ANP.TabIndex = 7
        '
        'lab_Material_SEF_ANP
        '
        Me.lab_Material_SEF_ANP.AutoSize = True
        Me.lab_Material_SEF_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Material_SEF_ANP.Location = New System.Drawing.Point(191, 43)
        Me.lab_Material_SEF_ANP.Name = "lab_Material_SEF_ANP"
        Me.lab_Material_SEF_ANP.Size = New System.Drawing.Size(104, 13)
        Me.lab_Material_SEF_ANP.TabIndex = 273
        Me.lab_Material_SEF_ANP.Text = "Material SCANC/SEF"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1000, 22)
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
        'gb_Indutria_Textil
        '
        Me.gb_Indutria_Textil.Controls.Add(Me.Label46)
        Me.gb_Indutria_Textil.Controls.Add(Me.txt_NrFolha)
        Me.gb_Indutria_Textil.Controls.Add(Me.Label1)
        Me.gb_Indutria_Textil.Controls.Add(Me.txt_NrSanfona)
        Me.gb_Indutria_Textil.Controls.Add(Me.txt_NrAba)
        Me.gb_Indutria_Textil.Controls.Add(Me.Label7)
        Me.gb_Indutria_Textil.Controls.Add(Me.Label3)
        Me.gb_Indutria_Textil.Controls.Add(Me.txt_NrFaixa)
        Me.gb_Indutria_Textil.Controls.Add(Me.txt_NrCostura)
        Me.gb_Indutria_Textil.Controls.Add(Me.Label5)
        Me.gb_Indutria_Textil.Controls.Add(Me.Label4)
        Me.gb_Indutria_Textil.Controls.Add(Me.txt_NrZiper)
        Me.gb_Indutria_Textil.Location = New System.Drawing.Point(12, 1264)
        Me.gb_Indutria_Textil.Name = "gb_Indutria_Textil"
        Me.gb_Indutria_Textil.Size = New System.Drawing.Size(950, 175)
        Me.gb_Indutria_Textil.TabIndex = 4
        Me.gb_Indutria_Textil.TabStop = False
        Me.gb_Indutria_Textil.Text = " Indústria Têxtil "
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(263, 141)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(31, 13)
        Me.Label46.TabIndex = 235
        Me.Label46.Text = "Zíper"
        '
        'txt_NrFolha
        '
        Me.txt_NrFolha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrFolha.Location = New System.Drawing.Point(315, 65)
        Me.txt_NrFolha.Name = "txt_NrFolha"
        Me.txt_NrFolha.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrFolha.TabIndex = 3
        Me.txt_NrFolha.Text = "0,00"
        Me.txt_NrFolha.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(268, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 230
        Me.Label1.Text = "Aba"
        '
        'txt_NrSanfona
        '
        Me.txt_NrSanfona.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrSanfona.Location = New System.Drawing.Point(315, 113)
        Me.txt_NrSanfona.Name = "txt_NrSanfona"
        Me.txt_NrSanfona.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrSanfona.TabIndex = 5
        Me.txt_NrSanfona.Text = "0,00"
        Me.txt_NrSanfona.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrAba
        '
        Me.txt_NrAba.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAba.Location = New System.Drawing.Point(315, 17)
        Me.txt_NrAba.Name = "txt_NrAba"
        Me.txt_NrAba.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAba.TabIndex = 1
        Me.txt_NrAba.Text = "0,00"
        Me.txt_NrAba.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(247, 116)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 13)
        Me.Label7.TabIndex = 234
        Me.Label7.Text = "Sanfona"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(249, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 231
        Me.Label3.Text = "Costura"
        '
        'txt_NrFaixa
        '
        Me.txt_NrFaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrFaixa.Location = New System.Drawing.Point(315, 89)
        Me.txt_NrFaixa.Name = "txt_NrFaixa"
        Me.txt_NrFaixa.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrFaixa.TabIndex = 4
        Me.txt_NrFaixa.Text = "0,00"
        Me.txt_NrFaixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrCostura
        '
        Me.txt_NrCostura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCostura.Location = New System.Drawing.Point(315, 41)
        Me.txt_NrCostura.Name = "txt_NrCostura"
        Me.txt_NrCostura.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrCostura.TabIndex = 2
        Me.txt_NrCostura.Text = "0,00"
        Me.txt_NrCostura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(261, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 233
        Me.Label5.Text = "Faixa"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(261, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 232
        Me.Label4.Text = "Folha"
        '
        'txt_NrZiper
        '
        Me.txt_NrZiper.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrZiper.Location = New System.Drawing.Point(315, 138)
        Me.txt_NrZiper.Name = "txt_NrZiper"
        Me.txt_NrZiper.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrZiper.TabIndex = 6
        Me.txt_NrZiper.Text = "0,00"
        Me.txt_NrZiper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(159, 482)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 226
        Me.Label8.Text = "Peso 6"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(136, 47)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(159, 13)
        Me.Label32.TabIndex = 298
        Me.Label32.Text = " Informa Comando Itens Pedido"
        '
        'cmb_Informa_Comando_Pedido_Web
        '
        Me.cmb_Informa_Comando_Pedido_Web.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Informa_Comando_Pedido_Web.FormattingEnabled = True
        Me.cmb_Informa_Comando_Pedido_Web.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Informa_Comando_Pedido_Web.Location = New System.Drawing.Point(315, 43)
        Me.cmb_Informa_Comando_Pedido_Web.Name = "cmb_Informa_Comando_Pedido_Web"
        Me.cmb_Informa_Comando_Pedido_Web.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Informa_Comando_Pedido_Web.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(147, 27)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(148, 13)
        Me.Label31.TabIndex = 297
        Me.Label31.Text = " Informa Modelo Itens Pedido"
        '
        'cmb_Informa_Modelo_Pedido_Web
        '
        Me.cmb_Informa_Modelo_Pedido_Web.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Informa_Modelo_Pedido_Web.FormattingEnabled = True
        Me.cmb_Informa_Modelo_Pedido_Web.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Informa_Modelo_Pedido_Web.Location = New System.Drawing.Point(315, 19)
        Me.cmb_Informa_Modelo_Pedido_Web.Name = "cmb_Informa_Modelo_Pedido_Web"
        Me.cmb_Informa_Modelo_Pedido_Web.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Informa_Modelo_Pedido_Web.TabIndex = 0
        '
        'gb_Persianas
        '
        Me.gb_Persianas.Controls.Add(Me.GroupBox1)
        Me.gb_Persianas.Controls.Add(Me.cmb_Informa_Modelo_Pedido_Web)
        Me.gb_Persianas.Controls.Add(Me.Label32)
        Me.gb_Persianas.Controls.Add(Me.Label31)
        Me.gb_Persianas.Controls.Add(Me.cmb_Informa_Comando_Pedido_Web)
        Me.gb_Persianas.Location = New System.Drawing.Point(12, 1445)
        Me.gb_Persianas.Name = "gb_Persianas"
        Me.gb_Persianas.Size = New System.Drawing.Size(950, 75)
        Me.gb_Persianas.TabIndex = 5
        Me.gb_Persianas.TabStop = False
        Me.gb_Persianas.Text = " Indústria de Persianas "
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(402, 553)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox1.TabIndex = 299
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'gb_TRR
        '
        Me.gb_TRR.Controls.Add(Me.txt_Conversao_Unidade_ISIMP)
        Me.gb_TRR.Controls.Add(Me.Label91)
        Me.gb_TRR.Controls.Add(Me.btn_Unidade_ANP)
        Me.gb_TRR.Controls.Add(Me.lab_Material_SEF_ANP)
        Me.gb_TRR.Controls.Add(Me.txt_Unidade_ANP)
        Me.gb_TRR.Controls.Add(Me.cmb_Material_SEF_ANP)
        Me.gb_TRR.Controls.Add(Me.lab_Unidade_ANP)
        Me.gb_TRR.Controls.Add(Me.lab_Material_Informante_ANP)
        Me.gb_TRR.Controls.Add(Me.txt_NrMassa_Especifica_ANP)
        Me.gb_TRR.Controls.Add(Me.cmb_Material_Informante_ANP)
        Me.gb_TRR.Controls.Add(Me.lab_NrMassa_Especifica_ANP)
        Me.gb_TRR.Location = New System.Drawing.Point(12, 1116)
        Me.gb_TRR.Name = "gb_TRR"
        Me.gb_TRR.Size = New System.Drawing.Size(950, 142)
        Me.gb_TRR.TabIndex = 3
        Me.gb_TRR.TabStop = False
        Me.gb_TRR.Text = " Transporte de Combustível - TRR"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(242, 77)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 203
        Me.Label9.Text = "Produto"
        '
        'gb_TabelaNutricional
        '
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Quatorze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label77)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Treze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label78)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Doze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label79)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Onze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label80)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Seis)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Cinco)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Dois)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label81)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Quatro)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label82)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Tres)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label83)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label84)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Um)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label85)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Dez)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Sete)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label86)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Nove)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label87)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsQtde_Oito)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label88)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label89)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label90)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Quatorze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label61)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Treze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label62)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Doze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label63)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Onze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label64)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Seis)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Cinco)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Dois)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label65)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Quatro)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label66)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Tres)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label67)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label68)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Um)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label69)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Dez)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Sete)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label70)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Nove)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label71)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_ObsPeso_Oito)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label73)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label75)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label76)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_diasValidade)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label60)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Quatorze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label58)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Quatorze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label59)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Treze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label56)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Treze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label57)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Doze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label54)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Doze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label55)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Onze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label52)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Onze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label53)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label51)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_quatorze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label49)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_treze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label48)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_doze)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label47)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_onze)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_DtValidade)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label95)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Seis)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Cinco)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Dois)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label36)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Quatro)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label37)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Tres)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label38)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label39)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Um)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label40)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Dez)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Sete)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label41)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Nove)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label42)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Oito)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label43)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label44)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrQuantidade_Seis)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label45)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Cinco)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Dois)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label29)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Quatro)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label30)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Tres)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label33)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label34)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_um)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label35)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Dez)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Sete)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label25)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Nove)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label26)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_NrPeso_Oito)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label27)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label28)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label24)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_dez)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label23)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_nove)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label22)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_oito)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label21)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_sete)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label20)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_seis)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label19)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_cinco)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label18)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_quatro)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label17)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_tres)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label16)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_dois)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label15)
        Me.gb_TabelaNutricional.Controls.Add(Me.txt_descricao_um)
        Me.gb_TabelaNutricional.Controls.Add(Me.Label8)
        Me.gb_TabelaNutricional.Location = New System.Drawing.Point(12, 1528)
        Me.gb_TabelaNutricional.Name = "gb_TabelaNutricional"
        Me.gb_TabelaNutricional.Size = New System.Drawing.Size(950, 740)
        Me.gb_TabelaNutricional.TabIndex = 6
        Me.gb_TabelaNutricional.TabStop = False
        Me.gb_TabelaNutricional.Text = "Tabela Nutricional"
        '
        'txt_ObsQtde_Quatorze
        '
        Me.txt_ObsQtde_Quatorze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Quatorze.Location = New System.Drawing.Point(771, 675)
        Me.txt_ObsQtde_Quatorze.MaxLength = 50
        Me.txt_ObsQtde_Quatorze.Name = "txt_ObsQtde_Quatorze"
        Me.txt_ObsQtde_Quatorze.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Quatorze.TabIndex = 69
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.Location = New System.Drawing.Point(702, 679)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(68, 13)
        Me.Label77.TabIndex = 422
        Me.Label77.Text = "Obs Qtde 14"
        '
        'txt_ObsQtde_Treze
        '
        Me.txt_ObsQtde_Treze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Treze.Location = New System.Drawing.Point(771, 650)
        Me.txt_ObsQtde_Treze.MaxLength = 50
        Me.txt_ObsQtde_Treze.Name = "txt_ObsQtde_Treze"
        Me.txt_ObsQtde_Treze.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Treze.TabIndex = 67
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(702, 654)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(68, 13)
        Me.Label78.TabIndex = 421
        Me.Label78.Text = "Obs Qtde 13"
        '
        'txt_ObsQtde_Doze
        '
        Me.txt_ObsQtde_Doze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Doze.Location = New System.Drawing.Point(771, 626)
        Me.txt_ObsQtde_Doze.MaxLength = 50
        Me.txt_ObsQtde_Doze.Name = "txt_ObsQtde_Doze"
        Me.txt_ObsQtde_Doze.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Doze.TabIndex = 65
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(702, 630)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(68, 13)
        Me.Label79.TabIndex = 420
        Me.Label79.Text = "Obs Qtde 12"
        '
        'txt_ObsQtde_Onze
        '
        Me.txt_ObsQtde_Onze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Onze.Location = New System.Drawing.Point(771, 601)
        Me.txt_ObsQtde_Onze.MaxLength = 50
        Me.txt_ObsQtde_Onze.Name = "txt_ObsQtde_Onze"
        Me.txt_ObsQtde_Onze.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Onze.TabIndex = 63
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(702, 605)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(68, 13)
        Me.Label80.TabIndex = 419
        Me.Label80.Text = "Obs Qtde 11"
        '
        'txt_ObsQtde_Seis
        '
        Me.txt_ObsQtde_Seis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Seis.Location = New System.Drawing.Point(771, 479)
        Me.txt_ObsQtde_Seis.MaxLength = 50
        Me.txt_ObsQtde_Seis.Name = "txt_ObsQtde_Seis"
        Me.txt_ObsQtde_Seis.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Seis.TabIndex = 53
        '
        'txt_ObsQtde_Cinco
        '
        Me.txt_ObsQtde_Cinco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Cinco.Location = New System.Drawing.Point(771, 455)
        Me.txt_ObsQtde_Cinco.MaxLength = 50
        Me.txt_ObsQtde_Cinco.Name = "txt_ObsQtde_Cinco"
        Me.txt_ObsQtde_Cinco.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Cinco.TabIndex = 51
        '
        'txt_ObsQtde_Dois
        '
        Me.txt_ObsQtde_Dois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Dois.Location = New System.Drawing.Point(771, 383)
        Me.txt_ObsQtde_Dois.MaxLength = 50
        Me.txt_ObsQtde_Dois.Name = "txt_ObsQtde_Dois"
        Me.txt_ObsQtde_Dois.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Dois.TabIndex = 45
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(708, 459)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(62, 13)
        Me.Label81.TabIndex = 418
        Me.Label81.Text = "Obs Qtde 5"
        '
        'txt_ObsQtde_Quatro
        '
        Me.txt_ObsQtde_Quatro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Quatro.Location = New System.Drawing.Point(771, 431)
        Me.txt_ObsQtde_Quatro.MaxLength = 50
        Me.txt_ObsQtde_Quatro.Name = "txt_ObsQtde_Quatro"
        Me.txt_ObsQtde_Quatro.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Quatro.TabIndex = 49
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.Location = New System.Drawing.Point(708, 435)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(62, 13)
        Me.Label82.TabIndex = 417
        Me.Label82.Text = "Obs Qtde 4"
        '
        'txt_ObsQtde_Tres
        '
        Me.txt_ObsQtde_Tres.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Tres.Location = New System.Drawing.Point(771, 407)
        Me.txt_ObsQtde_Tres.MaxLength = 50
        Me.txt_ObsQtde_Tres.Name = "txt_ObsQtde_Tres"
        Me.txt_ObsQtde_Tres.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Tres.TabIndex = 47
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.Location = New System.Drawing.Point(708, 411)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(62, 13)
        Me.Label83.TabIndex = 416
        Me.Label83.Text = "Obs Qtde 3"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.Location = New System.Drawing.Point(708, 387)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(62, 13)
        Me.Label84.TabIndex = 415
        Me.Label84.Text = "Obs Qtde 2"
        '
        'txt_ObsQtde_Um
        '
        Me.txt_ObsQtde_Um.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Um.Location = New System.Drawing.Point(771, 358)
        Me.txt_ObsQtde_Um.MaxLength = 50
        Me.txt_ObsQtde_Um.Name = "txt_ObsQtde_Um"
        Me.txt_ObsQtde_Um.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Um.TabIndex = 43
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.Location = New System.Drawing.Point(708, 362)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(62, 13)
        Me.Label85.TabIndex = 414
        Me.Label85.Text = "Obs Qtde 1"
        '
        'txt_ObsQtde_Dez
        '
        Me.txt_ObsQtde_Dez.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Dez.Location = New System.Drawing.Point(771, 576)
        Me.txt_ObsQtde_Dez.MaxLength = 50
        Me.txt_ObsQtde_Dez.Name = "txt_ObsQtde_Dez"
        Me.txt_ObsQtde_Dez.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Dez.TabIndex = 61
        '
        'txt_ObsQtde_Sete
        '
        Me.txt_ObsQtde_Sete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Sete.Location = New System.Drawing.Point(771, 504)
        Me.txt_ObsQtde_Sete.MaxLength = 50
        Me.txt_ObsQtde_Sete.Name = "txt_ObsQtde_Sete"
        Me.txt_ObsQtde_Sete.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Sete.TabIndex = 55
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.Location = New System.Drawing.Point(702, 580)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(68, 13)
        Me.Label86.TabIndex = 413
        Me.Label86.Text = "Obs Qtde 10"
        '
        'txt_ObsQtde_Nove
        '
        Me.txt_ObsQtde_Nove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Nove.Location = New System.Drawing.Point(771, 552)
        Me.txt_ObsQtde_Nove.MaxLength = 50
        Me.txt_ObsQtde_Nove.Name = "txt_ObsQtde_Nove"
        Me.txt_ObsQtde_Nove.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Nove.TabIndex = 59
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(708, 556)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(62, 13)
        Me.Label87.TabIndex = 412
        Me.Label87.Text = "Obs Qtde 9"
        '
        'txt_ObsQtde_Oito
        '
        Me.txt_ObsQtde_Oito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsQtde_Oito.Location = New System.Drawing.Point(771, 528)
        Me.txt_ObsQtde_Oito.MaxLength = 50
        Me.txt_ObsQtde_Oito.Name = "txt_ObsQtde_Oito"
        Me.txt_ObsQtde_Oito.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsQtde_Oito.TabIndex = 57
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.Location = New System.Drawing.Point(708, 532)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(62, 13)
        Me.Label88.TabIndex = 411
        Me.Label88.Text = "Obs Qtde 8"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.Location = New System.Drawing.Point(708, 508)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(62, 13)
        Me.Label89.TabIndex = 410
        Me.Label89.Text = "Obs Qtde 7"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.Location = New System.Drawing.Point(708, 483)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(62, 13)
        Me.Label90.TabIndex = 409
        Me.Label90.Text = "Obs Qtde 6"
        '
        'txt_ObsPeso_Quatorze
        '
        Me.txt_ObsPeso_Quatorze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Quatorze.Location = New System.Drawing.Point(380, 675)
        Me.txt_ObsPeso_Quatorze.MaxLength = 50
        Me.txt_ObsPeso_Quatorze.Name = "txt_ObsPeso_Quatorze"
        Me.txt_ObsPeso_Quatorze.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Quatorze.TabIndex = 41
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(310, 679)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(67, 13)
        Me.Label61.TabIndex = 394
        Me.Label61.Text = "Obs Peso 14"
        '
        'txt_ObsPeso_Treze
        '
        Me.txt_ObsPeso_Treze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Treze.Location = New System.Drawing.Point(380, 650)
        Me.txt_ObsPeso_Treze.MaxLength = 50
        Me.txt_ObsPeso_Treze.Name = "txt_ObsPeso_Treze"
        Me.txt_ObsPeso_Treze.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Treze.TabIndex = 39
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(310, 654)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(67, 13)
        Me.Label62.TabIndex = 393
        Me.Label62.Text = "Obs Peso 13"
        '
        'txt_ObsPeso_Doze
        '
        Me.txt_ObsPeso_Doze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Doze.Location = New System.Drawing.Point(380, 626)
        Me.txt_ObsPeso_Doze.MaxLength = 50
        Me.txt_ObsPeso_Doze.Name = "txt_ObsPeso_Doze"
        Me.txt_ObsPeso_Doze.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Doze.TabIndex = 37
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(310, 630)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(67, 13)
        Me.Label63.TabIndex = 392
        Me.Label63.Text = "Obs Peso 12"
        '
        'txt_ObsPeso_Onze
        '
        Me.txt_ObsPeso_Onze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Onze.Location = New System.Drawing.Point(380, 601)
        Me.txt_ObsPeso_Onze.MaxLength = 50
        Me.txt_ObsPeso_Onze.Name = "txt_ObsPeso_Onze"
        Me.txt_ObsPeso_Onze.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Onze.TabIndex = 35
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(310, 605)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(67, 13)
        Me.Label64.TabIndex = 391
        Me.Label64.Text = "Obs Peso 11"
        '
        'txt_ObsPeso_Seis
        '
        Me.txt_ObsPeso_Seis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Seis.Location = New System.Drawing.Point(380, 479)
        Me.txt_ObsPeso_Seis.MaxLength = 50
        Me.txt_ObsPeso_Seis.Name = "txt_ObsPeso_Seis"
        Me.txt_ObsPeso_Seis.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Seis.TabIndex = 25
        '
        'txt_ObsPeso_Cinco
        '
        Me.txt_ObsPeso_Cinco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Cinco.Location = New System.Drawing.Point(380, 455)
        Me.txt_ObsPeso_Cinco.MaxLength = 50
        Me.txt_ObsPeso_Cinco.Name = "txt_ObsPeso_Cinco"
        Me.txt_ObsPeso_Cinco.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Cinco.TabIndex = 23
        '
        'txt_ObsPeso_Dois
        '
        Me.txt_ObsPeso_Dois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Dois.Location = New System.Drawing.Point(380, 383)
        Me.txt_ObsPeso_Dois.MaxLength = 50
        Me.txt_ObsPeso_Dois.Name = "txt_ObsPeso_Dois"
        Me.txt_ObsPeso_Dois.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Dois.TabIndex = 17
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(316, 459)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(61, 13)
        Me.Label65.TabIndex = 390
        Me.Label65.Text = "Obs Peso 5"
        '
        'txt_ObsPeso_Quatro
        '
        Me.txt_ObsPeso_Quatro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Quatro.Location = New System.Drawing.Point(380, 431)
        Me.txt_ObsPeso_Quatro.MaxLength = 50
        Me.txt_ObsPeso_Quatro.Name = "txt_ObsPeso_Quatro"
        Me.txt_ObsPeso_Quatro.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Quatro.TabIndex = 21
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(316, 435)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(61, 13)
        Me.Label66.TabIndex = 389
        Me.Label66.Text = "Obs Peso 4"
        '
        'txt_ObsPeso_Tres
        '
        Me.txt_ObsPeso_Tres.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Tres.Location = New System.Drawing.Point(380, 407)
        Me.txt_ObsPeso_Tres.MaxLength = 50
        Me.txt_ObsPeso_Tres.Name = "txt_ObsPeso_Tres"
        Me.txt_ObsPeso_Tres.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Tres.TabIndex = 19
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(316, 411)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(61, 13)
        Me.Label67.TabIndex = 388
        Me.Label67.Text = "Obs Peso 3"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(316, 387)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(61, 13)
        Me.Label68.TabIndex = 387
        Me.Label68.Text = "Obs Peso 2"
        '
        'txt_ObsPeso_Um
        '
        Me.txt_ObsPeso_Um.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Um.Location = New System.Drawing.Point(380, 358)
        Me.txt_ObsPeso_Um.MaxLength = 50
        Me.txt_ObsPeso_Um.Name = "txt_ObsPeso_Um"
        Me.txt_ObsPeso_Um.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Um.TabIndex = 15
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(316, 362)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(61, 13)
        Me.Label69.TabIndex = 386
        Me.Label69.Text = "Obs Peso 1"
        '
        'txt_ObsPeso_Dez
        '
        Me.txt_ObsPeso_Dez.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Dez.Location = New System.Drawing.Point(380, 576)
        Me.txt_ObsPeso_Dez.MaxLength = 50
        Me.txt_ObsPeso_Dez.Name = "txt_ObsPeso_Dez"
        Me.txt_ObsPeso_Dez.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Dez.TabIndex = 33
        '
        'txt_ObsPeso_Sete
        '
        Me.txt_ObsPeso_Sete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Sete.Location = New System.Drawing.Point(380, 504)
        Me.txt_ObsPeso_Sete.MaxLength = 50
        Me.txt_ObsPeso_Sete.Name = "txt_ObsPeso_Sete"
        Me.txt_ObsPeso_Sete.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Sete.TabIndex = 27
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(310, 580)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(67, 13)
        Me.Label70.TabIndex = 385
        Me.Label70.Text = "Obs Peso 10"
        '
        'txt_ObsPeso_Nove
        '
        Me.txt_ObsPeso_Nove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Nove.Location = New System.Drawing.Point(380, 552)
        Me.txt_ObsPeso_Nove.MaxLength = 50
        Me.txt_ObsPeso_Nove.Name = "txt_ObsPeso_Nove"
        Me.txt_ObsPeso_Nove.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Nove.TabIndex = 31
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(316, 556)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(61, 13)
        Me.Label71.TabIndex = 384
        Me.Label71.Text = "Obs Peso 9"
        '
        'txt_ObsPeso_Oito
        '
        Me.txt_ObsPeso_Oito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ObsPeso_Oito.Location = New System.Drawing.Point(380, 528)
        Me.txt_ObsPeso_Oito.MaxLength = 50
        Me.txt_ObsPeso_Oito.Name = "txt_ObsPeso_Oito"
        Me.txt_ObsPeso_Oito.Size = New System.Drawing.Size(173, 21)
        Me.txt_ObsPeso_Oito.TabIndex = 29
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(316, 532)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(61, 13)
        Me.Label73.TabIndex = 383
        Me.Label73.Text = "Obs Peso 8"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(316, 508)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(61, 13)
        Me.Label75.TabIndex = 382
        Me.Label75.Text = "Obs Peso 7"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(316, 483)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(61, 13)
        Me.Label76.TabIndex = 381
        Me.Label76.Text = "Obs Peso 6"
        '
        'txt_diasValidade
        '
        Me.txt_diasValidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_diasValidade.Location = New System.Drawing.Point(468, 698)
        Me.txt_diasValidade.MaxLength = 3
        Me.txt_diasValidade.Name = "txt_diasValidade"
        Me.txt_diasValidade.Size = New System.Drawing.Size(85, 21)
        Me.txt_diasValidade.TabIndex = 71
        Me.txt_diasValidade.Tag = "tag_diasValidade"
        Me.txt_diasValidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(377, 702)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(70, 13)
        Me.Label60.TabIndex = 366
        Me.Label60.Tag = "tag_DiasValidade"
        Me.Label60.Text = "Dias Validade"
        '
        'txt_NrQuantidade_Quatorze
        '
        Me.txt_NrQuantidade_Quatorze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Quatorze.Location = New System.Drawing.Point(610, 674)
        Me.txt_NrQuantidade_Quatorze.Name = "txt_NrQuantidade_Quatorze"
        Me.txt_NrQuantidade_Quatorze.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Quatorze.TabIndex = 68
        Me.txt_NrQuantidade_Quatorze.Text = "0,00"
        Me.txt_NrQuantidade_Quatorze.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(561, 678)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(46, 13)
        Me.Label58.TabIndex = 364
        Me.Label58.Text = "Qtde 14"
        '
        'txt_NrPeso_Quatorze
        '
        Me.txt_NrPeso_Quatorze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Quatorze.Location = New System.Drawing.Point(219, 674)
        Me.txt_NrPeso_Quatorze.Name = "txt_NrPeso_Quatorze"
        Me.txt_NrPeso_Quatorze.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Quatorze.TabIndex = 40
        Me.txt_NrPeso_Quatorze.Text = "0,00"
        Me.txt_NrPeso_Quatorze.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(153, 678)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(45, 13)
        Me.Label59.TabIndex = 363
        Me.Label59.Text = "Peso 14"
        '
        'txt_NrQuantidade_Treze
        '
        Me.txt_NrQuantidade_Treze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Treze.Location = New System.Drawing.Point(610, 649)
        Me.txt_NrQuantidade_Treze.Name = "txt_NrQuantidade_Treze"
        Me.txt_NrQuantidade_Treze.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Treze.TabIndex = 66
        Me.txt_NrQuantidade_Treze.Text = "0,00"
        Me.txt_NrQuantidade_Treze.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(561, 653)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(46, 13)
        Me.Label56.TabIndex = 360
        Me.Label56.Text = "Qtde 13"
        '
        'txt_NrPeso_Treze
        '
        Me.txt_NrPeso_Treze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Treze.Location = New System.Drawing.Point(219, 649)
        Me.txt_NrPeso_Treze.Name = "txt_NrPeso_Treze"
        Me.txt_NrPeso_Treze.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Treze.TabIndex = 38
        Me.txt_NrPeso_Treze.Text = "0,00"
        Me.txt_NrPeso_Treze.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(153, 653)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(45, 13)
        Me.Label57.TabIndex = 359
        Me.Label57.Text = "Peso 13"
        '
        'txt_NrQuantidade_Doze
        '
        Me.txt_NrQuantidade_Doze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Doze.Location = New System.Drawing.Point(610, 625)
        Me.txt_NrQuantidade_Doze.Name = "txt_NrQuantidade_Doze"
        Me.txt_NrQuantidade_Doze.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Doze.TabIndex = 64
        Me.txt_NrQuantidade_Doze.Text = "0,00"
        Me.txt_NrQuantidade_Doze.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(561, 629)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(46, 13)
        Me.Label54.TabIndex = 356
        Me.Label54.Text = "Qtde 12"
        '
        'txt_NrPeso_Doze
        '
        Me.txt_NrPeso_Doze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Doze.Location = New System.Drawing.Point(219, 625)
        Me.txt_NrPeso_Doze.Name = "txt_NrPeso_Doze"
        Me.txt_NrPeso_Doze.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Doze.TabIndex = 36
        Me.txt_NrPeso_Doze.Text = "0,00"
        Me.txt_NrPeso_Doze.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(153, 629)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(45, 13)
        Me.Label55.TabIndex = 355
        Me.Label55.Text = "Peso 12"
        '
        'txt_NrQuantidade_Onze
        '
        Me.txt_NrQuantidade_Onze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Onze.Location = New System.Drawing.Point(610, 600)
        Me.txt_NrQuantidade_Onze.Name = "txt_NrQuantidade_Onze"
        Me.txt_NrQuantidade_Onze.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Onze.TabIndex = 62
        Me.txt_NrQuantidade_Onze.Text = "0,00"
        Me.txt_NrQuantidade_Onze.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(561, 604)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(46, 13)
        Me.Label52.TabIndex = 352
        Me.Label52.Text = "Qtde 11"
        '
        'txt_NrPeso_Onze
        '
        Me.txt_NrPeso_Onze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Onze.Location = New System.Drawing.Point(219, 600)
        Me.txt_NrPeso_Onze.Name = "txt_NrPeso_Onze"
        Me.txt_NrPeso_Onze.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Onze.TabIndex = 34
        Me.txt_NrPeso_Onze.Text = "0,00"
        Me.txt_NrPeso_Onze.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(153, 604)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(45, 13)
        Me.Label53.TabIndex = 351
        Me.Label53.Text = "Peso 11"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(130, 337)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(68, 13)
        Me.Label51.TabIndex = 348
        Me.Label51.Tag = "tag_obs"
        Me.Label51.Text = "Descrição 14"
        '
        'txt_descricao_quatorze
        '
        Me.txt_descricao_quatorze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_quatorze.Location = New System.Drawing.Point(219, 333)
        Me.txt_descricao_quatorze.MaxLength = 250
        Me.txt_descricao_quatorze.Name = "txt_descricao_quatorze"
        Me.txt_descricao_quatorze.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_quatorze.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_quatorze.TabIndex = 13
        Me.txt_descricao_quatorze.Tag = ""
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(130, 313)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(68, 13)
        Me.Label49.TabIndex = 346
        Me.Label49.Tag = "tag_obs"
        Me.Label49.Text = "Descrição 13"
        '
        'txt_descricao_treze
        '
        Me.txt_descricao_treze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_treze.Location = New System.Drawing.Point(219, 309)
        Me.txt_descricao_treze.MaxLength = 250
        Me.txt_descricao_treze.Name = "txt_descricao_treze"
        Me.txt_descricao_treze.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_treze.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_treze.TabIndex = 12
        Me.txt_descricao_treze.Tag = ""
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(130, 289)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(68, 13)
        Me.Label48.TabIndex = 344
        Me.Label48.Tag = "tag_obs"
        Me.Label48.Text = "Descrição 12"
        '
        'txt_descricao_doze
        '
        Me.txt_descricao_doze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_doze.Location = New System.Drawing.Point(219, 285)
        Me.txt_descricao_doze.MaxLength = 250
        Me.txt_descricao_doze.Name = "txt_descricao_doze"
        Me.txt_descricao_doze.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_doze.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_doze.TabIndex = 11
        Me.txt_descricao_doze.Tag = ""
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(131, 265)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(68, 13)
        Me.Label47.TabIndex = 342
        Me.Label47.Tag = "tag_obs"
        Me.Label47.Text = "Descrição 11"
        '
        'txt_descricao_onze
        '
        Me.txt_descricao_onze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_onze.Location = New System.Drawing.Point(219, 261)
        Me.txt_descricao_onze.MaxLength = 250
        Me.txt_descricao_onze.Name = "txt_descricao_onze"
        Me.txt_descricao_onze.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_onze.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_onze.TabIndex = 10
        Me.txt_descricao_onze.Tag = ""
        '
        'txt_DtValidade
        '
        Me.txt_DtValidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtValidade.Location = New System.Drawing.Point(219, 698)
        Me.txt_DtValidade.Name = "txt_DtValidade"
        Me.txt_DtValidade.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtValidade.TabIndex = 70
        Me.txt_DtValidade.Tag = "tag_dtValidade"
        Me.txt_DtValidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.Location = New System.Drawing.Point(110, 702)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(88, 13)
        Me.Label95.TabIndex = 340
        Me.Label95.Tag = "tag_dtValidade"
        Me.Label95.Text = "Data de Validade"
        '
        'txt_NrPeso_Seis
        '
        Me.txt_NrPeso_Seis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Seis.Location = New System.Drawing.Point(219, 478)
        Me.txt_NrPeso_Seis.Name = "txt_NrPeso_Seis"
        Me.txt_NrPeso_Seis.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Seis.TabIndex = 24
        Me.txt_NrPeso_Seis.Text = "0,00"
        Me.txt_NrPeso_Seis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrQuantidade_Cinco
        '
        Me.txt_NrQuantidade_Cinco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Cinco.Location = New System.Drawing.Point(610, 454)
        Me.txt_NrQuantidade_Cinco.Name = "txt_NrQuantidade_Cinco"
        Me.txt_NrQuantidade_Cinco.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Cinco.TabIndex = 50
        Me.txt_NrQuantidade_Cinco.Text = "0,00"
        Me.txt_NrQuantidade_Cinco.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrQuantidade_Dois
        '
        Me.txt_NrQuantidade_Dois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Dois.Location = New System.Drawing.Point(610, 382)
        Me.txt_NrQuantidade_Dois.Name = "txt_NrQuantidade_Dois"
        Me.txt_NrQuantidade_Dois.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Dois.TabIndex = 44
        Me.txt_NrQuantidade_Dois.Text = "0,00"
        Me.txt_NrQuantidade_Dois.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(567, 458)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(40, 13)
        Me.Label36.TabIndex = 338
        Me.Label36.Text = "Qtde 5"
        '
        'txt_NrQuantidade_Quatro
        '
        Me.txt_NrQuantidade_Quatro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Quatro.Location = New System.Drawing.Point(610, 430)
        Me.txt_NrQuantidade_Quatro.Name = "txt_NrQuantidade_Quatro"
        Me.txt_NrQuantidade_Quatro.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Quatro.TabIndex = 48
        Me.txt_NrQuantidade_Quatro.Text = "0,00"
        Me.txt_NrQuantidade_Quatro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(567, 434)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(40, 13)
        Me.Label37.TabIndex = 337
        Me.Label37.Text = "Qtde 4"
        '
        'txt_NrQuantidade_Tres
        '
        Me.txt_NrQuantidade_Tres.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Tres.Location = New System.Drawing.Point(610, 406)
        Me.txt_NrQuantidade_Tres.Name = "txt_NrQuantidade_Tres"
        Me.txt_NrQuantidade_Tres.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Tres.TabIndex = 46
        Me.txt_NrQuantidade_Tres.Text = "0,00"
        Me.txt_NrQuantidade_Tres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(567, 410)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(40, 13)
        Me.Label38.TabIndex = 336
        Me.Label38.Text = "Qtde 3"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(567, 386)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(40, 13)
        Me.Label39.TabIndex = 335
        Me.Label39.Text = "Qtde 2"
        '
        'txt_NrQuantidade_Um
        '
        Me.txt_NrQuantidade_Um.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Um.Location = New System.Drawing.Point(610, 357)
        Me.txt_NrQuantidade_Um.Name = "txt_NrQuantidade_Um"
        Me.txt_NrQuantidade_Um.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Um.TabIndex = 42
        Me.txt_NrQuantidade_Um.Text = "0,00"
        Me.txt_NrQuantidade_Um.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(567, 361)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(40, 13)
        Me.Label40.TabIndex = 330
        Me.Label40.Text = "Qtde 1"
        '
        'txt_NrQuantidade_Dez
        '
        Me.txt_NrQuantidade_Dez.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Dez.Location = New System.Drawing.Point(610, 575)
        Me.txt_NrQuantidade_Dez.Name = "txt_NrQuantidade_Dez"
        Me.txt_NrQuantidade_Dez.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Dez.TabIndex = 60
        Me.txt_NrQuantidade_Dez.Text = "0,00"
        Me.txt_NrQuantidade_Dez.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrQuantidade_Sete
        '
        Me.txt_NrQuantidade_Sete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Sete.Location = New System.Drawing.Point(610, 503)
        Me.txt_NrQuantidade_Sete.Name = "txt_NrQuantidade_Sete"
        Me.txt_NrQuantidade_Sete.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Sete.TabIndex = 54
        Me.txt_NrQuantidade_Sete.Text = "0,00"
        Me.txt_NrQuantidade_Sete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(561, 579)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(46, 13)
        Me.Label41.TabIndex = 328
        Me.Label41.Text = "Qtde 10"
        '
        'txt_NrQuantidade_Nove
        '
        Me.txt_NrQuantidade_Nove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Nove.Location = New System.Drawing.Point(610, 551)
        Me.txt_NrQuantidade_Nove.Name = "txt_NrQuantidade_Nove"
        Me.txt_NrQuantidade_Nove.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Nove.TabIndex = 58
        Me.txt_NrQuantidade_Nove.Text = "0,00"
        Me.txt_NrQuantidade_Nove.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(567, 555)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(40, 13)
        Me.Label42.TabIndex = 327
        Me.Label42.Text = "Qtde 9"
        '
        'txt_NrQuantidade_Oito
        '
        Me.txt_NrQuantidade_Oito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Oito.Location = New System.Drawing.Point(610, 527)
        Me.txt_NrQuantidade_Oito.Name = "txt_NrQuantidade_Oito"
        Me.txt_NrQuantidade_Oito.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Oito.TabIndex = 56
        Me.txt_NrQuantidade_Oito.Text = "0,00"
        Me.txt_NrQuantidade_Oito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(567, 531)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(40, 13)
        Me.Label43.TabIndex = 326
        Me.Label43.Text = "Qtde 8"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(567, 507)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(40, 13)
        Me.Label44.TabIndex = 325
        Me.Label44.Text = "Qtde 7"
        '
        'txt_NrQuantidade_Seis
        '
        Me.txt_NrQuantidade_Seis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Seis.Location = New System.Drawing.Point(610, 478)
        Me.txt_NrQuantidade_Seis.Name = "txt_NrQuantidade_Seis"
        Me.txt_NrQuantidade_Seis.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Seis.TabIndex = 52
        Me.txt_NrQuantidade_Seis.Text = "0,00"
        Me.txt_NrQuantidade_Seis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(567, 482)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(40, 13)
        Me.Label45.TabIndex = 320
        Me.Label45.Text = "Qtde 6"
        '
        'txt_NrPeso_Cinco
        '
        Me.txt_NrPeso_Cinco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Cinco.Location = New System.Drawing.Point(219, 454)
        Me.txt_NrPeso_Cinco.Name = "txt_NrPeso_Cinco"
        Me.txt_NrPeso_Cinco.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Cinco.TabIndex = 22
        Me.txt_NrPeso_Cinco.Text = "0,00"
        Me.txt_NrPeso_Cinco.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrPeso_Dois
        '
        Me.txt_NrPeso_Dois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Dois.Location = New System.Drawing.Point(219, 382)
        Me.txt_NrPeso_Dois.Name = "txt_NrPeso_Dois"
        Me.txt_NrPeso_Dois.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Dois.TabIndex = 16
        Me.txt_NrPeso_Dois.Text = "0,00"
        Me.txt_NrPeso_Dois.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(159, 458)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(39, 13)
        Me.Label29.TabIndex = 318
        Me.Label29.Text = "Peso 5"
        '
        'txt_NrPeso_Quatro
        '
        Me.txt_NrPeso_Quatro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Quatro.Location = New System.Drawing.Point(219, 430)
        Me.txt_NrPeso_Quatro.Name = "txt_NrPeso_Quatro"
        Me.txt_NrPeso_Quatro.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Quatro.TabIndex = 20
        Me.txt_NrPeso_Quatro.Text = "0,00"
        Me.txt_NrPeso_Quatro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(159, 434)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(39, 13)
        Me.Label30.TabIndex = 317
        Me.Label30.Text = "Peso 4"
        '
        'txt_NrPeso_Tres
        '
        Me.txt_NrPeso_Tres.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Tres.Location = New System.Drawing.Point(219, 406)
        Me.txt_NrPeso_Tres.Name = "txt_NrPeso_Tres"
        Me.txt_NrPeso_Tres.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Tres.TabIndex = 18
        Me.txt_NrPeso_Tres.Text = "0,00"
        Me.txt_NrPeso_Tres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(159, 410)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(39, 13)
        Me.Label33.TabIndex = 316
        Me.Label33.Text = "Peso 3"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(159, 386)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(39, 13)
        Me.Label34.TabIndex = 315
        Me.Label34.Text = "Peso 2"
        '
        'txt_NrPeso_um
        '
        Me.txt_NrPeso_um.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_um.Location = New System.Drawing.Point(219, 357)
        Me.txt_NrPeso_um.Name = "txt_NrPeso_um"
        Me.txt_NrPeso_um.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_um.TabIndex = 14
        Me.txt_NrPeso_um.Text = "0,00"
        Me.txt_NrPeso_um.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(159, 361)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(39, 13)
        Me.Label35.TabIndex = 310
        Me.Label35.Text = "Peso 1"
        '
        'txt_NrPeso_Dez
        '
        Me.txt_NrPeso_Dez.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Dez.Location = New System.Drawing.Point(219, 575)
        Me.txt_NrPeso_Dez.Name = "txt_NrPeso_Dez"
        Me.txt_NrPeso_Dez.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Dez.TabIndex = 32
        Me.txt_NrPeso_Dez.Text = "0,00"
        Me.txt_NrPeso_Dez.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrPeso_Sete
        '
        Me.txt_NrPeso_Sete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Sete.Location = New System.Drawing.Point(219, 503)
        Me.txt_NrPeso_Sete.Name = "txt_NrPeso_Sete"
        Me.txt_NrPeso_Sete.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Sete.TabIndex = 26
        Me.txt_NrPeso_Sete.Text = "0,00"
        Me.txt_NrPeso_Sete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(153, 579)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(45, 13)
        Me.Label25.TabIndex = 308
        Me.Label25.Text = "Peso 10"
        '
        'txt_NrPeso_Nove
        '
        Me.txt_NrPeso_Nove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Nove.Location = New System.Drawing.Point(219, 551)
        Me.txt_NrPeso_Nove.Name = "txt_NrPeso_Nove"
        Me.txt_NrPeso_Nove.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Nove.TabIndex = 30
        Me.txt_NrPeso_Nove.Text = "0,00"
        Me.txt_NrPeso_Nove.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(159, 555)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 13)
        Me.Label26.TabIndex = 307
        Me.Label26.Text = "Peso 9"
        '
        'txt_NrPeso_Oito
        '
        Me.txt_NrPeso_Oito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Oito.Location = New System.Drawing.Point(219, 527)
        Me.txt_NrPeso_Oito.Name = "txt_NrPeso_Oito"
        Me.txt_NrPeso_Oito.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Oito.TabIndex = 28
        Me.txt_NrPeso_Oito.Text = "0,00"
        Me.txt_NrPeso_Oito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(159, 531)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(39, 13)
        Me.Label27.TabIndex = 306
        Me.Label27.Text = "Peso 8"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(159, 507)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(39, 13)
        Me.Label28.TabIndex = 305
        Me.Label28.Text = "Peso 7"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(130, 241)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(68, 13)
        Me.Label24.TabIndex = 300
        Me.Label24.Tag = "tag_obs"
        Me.Label24.Text = "Descrição 10"
        '
        'txt_descricao_dez
        '
        Me.txt_descricao_dez.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_dez.Location = New System.Drawing.Point(219, 237)
        Me.txt_descricao_dez.MaxLength = 250
        Me.txt_descricao_dez.Name = "txt_descricao_dez"
        Me.txt_descricao_dez.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_dez.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_dez.TabIndex = 9
        Me.txt_descricao_dez.Tag = ""
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(136, 217)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(62, 13)
        Me.Label23.TabIndex = 298
        Me.Label23.Tag = "tag_obs"
        Me.Label23.Text = "Descrição 9"
        '
        'txt_descricao_nove
        '
        Me.txt_descricao_nove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_nove.Location = New System.Drawing.Point(219, 213)
        Me.txt_descricao_nove.MaxLength = 250
        Me.txt_descricao_nove.Name = "txt_descricao_nove"
        Me.txt_descricao_nove.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_nove.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_nove.TabIndex = 8
        Me.txt_descricao_nove.Tag = ""
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(136, 193)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(62, 13)
        Me.Label22.TabIndex = 296
        Me.Label22.Tag = "tag_obs"
        Me.Label22.Text = "Descrição 8"
        '
        'txt_descricao_oito
        '
        Me.txt_descricao_oito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_oito.Location = New System.Drawing.Point(219, 189)
        Me.txt_descricao_oito.MaxLength = 250
        Me.txt_descricao_oito.Name = "txt_descricao_oito"
        Me.txt_descricao_oito.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_oito.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_oito.TabIndex = 7
        Me.txt_descricao_oito.Tag = ""
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(136, 169)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(62, 13)
        Me.Label21.TabIndex = 294
        Me.Label21.Tag = "tag_obs"
        Me.Label21.Text = "Descrição 7"
        '
        'txt_descricao_sete
        '
        Me.txt_descricao_sete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_sete.Location = New System.Drawing.Point(219, 165)
        Me.txt_descricao_sete.MaxLength = 250
        Me.txt_descricao_sete.Name = "txt_descricao_sete"
        Me.txt_descricao_sete.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_sete.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_sete.TabIndex = 6
        Me.txt_descricao_sete.Tag = ""
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(136, 145)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(62, 13)
        Me.Label20.TabIndex = 292
        Me.Label20.Tag = "tag_obs"
        Me.Label20.Text = "Descrição 6"
        '
        'txt_descricao_seis
        '
        Me.txt_descricao_seis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_seis.Location = New System.Drawing.Point(219, 141)
        Me.txt_descricao_seis.MaxLength = 250
        Me.txt_descricao_seis.Name = "txt_descricao_seis"
        Me.txt_descricao_seis.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_seis.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_seis.TabIndex = 5
        Me.txt_descricao_seis.Tag = ""
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(136, 121)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 13)
        Me.Label19.TabIndex = 290
        Me.Label19.Tag = "tag_obs"
        Me.Label19.Text = "Descrição 5"
        '
        'txt_descricao_cinco
        '
        Me.txt_descricao_cinco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_cinco.Location = New System.Drawing.Point(219, 117)
        Me.txt_descricao_cinco.MaxLength = 250
        Me.txt_descricao_cinco.Name = "txt_descricao_cinco"
        Me.txt_descricao_cinco.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_cinco.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_cinco.TabIndex = 4
        Me.txt_descricao_cinco.Tag = ""
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(136, 97)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(62, 13)
        Me.Label18.TabIndex = 288
        Me.Label18.Tag = "tag_obs"
        Me.Label18.Text = "Descrição 4"
        '
        'txt_descricao_quatro
        '
        Me.txt_descricao_quatro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_quatro.Location = New System.Drawing.Point(219, 93)
        Me.txt_descricao_quatro.MaxLength = 250
        Me.txt_descricao_quatro.Name = "txt_descricao_quatro"
        Me.txt_descricao_quatro.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_quatro.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_quatro.TabIndex = 3
        Me.txt_descricao_quatro.Tag = ""
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(136, 73)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(62, 13)
        Me.Label17.TabIndex = 286
        Me.Label17.Tag = "tag_obs"
        Me.Label17.Text = "Descrição 3"
        '
        'txt_descricao_tres
        '
        Me.txt_descricao_tres.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_tres.Location = New System.Drawing.Point(219, 69)
        Me.txt_descricao_tres.MaxLength = 250
        Me.txt_descricao_tres.Name = "txt_descricao_tres"
        Me.txt_descricao_tres.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_tres.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_tres.TabIndex = 2
        Me.txt_descricao_tres.Tag = ""
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(136, 49)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(62, 13)
        Me.Label16.TabIndex = 284
        Me.Label16.Tag = ""
        Me.Label16.Text = "Descrição 2"
        '
        'txt_descricao_dois
        '
        Me.txt_descricao_dois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_dois.Location = New System.Drawing.Point(219, 45)
        Me.txt_descricao_dois.MaxLength = 250
        Me.txt_descricao_dois.Name = "txt_descricao_dois"
        Me.txt_descricao_dois.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_dois.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_dois.TabIndex = 1
        Me.txt_descricao_dois.Tag = ""
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(136, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 13)
        Me.Label15.TabIndex = 282
        Me.Label15.Tag = ""
        Me.Label15.Text = "Descrição 1"
        '
        'txt_descricao_um
        '
        Me.txt_descricao_um.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descricao_um.Location = New System.Drawing.Point(219, 20)
        Me.txt_descricao_um.MaxLength = 250
        Me.txt_descricao_um.Name = "txt_descricao_um"
        Me.txt_descricao_um.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_descricao_um.Size = New System.Drawing.Size(725, 21)
        Me.txt_descricao_um.TabIndex = 0
        Me.txt_descricao_um.Tag = ""
        '
        'gbCombustiveis
        '
        Me.gbCombustiveis.Controls.Add(Me.txt_ValorTransferenciaMonoMult)
        Me.gbCombustiveis.Controls.Add(Me.Label109)
        Me.gbCombustiveis.Controls.Add(Me.txt_ValorTransferenciaMonoDiv)
        Me.gbCombustiveis.Controls.Add(Me.Label110)
        Me.gbCombustiveis.Controls.Add(Me.Label112)
        Me.gbCombustiveis.Controls.Add(Me.Label111)
        Me.gbCombustiveis.Controls.Add(Me.labelVlPartida)
        Me.gbCombustiveis.Controls.Add(Me.txtValorPartida)
        Me.gbCombustiveis.Controls.Add(Me.Label97)
        Me.gbCombustiveis.Controls.Add(Me.txt_ValorICMSProprio)
        Me.gbCombustiveis.Controls.Add(Me.Label107)
        Me.gbCombustiveis.Controls.Add(Me.txt_ValorICMSDiferido)
        Me.gbCombustiveis.Controls.Add(Me.Label100)
        Me.gbCombustiveis.Controls.Add(Me.txt_ValorICMSSujeitoRetencao)
        Me.gbCombustiveis.Controls.Add(Me.Label106)
        Me.gbCombustiveis.Controls.Add(Me.txt_ValorIcmsRetidoAnteriormente)
        Me.gbCombustiveis.Controls.Add(Me.Label102)
        Me.gbCombustiveis.Controls.Add(Me.cmb_IndicadorImportacao)
        Me.gbCombustiveis.Controls.Add(Me.cmb_UfOrigem)
        Me.gbCombustiveis.Controls.Add(Me.Label105)
        Me.gbCombustiveis.Controls.Add(Me.txt_PercentualDiferimento)
        Me.gbCombustiveis.Controls.Add(Me.txt_PercentualOriginarioUF)
        Me.gbCombustiveis.Controls.Add(Me.Label113)
        Me.gbCombustiveis.Controls.Add(Me.Label101)
        Me.gbCombustiveis.Controls.Add(Me.Label103)
        Me.gbCombustiveis.Controls.Add(Me.txt_IndicadorOrigem)
        Me.gbCombustiveis.Controls.Add(Me.Label99)
        Me.gbCombustiveis.Controls.Add(Me.txt_PercentualDieselA)
        Me.gbCombustiveis.Controls.Add(Me.Label108)
        Me.gbCombustiveis.Controls.Add(Me.txt_PercentualBiodiesel)
        Me.gbCombustiveis.Controls.Add(Me.Label98)
        Me.gbCombustiveis.Controls.Add(Me.txtPercentualGasNaturalImportado)
        Me.gbCombustiveis.Controls.Add(Me.Label96)
        Me.gbCombustiveis.Controls.Add(Me.txtPercentualGasNaturalNacional)
        Me.gbCombustiveis.Controls.Add(Me.Label94)
        Me.gbCombustiveis.Controls.Add(Me.txtPercentualGLPDerivadoPetroleo)
        Me.gbCombustiveis.Controls.Add(Me.Label93)
        Me.gbCombustiveis.Controls.Add(Me.Label92)
        Me.gbCombustiveis.Controls.Add(Me.txtDescricaoANP)
        Me.gbCombustiveis.Controls.Add(Me.txt_Codigo_ANP)
        Me.gbCombustiveis.Controls.Add(Me.lab_Codigo_ANP)
        Me.gbCombustiveis.Controls.Add(Me.btn_Codigo_ANP)
        Me.gbCombustiveis.Location = New System.Drawing.Point(12, 541)
        Me.gbCombustiveis.Name = "gbCombustiveis"
        Me.gbCombustiveis.Size = New System.Drawing.Size(950, 471)
        Me.gbCombustiveis.TabIndex = 293
        Me.gbCombustiveis.TabStop = False
        Me.gbCombustiveis.Text = "Combustíveis"
        '
        'txt_ValorTransferenciaMonoMult
        '
        Me.txt_ValorTransferenciaMonoMult.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorTransferenciaMonoMult.Location = New System.Drawing.Point(315, 443)
        Me.txt_ValorTransferenciaMonoMult.Name = "txt_ValorTransferenciaMonoMult"
        Me.txt_ValorTransferenciaMonoMult.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorTransferenciaMonoMult.TabIndex = 343
        Me.txt_ValorTransferenciaMonoMult.Text = "0,0000"
        Me.txt_ValorTransferenciaMonoMult.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(152, 446)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(142, 13)
        Me.Label109.TabIndex = 340
        Me.Label109.Text = "Vl. transferência Mono Mult."
        '
        'txt_ValorTransferenciaMonoDiv
        '
        Me.txt_ValorTransferenciaMonoDiv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorTransferenciaMonoDiv.Location = New System.Drawing.Point(315, 419)
        Me.txt_ValorTransferenciaMonoDiv.Name = "txt_ValorTransferenciaMonoDiv"
        Me.txt_ValorTransferenciaMonoDiv.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorTransferenciaMonoDiv.TabIndex = 342
        Me.txt_ValorTransferenciaMonoDiv.Text = "0,0000"
        Me.txt_ValorTransferenciaMonoDiv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.Location = New System.Drawing.Point(159, 422)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(135, 13)
        Me.Label110.TabIndex = 341
        Me.Label110.Text = "Vl. Transferência Mono Div"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.Location = New System.Drawing.Point(407, 183)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(412, 13)
        Me.Label112.TabIndex = 339
        Me.Label112.Tag = ""
        Me.Label112.Text = "Deve ser informado neste campo o Percentual de Diesel A ou Gasolina A"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.Location = New System.Drawing.Point(407, 160)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(436, 13)
        Me.Label111.TabIndex = 339
        Me.Label111.Tag = ""
        Me.Label111.Text = "Deve ser informado neste campo o percentual de Biodiesel ou  Etanol Anidro"
        '
        'labelVlPartida
        '
        Me.labelVlPartida.AutoSize = True
        Me.labelVlPartida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelVlPartida.Location = New System.Drawing.Point(407, 137)
        Me.labelVlPartida.Name = "labelVlPartida"
        Me.labelVlPartida.Size = New System.Drawing.Size(387, 13)
        Me.labelVlPartida.TabIndex = 339
        Me.labelVlPartida.Tag = ""
        Me.labelVlPartida.Text = "Deve ser informado neste campo o valor por quilograma sem ICMS."
        '
        'txtValorPartida
        '
        Me.txtValorPartida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorPartida.Location = New System.Drawing.Point(315, 133)
        Me.txtValorPartida.Name = "txtValorPartida"
        Me.txtValorPartida.Size = New System.Drawing.Size(86, 21)
        Me.txtValorPartida.TabIndex = 299
        Me.txtValorPartida.Text = "0,00"
        Me.txtValorPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.Location = New System.Drawing.Point(211, 136)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(83, 13)
        Me.Label97.TabIndex = 300
        Me.Label97.Text = "Valor de Partida"
        '
        'txt_ValorICMSProprio
        '
        Me.txt_ValorICMSProprio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorICMSProprio.Location = New System.Drawing.Point(315, 396)
        Me.txt_ValorICMSProprio.Name = "txt_ValorICMSProprio"
        Me.txt_ValorICMSProprio.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorICMSProprio.TabIndex = 310
        Me.txt_ValorICMSProprio.Text = "0,0000"
        Me.txt_ValorICMSProprio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.Location = New System.Drawing.Point(210, 399)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(84, 13)
        Me.Label107.TabIndex = 298
        Me.Label107.Text = "Vl. ICMS Próprio"
        '
        'txt_ValorICMSDiferido
        '
        Me.txt_ValorICMSDiferido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorICMSDiferido.Location = New System.Drawing.Point(315, 373)
        Me.txt_ValorICMSDiferido.Name = "txt_ValorICMSDiferido"
        Me.txt_ValorICMSDiferido.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorICMSDiferido.TabIndex = 309
        Me.txt_ValorICMSDiferido.Text = "0,0000"
        Me.txt_ValorICMSDiferido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.Location = New System.Drawing.Point(207, 373)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(87, 13)
        Me.Label100.TabIndex = 298
        Me.Label100.Text = "Vl. ICMS Diferido"
        '
        'txt_ValorICMSSujeitoRetencao
        '
        Me.txt_ValorICMSSujeitoRetencao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorICMSSujeitoRetencao.Location = New System.Drawing.Point(315, 350)
        Me.txt_ValorICMSSujeitoRetencao.Name = "txt_ValorICMSSujeitoRetencao"
        Me.txt_ValorICMSSujeitoRetencao.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorICMSSujeitoRetencao.TabIndex = 308
        Me.txt_ValorICMSSujeitoRetencao.Text = "0,0000"
        Me.txt_ValorICMSSujeitoRetencao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.Location = New System.Drawing.Point(153, 350)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(141, 13)
        Me.Label106.TabIndex = 298
        Me.Label106.Text = "Vl. ICMS Sujeito a Retenção"
        '
        'txt_ValorIcmsRetidoAnteriormente
        '
        Me.txt_ValorIcmsRetidoAnteriormente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorIcmsRetidoAnteriormente.Location = New System.Drawing.Point(315, 326)
        Me.txt_ValorIcmsRetidoAnteriormente.Name = "txt_ValorIcmsRetidoAnteriormente"
        Me.txt_ValorIcmsRetidoAnteriormente.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorIcmsRetidoAnteriormente.TabIndex = 307
        Me.txt_ValorIcmsRetidoAnteriormente.Text = "0,0000"
        Me.txt_ValorIcmsRetidoAnteriormente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.Location = New System.Drawing.Point(237, 256)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(57, 13)
        Me.Label102.TabIndex = 298
        Me.Label102.Text = "UF Origem"
        '
        'cmb_IndicadorImportacao
        '
        Me.cmb_IndicadorImportacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IndicadorImportacao.FormattingEnabled = True
        Me.cmb_IndicadorImportacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_IndicadorImportacao.Location = New System.Drawing.Point(315, 228)
        Me.cmb_IndicadorImportacao.Name = "cmb_IndicadorImportacao"
        Me.cmb_IndicadorImportacao.Size = New System.Drawing.Size(86, 21)
        Me.cmb_IndicadorImportacao.TabIndex = 6
        '
        'cmb_UfOrigem
        '
        Me.cmb_UfOrigem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_UfOrigem.FormattingEnabled = True
        Me.cmb_UfOrigem.Items.AddRange(New Object() {"", "AC", "AL", "AP", "AM", "BA", "CE", "DF", "ES", "GO", "MA", "MT", "MS", "MG", "PA", "PB", "PR", "PE", "PI", "RJ", "RN", "RS", "RO", "RR", "SC", "SP", "SE", "TO"})
        Me.cmb_UfOrigem.Location = New System.Drawing.Point(315, 253)
        Me.cmb_UfOrigem.Name = "cmb_UfOrigem"
        Me.cmb_UfOrigem.Size = New System.Drawing.Size(86, 21)
        Me.cmb_UfOrigem.TabIndex = 6
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.Location = New System.Drawing.Point(141, 326)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(153, 13)
        Me.Label105.TabIndex = 298
        Me.Label105.Text = "Vl. ICMS Retido Anteriormente"
        '
        'txt_PercentualDiferimento
        '
        Me.txt_PercentualDiferimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PercentualDiferimento.Location = New System.Drawing.Point(315, 302)
        Me.txt_PercentualDiferimento.Name = "txt_PercentualDiferimento"
        Me.txt_PercentualDiferimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_PercentualDiferimento.TabIndex = 306
        Me.txt_PercentualDiferimento.Text = "0,0000"
        Me.txt_PercentualDiferimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_PercentualOriginarioUF
        '
        Me.txt_PercentualOriginarioUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PercentualOriginarioUF.Location = New System.Drawing.Point(315, 278)
        Me.txt_PercentualOriginarioUF.Name = "txt_PercentualOriginarioUF"
        Me.txt_PercentualOriginarioUF.Size = New System.Drawing.Size(86, 21)
        Me.txt_PercentualOriginarioUF.TabIndex = 306
        Me.txt_PercentualOriginarioUF.Text = "0,0000"
        Me.txt_PercentualOriginarioUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.Location = New System.Drawing.Point(218, 305)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(76, 13)
        Me.Label113.TabIndex = 298
        Me.Label113.Text = "% Diferimento"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(169, 229)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(125, 13)
        Me.Label101.TabIndex = 298
        Me.Label101.Text = "Indicador de Importação"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.Location = New System.Drawing.Point(177, 281)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(117, 13)
        Me.Label103.TabIndex = 298
        Me.Label103.Text = "% Originário Para a UF"
        '
        'txt_IndicadorOrigem
        '
        Me.txt_IndicadorOrigem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IndicadorOrigem.Location = New System.Drawing.Point(315, 204)
        Me.txt_IndicadorOrigem.Name = "txt_IndicadorOrigem"
        Me.txt_IndicadorOrigem.Size = New System.Drawing.Size(86, 21)
        Me.txt_IndicadorOrigem.TabIndex = 302
        Me.txt_IndicadorOrigem.Text = "0,00"
        Me.txt_IndicadorOrigem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.Location = New System.Drawing.Point(144, 204)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(150, 13)
        Me.Label99.TabIndex = 298
        Me.Label99.Text = "Indicador Origem Combustível"
        '
        'txt_PercentualDieselA
        '
        Me.txt_PercentualDieselA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PercentualDieselA.Location = New System.Drawing.Point(315, 180)
        Me.txt_PercentualDieselA.Name = "txt_PercentualDieselA"
        Me.txt_PercentualDieselA.Size = New System.Drawing.Size(86, 21)
        Me.txt_PercentualDieselA.TabIndex = 301
        Me.txt_PercentualDieselA.Text = "0,0000"
        Me.txt_PercentualDieselA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.Location = New System.Drawing.Point(105, 183)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(189, 13)
        Me.Label108.TabIndex = 298
        Me.Label108.Text = "% Índice de Mistura de Combustivel A"
        '
        'txt_PercentualBiodiesel
        '
        Me.txt_PercentualBiodiesel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PercentualBiodiesel.Location = New System.Drawing.Point(315, 157)
        Me.txt_PercentualBiodiesel.Name = "txt_PercentualBiodiesel"
        Me.txt_PercentualBiodiesel.Size = New System.Drawing.Size(86, 21)
        Me.txt_PercentualBiodiesel.TabIndex = 300
        Me.txt_PercentualBiodiesel.Text = "0,00"
        Me.txt_PercentualBiodiesel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.Location = New System.Drawing.Point(115, 160)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(179, 13)
        Me.Label98.TabIndex = 298
        Me.Label98.Text = "% Índice de Mistura do Combustível"
        '
        'txtPercentualGasNaturalImportado
        '
        Me.txtPercentualGasNaturalImportado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualGasNaturalImportado.Location = New System.Drawing.Point(315, 109)
        Me.txtPercentualGasNaturalImportado.Name = "txtPercentualGasNaturalImportado"
        Me.txtPercentualGasNaturalImportado.Size = New System.Drawing.Size(86, 21)
        Me.txtPercentualGasNaturalImportado.TabIndex = 297
        Me.txtPercentualGasNaturalImportado.Text = "0,0000"
        Me.txtPercentualGasNaturalImportado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.Location = New System.Drawing.Point(164, 112)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(130, 13)
        Me.Label96.TabIndex = 298
        Me.Label96.Text = "% Gás Natural Importado"
        '
        'txtPercentualGasNaturalNacional
        '
        Me.txtPercentualGasNaturalNacional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualGasNaturalNacional.Location = New System.Drawing.Point(315, 85)
        Me.txtPercentualGasNaturalNacional.Name = "txtPercentualGasNaturalNacional"
        Me.txtPercentualGasNaturalNacional.Size = New System.Drawing.Size(86, 21)
        Me.txtPercentualGasNaturalNacional.TabIndex = 295
        Me.txtPercentualGasNaturalNacional.Text = "0,0000"
        Me.txtPercentualGasNaturalNacional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.Location = New System.Drawing.Point(174, 88)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(120, 13)
        Me.Label94.TabIndex = 296
        Me.Label94.Text = "% Gás Natural Nacional"
        '
        'txtPercentualGLPDerivadoPetroleo
        '
        Me.txtPercentualGLPDerivadoPetroleo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualGLPDerivadoPetroleo.Location = New System.Drawing.Point(315, 61)
        Me.txtPercentualGLPDerivadoPetroleo.Name = "txtPercentualGLPDerivadoPetroleo"
        Me.txtPercentualGLPDerivadoPetroleo.Size = New System.Drawing.Size(86, 21)
        Me.txtPercentualGLPDerivadoPetroleo.TabIndex = 293
        Me.txtPercentualGLPDerivadoPetroleo.Text = "0,0000"
        Me.txtPercentualGLPDerivadoPetroleo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.Location = New System.Drawing.Point(151, 64)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(143, 13)
        Me.Label93.TabIndex = 294
        Me.Label93.Text = "% GLP Derivado do Petróleo"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.Location = New System.Drawing.Point(218, 41)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(76, 13)
        Me.Label92.TabIndex = 238
        Me.Label92.Tag = ""
        Me.Label92.Text = "Descrição ANP"
        '
        'txtDescricaoANP
        '
        Me.txtDescricaoANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoANP.Location = New System.Drawing.Point(315, 37)
        Me.txtDescricaoANP.MaxLength = 95
        Me.txtDescricaoANP.Name = "txtDescricaoANP"
        Me.txtDescricaoANP.Size = New System.Drawing.Size(581, 21)
        Me.txtDescricaoANP.TabIndex = 237
        Me.txtDescricaoANP.Tag = ""
        '
        'txt_Codigo_ANP
        '
        Me.txt_Codigo_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo_ANP.Location = New System.Drawing.Point(315, 13)
        Me.txt_Codigo_ANP.MaxLength = 10
        Me.txt_Codigo_ANP.Name = "txt_Codigo_ANP"
        Me.txt_Codigo_ANP.Size = New System.Drawing.Size(86, 21)
        Me.txt_Codigo_ANP.TabIndex = 234
        Me.txt_Codigo_ANP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Codigo_ANP
        '
        Me.lab_Codigo_ANP.AutoSize = True
        Me.lab_Codigo_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Codigo_ANP.Location = New System.Drawing.Point(196, 17)
        Me.lab_Codigo_ANP.Name = "lab_Codigo_ANP"
        Me.lab_Codigo_ANP.Size = New System.Drawing.Size(99, 13)
        Me.lab_Codigo_ANP.TabIndex = 236
        Me.lab_Codigo_ANP.Text = "Código ANP/I-SIMP"
        '
        'btn_Codigo_ANP
        '
        Me.btn_Codigo_ANP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Codigo_ANP.Location = New System.Drawing.Point(402, 12)
        Me.btn_Codigo_ANP.Name = "btn_Codigo_ANP"
        Me.btn_Codigo_ANP.Size = New System.Drawing.Size(25, 23)
        Me.btn_Codigo_ANP.TabIndex = 235
        Me.btn_Codigo_ANP.Text = "..."
        Me.btn_Codigo_ANP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Codigo_ANP.UseVisualStyleBackColor = True
        '
        'gbxANPProducao
        '
        Me.gbxANPProducao.Controls.Add(Me.btnOperacaoProducao)
        Me.gbxANPProducao.Controls.Add(Me.txtOperacaoProducao)
        Me.gbxANPProducao.Controls.Add(Me.Label104)
        Me.gbxANPProducao.Location = New System.Drawing.Point(12, 488)
        Me.gbxANPProducao.Name = "gbxANPProducao"
        Me.gbxANPProducao.Size = New System.Drawing.Size(950, 47)
        Me.gbxANPProducao.TabIndex = 294
        Me.gbxANPProducao.TabStop = False
        Me.gbxANPProducao.Text = "ANP - Produção"
        '
        'btnOperacaoProducao
        '
        Me.btnOperacaoProducao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOperacaoProducao.Location = New System.Drawing.Point(402, 12)
        Me.btnOperacaoProducao.Name = "btnOperacaoProducao"
        Me.btnOperacaoProducao.Size = New System.Drawing.Size(25, 23)
        Me.btnOperacaoProducao.TabIndex = 237
        Me.btnOperacaoProducao.Text = "..."
        Me.btnOperacaoProducao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOperacaoProducao.UseVisualStyleBackColor = True
        '
        'txtOperacaoProducao
        '
        Me.txtOperacaoProducao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOperacaoProducao.Location = New System.Drawing.Point(315, 13)
        Me.txtOperacaoProducao.MaxLength = 7
        Me.txtOperacaoProducao.Name = "txtOperacaoProducao"
        Me.txtOperacaoProducao.Size = New System.Drawing.Size(86, 21)
        Me.txtOperacaoProducao.TabIndex = 234
        Me.txtOperacaoProducao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(196, 17)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(102, 13)
        Me.Label104.TabIndex = 236
        Me.Label104.Text = "Operação Produção"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtIbsSujeitoRetencao)
        Me.GroupBox2.Controls.Add(Me.txtRemCbs)
        Me.GroupBox2.Controls.Add(Me.Label115)
        Me.GroupBox2.Controls.Add(Me.Label117)
        Me.GroupBox2.Controls.Add(Me.txtRemIbs)
        Me.GroupBox2.Controls.Add(Me.Label118)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 1018)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(950, 92)
        Me.GroupBox2.TabIndex = 293
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Reforma Tributaria"
        '
        'txtIbsSujeitoRetencao
        '
        Me.txtIbsSujeitoRetencao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIbsSujeitoRetencao.Location = New System.Drawing.Point(315, 66)
        Me.txtIbsSujeitoRetencao.Name = "txtIbsSujeitoRetencao"
        Me.txtIbsSujeitoRetencao.Size = New System.Drawing.Size(86, 21)
        Me.txtIbsSujeitoRetencao.TabIndex = 293
        Me.txtIbsSujeitoRetencao.Text = "0,00"
        Me.txtIbsSujeitoRetencao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRemCbs
        '
        Me.txtRemCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemCbs.Location = New System.Drawing.Point(315, 43)
        Me.txtRemCbs.Name = "txtRemCbs"
        Me.txtRemCbs.Size = New System.Drawing.Size(86, 21)
        Me.txtRemCbs.TabIndex = 10
        Me.txtRemCbs.Text = "0,00"
        Me.txtRemCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.Location = New System.Drawing.Point(186, 46)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(108, 13)
        Me.Label115.TabIndex = 273
        Me.Label115.Text = "Alíquota Ad Rem CBS"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label117.Location = New System.Drawing.Point(189, 23)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(105, 13)
        Me.Label117.TabIndex = 274
        Me.Label117.Text = "Alíquota Ad Rem IBS"
        '
        'txtRemIbs
        '
        Me.txtRemIbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemIbs.Location = New System.Drawing.Point(315, 20)
        Me.txtRemIbs.Name = "txtRemIbs"
        Me.txtRemIbs.Size = New System.Drawing.Size(86, 21)
        Me.txtRemIbs.TabIndex = 8
        Me.txtRemIbs.Text = "0,00"
        Me.txtRemIbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label118.Location = New System.Drawing.Point(95, 69)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(199, 13)
        Me.Label118.TabIndex = 276
        Me.Label118.Text = "Alíquota Ad Rem IBS Sujeito a Retenção"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtLimitePJSemLicencaExercito)
        Me.GroupBox3.Controls.Add(Me.Label114)
        Me.GroupBox3.Controls.Add(Me.Label116)
        Me.GroupBox3.Controls.Add(Me.txtLimitePFSemLicencaExercito)
        Me.GroupBox3.Controls.Add(Me.txtLimitePFExercito)
        Me.GroupBox3.Controls.Add(Me.Label119)
        Me.GroupBox3.Controls.Add(Me.Label120)
        Me.GroupBox3.Controls.Add(Me.txtLimitePJExercito)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 363)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(950, 119)
        Me.GroupBox3.TabIndex = 294
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Dados adicionais Exército"
        '
        'txtLimitePJSemLicencaExercito
        '
        Me.txtLimitePJSemLicencaExercito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLimitePJSemLicencaExercito.Location = New System.Drawing.Point(315, 68)
        Me.txtLimitePJSemLicencaExercito.Name = "txtLimitePJSemLicencaExercito"
        Me.txtLimitePJSemLicencaExercito.Size = New System.Drawing.Size(86, 21)
        Me.txtLimitePJSemLicencaExercito.TabIndex = 287
        Me.txtLimitePJSemLicencaExercito.Tag = "tag_LimitePJ_Sem_Licenca"
        Me.txtLimitePJSemLicencaExercito.Text = "0,00"
        Me.txtLimitePJSemLicencaExercito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.Location = New System.Drawing.Point(14, 71)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(280, 13)
        Me.Label114.TabIndex = 291
        Me.Label114.Tag = "tag_LimitePJ_Sem_Licenca"
        Me.Label114.Text = "Limite de Venda Mensal para Pessoa Jurídica Sem Licença"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label116.Location = New System.Drawing.Point(24, 96)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(270, 13)
        Me.Label116.TabIndex = 292
        Me.Label116.Tag = "tag_LimitePF_Sem_Licenca"
        Me.Label116.Text = "Limite de Venda Mensal para Pessoa Física Sem Licença"
        '
        'txtLimitePFSemLicencaExercito
        '
        Me.txtLimitePFSemLicencaExercito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLimitePFSemLicencaExercito.Location = New System.Drawing.Point(315, 92)
        Me.txtLimitePFSemLicencaExercito.Name = "txtLimitePFSemLicencaExercito"
        Me.txtLimitePFSemLicencaExercito.Size = New System.Drawing.Size(86, 21)
        Me.txtLimitePFSemLicencaExercito.TabIndex = 288
        Me.txtLimitePFSemLicencaExercito.Tag = "tag_LimitePF_Sem_Licenca"
        Me.txtLimitePFSemLicencaExercito.Text = "0,00"
        Me.txtLimitePFSemLicencaExercito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLimitePFExercito
        '
        Me.txtLimitePFExercito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLimitePFExercito.Location = New System.Drawing.Point(315, 44)
        Me.txtLimitePFExercito.Name = "txtLimitePFExercito"
        Me.txtLimitePFExercito.Size = New System.Drawing.Size(86, 21)
        Me.txtLimitePFExercito.TabIndex = 286
        Me.txtLimitePFExercito.Text = "0,00"
        Me.txtLimitePFExercito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label119.Location = New System.Drawing.Point(85, 48)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(209, 13)
        Me.Label119.TabIndex = 290
        Me.Label119.Text = "Limite de Venda Mensal para Pessoa Física"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.Location = New System.Drawing.Point(75, 24)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(219, 13)
        Me.Label120.TabIndex = 289
        Me.Label120.Text = "Limite de Venda Mensal para Pessoa Jurídica"
        '
        'txtLimitePJExercito
        '
        Me.txtLimitePJExercito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLimitePJExercito.Location = New System.Drawing.Point(315, 20)
        Me.txtLimitePJExercito.Name = "txtLimitePJExercito"
        Me.txtLimitePJExercito.Size = New System.Drawing.Size(86, 21)
        Me.txtLimitePJExercito.TabIndex = 285
        Me.txtLimitePJExercito.Text = "0,00"
        Me.txtLimitePJExercito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frm_Materiais_Dados_Adicionais
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1017, 881)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.gbxANPProducao)
        Me.Controls.Add(Me.gbCombustiveis)
        Me.Controls.Add(Me.gb_TabelaNutricional)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.gb_TRR)
        Me.Controls.Add(Me.gb_Persianas)
        Me.Controls.Add(Me.gb_Indutria_Textil)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.gb_DadosAdicionais)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.lbl_Material)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Materiais_Dados_Adicionais"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dados Adicionais do Produto"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_DadosAdicionais.ResumeLayout(False)
        Me.gb_DadosAdicionais.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.gb_Indutria_Textil.ResumeLayout(False)
        Me.gb_Indutria_Textil.PerformLayout()
        Me.gb_Persianas.ResumeLayout(False)
        Me.gb_Persianas.PerformLayout()
        Me.gb_TRR.ResumeLayout(False)
        Me.gb_TRR.PerformLayout()
        Me.gb_TabelaNutricional.ResumeLayout(False)
        Me.gb_TabelaNutricional.PerformLayout()
        Me.gbCombustiveis.ResumeLayout(False)
        Me.gbCombustiveis.PerformLayout()
        Me.gbxANPProducao.ResumeLayout(False)
        Me.gbxANPProducao.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
