Partial Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_NotaFiscal_Entrada_Itens))
        bar_Menu = New System.Windows.Forms.ToolStrip()
        btn_Novo = New System.Windows.Forms.ToolStripButton()
        btn_Editar = New System.Windows.Forms.ToolStripButton()
        btn_Excluir = New System.Windows.Forms.ToolStripDropDownButton()
        btn_Excluir_Item = New System.Windows.Forms.ToolStripMenuItem()
        btn_Excluir_Multiplos = New System.Windows.Forms.ToolStripMenuItem()
        separador1 = New System.Windows.Forms.ToolStripSeparator()
        btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        separador2 = New System.Windows.Forms.ToolStripSeparator()
        btn_Salvar = New System.Windows.Forms.ToolStripButton()
        btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        separador3 = New System.Windows.Forms.ToolStripSeparator()
        btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        btn_Informacao = New System.Windows.Forms.ToolStripButton()
        separador4 = New System.Windows.Forms.ToolStripSeparator()
        btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        btn_Detalhamento_Reprocessar_Impostos = New System.Windows.Forms.ToolStripMenuItem()
        btn_Detalhamento_Reprocessar_Impostos_Todos = New System.Windows.Forms.ToolStripMenuItem()
        btnDetalhamentoSuspensaoImpostos = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        btn_Qualificar_Fornecedor = New System.Windows.Forms.ToolStripMenuItem()
        btn_Importar_leiaute_Contagem_Estoque = New System.Windows.Forms.ToolStripMenuItem()
        btn_DadosAdicionais = New System.Windows.Forms.ToolStripMenuItem()
        btn_Sair = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        btn_Serie = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        btn_Custos = New System.Windows.Forms.ToolStripButton()
        btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        ed_Usuario = New System.Windows.Forms.TextBox()
        lbl_ID = New System.Windows.Forms.Label()
        ed_Entrada = New System.Windows.Forms.TextBox()
        Label17 = New System.Windows.Forms.Label()
        ed_DtEntrada = New System.Windows.Forms.TextBox()
        Label2 = New System.Windows.Forms.Label()
        Label14 = New System.Windows.Forms.Label()
        Label11 = New System.Windows.Forms.Label()
        ed_Especie = New System.Windows.Forms.TextBox()
        Label6 = New System.Windows.Forms.Label()
        ed_Documento = New System.Windows.Forms.TextBox()
        lbl_Fornecedor = New System.Windows.Forms.Label()
        Label7 = New System.Windows.Forms.Label()
        ed_Fornecedor = New System.Windows.Forms.TextBox()
        Label1 = New System.Windows.Forms.Label()
        lkb_Lote = New System.Windows.Forms.LinkLabel()
        lkb_CME = New System.Windows.Forms.LinkLabel()
        lkb_Produto = New System.Windows.Forms.LinkLabel()
        btn_TabelaPreco = New System.Windows.Forms.Button()
        Label31 = New System.Windows.Forms.Label()
        txt_PrDesconto = New System.Windows.Forms.TextBox()
        Label33 = New System.Windows.Forms.Label()
        txt_VlDesconto = New System.Windows.Forms.TextBox()
        lbl_Lote = New System.Windows.Forms.Label()
        btn_Lote = New System.Windows.Forms.Button()
        txt_Lote = New System.Windows.Forms.TextBox()
        lbl_Historico = New System.Windows.Forms.Label()
        btn_Historico = New System.Windows.Forms.Button()
        lab_Historico = New System.Windows.Forms.Label()
        txt_Historico = New System.Windows.Forms.TextBox()
        lbl_Conta_Contabil = New System.Windows.Forms.Label()
        btn_Conta_Contabil = New System.Windows.Forms.Button()
        lab_Conta_Contabil = New System.Windows.Forms.Label()
        txt_Conta_Contabil = New System.Windows.Forms.TextBox()
        lbl_Unidade = New System.Windows.Forms.Label()
        txt_PrReducao = New System.Windows.Forms.TextBox()
        Label16 = New System.Windows.Forms.Label()
        txt_AliquotaIPI = New System.Windows.Forms.TextBox()
        Label15 = New System.Windows.Forms.Label()
        txt_AliquotaICMS = New System.Windows.Forms.TextBox()
        Label13 = New System.Windows.Forms.Label()
        ed_VlTotal = New System.Windows.Forms.TextBox()
        Label12 = New System.Windows.Forms.Label()
        Label10 = New System.Windows.Forms.Label()
        txt_VlUnitario = New System.Windows.Forms.TextBox()
        Label4 = New System.Windows.Forms.Label()
        txt_NrQuantidade = New System.Windows.Forms.TextBox()
        lbl_CME = New System.Windows.Forms.Label()
        btn_CME = New System.Windows.Forms.Button()
        txt_CME = New System.Windows.Forms.TextBox()
        lbl_Produto = New System.Windows.Forms.Label()
        btn_Produto = New System.Windows.Forms.Button()
        txt_Produto = New System.Windows.Forms.TextBox()
        ed_Item = New System.Windows.Forms.TextBox()
        Label3 = New System.Windows.Forms.Label()
        GroupBox3 = New System.Windows.Forms.GroupBox()
        FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Panel35 = New System.Windows.Forms.Panel()
        ed_TotalQuantidade = New System.Windows.Forms.TextBox()
        Label18 = New System.Windows.Forms.Label()
        Panel37 = New System.Windows.Forms.Panel()
        ed_TotalVlBase_ICMS = New System.Windows.Forms.TextBox()
        Label19 = New System.Windows.Forms.Label()
        Panel36 = New System.Windows.Forms.Panel()
        ed_TotalVl_ICMS = New System.Windows.Forms.TextBox()
        Label22 = New System.Windows.Forms.Label()
        Panel38 = New System.Windows.Forms.Panel()
        ed_TotalVl_ICMS_Mono = New System.Windows.Forms.TextBox()
        Label55 = New System.Windows.Forms.Label()
        Panel39 = New System.Windows.Forms.Panel()
        ed_TotalVlBase_ICMSSubst = New System.Windows.Forms.TextBox()
        Label20 = New System.Windows.Forms.Label()
        Panel40 = New System.Windows.Forms.Panel()
        ed_TotalVl_ICMSSubst = New System.Windows.Forms.TextBox()
        Label21 = New System.Windows.Forms.Label()
        Panel41 = New System.Windows.Forms.Panel()
        ed_VlICMS_Frete = New System.Windows.Forms.TextBox()
        Label28 = New System.Windows.Forms.Label()
        Panel42 = New System.Windows.Forms.Panel()
        ed_TotalVl_IPI = New System.Windows.Forms.TextBox()
        Label23 = New System.Windows.Forms.Label()
        Panel43 = New System.Windows.Forms.Panel()
        ed_VlFcp = New System.Windows.Forms.TextBox()
        Label47 = New System.Windows.Forms.Label()
        Panel44 = New System.Windows.Forms.Panel()
        ed_TotalVl_Funrural = New System.Windows.Forms.TextBox()
        Label24 = New System.Windows.Forms.Label()
        Panel47 = New System.Windows.Forms.Panel()
        ed_TotalVl_PIS = New System.Windows.Forms.TextBox()
        Label8 = New System.Windows.Forms.Label()
        Panel48 = New System.Windows.Forms.Panel()
        ed_TotalVl_Cofins = New System.Windows.Forms.TextBox()
        Label9 = New System.Windows.Forms.Label()
        Panel49 = New System.Windows.Forms.Panel()
        ed_VlPIS_Frete = New System.Windows.Forms.TextBox()
        Label27 = New System.Windows.Forms.Label()
        Panel50 = New System.Windows.Forms.Panel()
        ed_VlCofins_Frete = New System.Windows.Forms.TextBox()
        Label32 = New System.Windows.Forms.Label()
        Panel51 = New System.Windows.Forms.Panel()
        ed_VlFcpSt = New System.Windows.Forms.TextBox()
        Label48 = New System.Windows.Forms.Label()
        Panel56 = New System.Windows.Forms.Panel()
        ed_TotalVlFUST = New System.Windows.Forms.TextBox()
        Label65 = New System.Windows.Forms.Label()
        Panel60 = New System.Windows.Forms.Panel()
        ed_TotalVlFunttel = New System.Windows.Forms.TextBox()
        Label71 = New System.Windows.Forms.Label()
        Panel53 = New System.Windows.Forms.Panel()
        ed_ValorBaseIbsCbs = New System.Windows.Forms.TextBox()
        Label70 = New System.Windows.Forms.Label()
        Panel55 = New System.Windows.Forms.Panel()
        ed_ValorIbsMunicipal = New System.Windows.Forms.TextBox()
        Label67 = New System.Windows.Forms.Label()
        Panel54 = New System.Windows.Forms.Panel()
        ed_ValorIbsEstadual = New System.Windows.Forms.TextBox()
        Label69 = New System.Windows.Forms.Label()
        Panel57 = New System.Windows.Forms.Panel()
        ed_ValorCbs = New System.Windows.Forms.TextBox()
        Label66 = New System.Windows.Forms.Label()
        Panel58 = New System.Windows.Forms.Panel()
        Label72 = New System.Windows.Forms.Label()
        ed_ValorBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        Panel59 = New System.Windows.Forms.Panel()
        ed_ValorImpostoSeletivo = New System.Windows.Forms.TextBox()
        Label68 = New System.Windows.Forms.Label()
        Panel45 = New System.Windows.Forms.Panel()
        ed_TotalVl_Custo_Operacao = New System.Windows.Forms.TextBox()
        Label26 = New System.Windows.Forms.Label()
        Panel46 = New System.Windows.Forms.Panel()
        ed_TotalVl_Custo_Final = New System.Windows.Forms.TextBox()
        Label37 = New System.Windows.Forms.Label()
        Panel52 = New System.Windows.Forms.Panel()
        ed_TotalVl_Produtos = New System.Windows.Forms.TextBox()
        Label25 = New System.Windows.Forms.Label()
        Panel61 = New System.Windows.Forms.Panel()
        ed_TotalVl_Total = New System.Windows.Forms.TextBox()
        Label73 = New System.Windows.Forms.Label()
        StatusStrip1 = New System.Windows.Forms.StatusStrip()
        st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        pnl_Principal = New System.Windows.Forms.Panel()
        Panel24 = New System.Windows.Forms.Panel()
        txt_OBS = New System.Windows.Forms.TextBox()
        Label5 = New System.Windows.Forms.Label()
        Panel25 = New System.Windows.Forms.Panel()
        txt_Ordem_Servico = New System.Windows.Forms.TextBox()
        lbl_Ordem_Servico = New System.Windows.Forms.Label()
        btn_Ordem_Servico = New System.Windows.Forms.Button()
        Label42 = New System.Windows.Forms.Label()
        Panel23 = New System.Windows.Forms.Panel()
        Panel22 = New System.Windows.Forms.Panel()
        Panel21 = New System.Windows.Forms.Panel()
        txt_Almoxarifado = New System.Windows.Forms.TextBox()
        lab_Almoxarifado = New System.Windows.Forms.Label()
        btn_Almoxarifado = New System.Windows.Forms.Button()
        lbl_Almoxarifado = New System.Windows.Forms.Label()
        Panel20 = New System.Windows.Forms.Panel()
        Panel33 = New System.Windows.Forms.Panel()
        Label58 = New System.Windows.Forms.Label()
        textVlIcmsUfRemet = New System.Windows.Forms.TextBox()
        Panel32 = New System.Windows.Forms.Panel()
        Label57 = New System.Windows.Forms.Label()
        txt_VlIcmsUfDest = New System.Windows.Forms.TextBox()
        Panel31 = New System.Windows.Forms.Panel()
        Label59 = New System.Windows.Forms.Label()
        txt_VlFcpUfDest = New System.Windows.Forms.TextBox()
        Panel30 = New System.Windows.Forms.Panel()
        txt_BaseFcpUfDest = New System.Windows.Forms.TextBox()
        Label61 = New System.Windows.Forms.Label()
        Panel29 = New System.Windows.Forms.Panel()
        txt_BaseIcmsUfDest = New System.Windows.Forms.TextBox()
        Label60 = New System.Windows.Forms.Label()
        Panel27 = New System.Windows.Forms.Panel()
        txtValorICMSMono = New System.Windows.Forms.TextBox()
        Label54 = New System.Windows.Forms.Label()
        Panel19 = New System.Windows.Forms.Panel()
        txt_VlOutros_Creditos = New System.Windows.Forms.TextBox()
        Label40 = New System.Windows.Forms.Label()
        Panel26 = New System.Windows.Forms.Panel()
        Label53 = New System.Windows.Forms.Label()
        txtICMSSubstituto = New System.Windows.Forms.TextBox()
        Label52 = New System.Windows.Forms.Label()
        Label51 = New System.Windows.Forms.Label()
        Label50 = New System.Windows.Forms.Label()
        txt_Pr_ST_Retido = New System.Windows.Forms.TextBox()
        txt_Vl_ICMSST_Retido = New System.Windows.Forms.TextBox()
        txt_Base_ICMS_Retido = New System.Windows.Forms.TextBox()
        txt_PrFcpSt = New System.Windows.Forms.TextBox()
        Label45 = New System.Windows.Forms.Label()
        txt_VlFcpSt = New System.Windows.Forms.TextBox()
        Label44 = New System.Windows.Forms.Label()
        Panel28 = New System.Windows.Forms.Panel()
        txtValorFCP = New System.Windows.Forms.TextBox()
        Label49 = New System.Windows.Forms.Label()
        txtPorcentagemFCP = New System.Windows.Forms.TextBox()
        Label46 = New System.Windows.Forms.Label()
        Panel18 = New System.Windows.Forms.Panel()
        txt_VlST_Pago = New System.Windows.Forms.TextBox()
        Label39 = New System.Windows.Forms.Label()
        Panel17 = New System.Windows.Forms.Panel()
        txt_Vl_Despesas_Acessorias = New System.Windows.Forms.TextBox()
        Label30 = New System.Windows.Forms.Label()
        Panel16 = New System.Windows.Forms.Panel()
        Panel15 = New System.Windows.Forms.Panel()
        Panel34 = New System.Windows.Forms.Panel()
        Label75 = New System.Windows.Forms.Label()
        txtValorBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        txtValorBaseIbsCbs = New System.Windows.Forms.TextBox()
        Label74 = New System.Windows.Forms.Label()
        Label63 = New System.Windows.Forms.Label()
        Label56 = New System.Windows.Forms.Label()
        txtAliquotaImpostoSeletivo = New System.Windows.Forms.TextBox()
        Label64 = New System.Windows.Forms.Label()
        txtAliquotaIBSEstadual = New System.Windows.Forms.TextBox()
        txtAliquotaCBS = New System.Windows.Forms.TextBox()
        txtAliquotaIBSMunicipal = New System.Windows.Forms.TextBox()
        Label62 = New System.Windows.Forms.Label()
        Panel12 = New System.Windows.Forms.Panel()
        Panel14 = New System.Windows.Forms.Panel()
        txt_PrReducaoST = New System.Windows.Forms.TextBox()
        Label38 = New System.Windows.Forms.Label()
        Panel13 = New System.Windows.Forms.Panel()
        Panel11 = New System.Windows.Forms.Panel()
        txt_PrMargem_ST = New System.Windows.Forms.TextBox()
        Label36 = New System.Windows.Forms.Label()
        Panel10 = New System.Windows.Forms.Panel()
        txt_AliquotaICMS_ST = New System.Windows.Forms.TextBox()
        Label35 = New System.Windows.Forms.Label()
        Panel9 = New System.Windows.Forms.Panel()
        Panel8 = New System.Windows.Forms.Panel()
        ed_VlTotal_Moeda = New System.Windows.Forms.TextBox()
        lab_VlTotal_Moeda = New System.Windows.Forms.Label()
        Panel7 = New System.Windows.Forms.Panel()
        Panel6 = New System.Windows.Forms.Panel()
        Panel5 = New System.Windows.Forms.Panel()
        txt_VlUnitario_Moeda = New System.Windows.Forms.TextBox()
        lab_VlUnitario_Moeda = New System.Windows.Forms.Label()
        pnl_QuantidadeReal = New System.Windows.Forms.Panel()
        txtQuantidadeReal = New System.Windows.Forms.TextBox()
        lbl_UnidadeQuantidadeReal = New System.Windows.Forms.Label()
        Label43 = New System.Windows.Forms.Label()
        Panel4 = New System.Windows.Forms.Panel()
        pnl_TabelaContabil = New System.Windows.Forms.Panel()
        txt_TabelaContabil = New System.Windows.Forms.TextBox()
        Label41 = New System.Windows.Forms.Label()
        btn_TabelaContabil = New System.Windows.Forms.Button()
        lbl_TabelaContabil = New System.Windows.Forms.Label()
        Panel3 = New System.Windows.Forms.Panel()
        txt_Unidade_Conversao = New System.Windows.Forms.TextBox()
        lbl_Unidade_Conversao = New System.Windows.Forms.Label()
        btn_Unidade_Conversao = New System.Windows.Forms.Button()
        Label34 = New System.Windows.Forms.Label()
        Panel2 = New System.Windows.Forms.Panel()
        lbl_NrQuantidade_Convertida = New System.Windows.Forms.Label()
        lbl_VlUnitario_Convertido = New System.Windows.Forms.Label()
        lbl_CST = New System.Windows.Forms.Label()
        Panel1 = New System.Windows.Forms.Panel()
        lay_Produto = New System.Windows.Forms.Panel()
        lbl_NCM = New System.Windows.Forms.Label()
        stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Label29 = New System.Windows.Forms.Label()
        ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DS_CFOP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DS_EXTENSAO_CONTABIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_SITTRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_NCM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DS_UNIDADE_CONVERSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        NR_QUANTIDADE_CONVERTIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_CST_IBS_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_UNITARIO_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_OUTRAS_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_ISENTAS_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_DESPESAS_ACESSORIAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_DIFERIMENTO_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_IBS_MUNICIPAL_REGULAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_DIFERIMENTO_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_IBS_ESTADUAL_REGULAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_DIFERIMENTO_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_CBS_REGULAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_TOTAL_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        AL_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        AL_IPI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_FRETENF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_FRETEAP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_CENTRO_CUSTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        X_GERAR_IMPOSTOS_RETIDOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        bar_Menu.SuspendLayout()
        GroupBox1.SuspendLayout()
        GroupBox3.SuspendLayout()
        FlowLayoutPanel1.SuspendLayout()
        Panel35.SuspendLayout()
        Panel37.SuspendLayout()
        Panel36.SuspendLayout()
        Panel38.SuspendLayout()
        Panel39.SuspendLayout()
        Panel40.SuspendLayout()
        Panel41.SuspendLayout()
        Panel42.SuspendLayout()
        Panel43.SuspendLayout()
        Panel44.SuspendLayout()
        Panel47.SuspendLayout()
        Panel48.SuspendLayout()
        Panel49.SuspendLayout()
        Panel50.SuspendLayout()
        Panel51.SuspendLayout()
        Panel56.SuspendLayout()
        Panel60.SuspendLayout()
        Panel53.SuspendLayout()
        Panel55.SuspendLayout()
        Panel54.SuspendLayout()
        Panel57.SuspendLayout()
        Panel58.SuspendLayout()
        Panel59.SuspendLayout()
        Panel45.SuspendLayout()
        Panel46.SuspendLayout()
        Panel52.SuspendLayout()
        Panel61.SuspendLayout()
        pnl_Principal.SuspendLayout()
        Panel24.SuspendLayout()
        Panel25.SuspendLayout()
        Panel23.SuspendLayout()
        Panel22.SuspendLayout()
        Panel21.SuspendLayout()
        Panel20.SuspendLayout()
        Panel33.SuspendLayout()
        Panel32.SuspendLayout()
        Panel31.SuspendLayout()
        Panel30.SuspendLayout()
        Panel29.SuspendLayout()
        Panel27.SuspendLayout()
        Panel19.SuspendLayout()
        Panel26.SuspendLayout()
        Panel28.SuspendLayout()
        Panel18.SuspendLayout()
        Panel17.SuspendLayout()
        Panel16.SuspendLayout()
        Panel15.SuspendLayout()
        Panel34.SuspendLayout()
        Panel12.SuspendLayout()
        Panel14.SuspendLayout()
        Panel13.SuspendLayout()
        Panel11.SuspendLayout()
        Panel10.SuspendLayout()
        Panel9.SuspendLayout()
        Panel8.SuspendLayout()
        Panel7.SuspendLayout()
        Panel6.SuspendLayout()
        Panel5.SuspendLayout()
        pnl_QuantidadeReal.SuspendLayout()
        Panel4.SuspendLayout()
        pnl_TabelaContabil.SuspendLayout()
        Panel3.SuspendLayout()
        Panel2.SuspendLayout()
        Panel1.SuspendLayout()
        lay_Produto.SuspendLayout()
        CType(dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' bar_Menu
        ' 
        bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {btn_Novo, btn_Editar, btn_Excluir, separador1, btn_Imprimir, separador2, btn_Salvar, btn_Cancelar, separador3, btn_Ajuda, btn_Informacao, separador4, btn_Detalhamento, btn_Sair, ToolStripSeparator1, btn_Serie, Me.Loading, btn_Custos, btn_Historico_Alteracoes})
        bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        bar_Menu.Location = New System.Drawing.Point(0, 0)
        bar_Menu.Name = "bar_Menu"
        bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        bar_Menu.Size = New System.Drawing.Size(1047, 25)
        bar_Menu.TabIndex = 0
        ' 
        ' btn_Novo
        ' 
        btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Novo.Name = "btn_Novo"
        btn_Novo.Size = New System.Drawing.Size(23, 22)
        ' 
        ' btn_Editar
        ' 
        btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Editar.Name = "btn_Editar"
        btn_Editar.Size = New System.Drawing.Size(23, 22)
        ' 
        ' btn_Excluir
        ' 
        btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Excluir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {btn_Excluir_Item, btn_Excluir_Multiplos})
        btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Excluir.Name = "btn_Excluir"
        btn_Excluir.Size = New System.Drawing.Size(29, 22)
        ' 
        ' btn_Excluir_Item
        ' 
        btn_Excluir_Item.Name = "btn_Excluir_Item"
        btn_Excluir_Item.Size = New System.Drawing.Size(190, 22)
        btn_Excluir_Item.Text = "Excluir"
        ' 
        ' btn_Excluir_Multiplos
        ' 
        btn_Excluir_Multiplos.Name = "btn_Excluir_Multiplos"
        btn_Excluir_Multiplos.Size = New System.Drawing.Size(190, 22)
        btn_Excluir_Multiplos.Text = "Excluir Múltiplos Itens"
        ' 
        ' separador1
        ' 
        separador1.Name = "separador1"
        separador1.Size = New System.Drawing.Size(6, 25)
        ' 
        ' btn_Imprimir
        ' 
        btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Imprimir.Name = "btn_Imprimir"
        btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        ' 
        ' separador2
        ' 
        separador2.Name = "separador2"
        separador2.Size = New System.Drawing.Size(6, 25)
        ' 
        ' btn_Salvar
        ' 
        btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Salvar.Name = "btn_Salvar"
        btn_Salvar.Size = New System.Drawing.Size(23, 22)
        ' 
        ' btn_Cancelar
        ' 
        btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Cancelar.Name = "btn_Cancelar"
        btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        ' 
        ' separador3
        ' 
        separador3.Name = "separador3"
        separador3.Size = New System.Drawing.Size(6, 25)
        ' 
        ' btn_Ajuda
        ' 
        btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Ajuda.Name = "btn_Ajuda"
        btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        ' 
        ' btn_Informacao
        ' 
        btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Informacao.Name = "btn_Informacao"
        btn_Informacao.Size = New System.Drawing.Size(23, 22)
        btn_Informacao.Text = "ToolStripButton4"
        ' 
        ' separador4
        ' 
        separador4.Name = "separador4"
        separador4.Size = New System.Drawing.Size(6, 25)
        ' 
        ' btn_Detalhamento
        ' 
        btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {btn_Detalhamento_Reprocessar_Impostos, btn_Detalhamento_Reprocessar_Impostos_Todos, btnDetalhamentoSuspensaoImpostos, ToolStripMenuItem1, btn_Qualificar_Fornecedor, btn_Importar_leiaute_Contagem_Estoque, btn_DadosAdicionais})
        btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Detalhamento.Name = "btn_Detalhamento"
        btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        btn_Detalhamento.Text = "Detalhamento"
        ' 
        ' btn_Detalhamento_Reprocessar_Impostos
        ' 
        btn_Detalhamento_Reprocessar_Impostos.Name = "btn_Detalhamento_Reprocessar_Impostos"
        btn_Detalhamento_Reprocessar_Impostos.Size = New System.Drawing.Size(291, 22)
        btn_Detalhamento_Reprocessar_Impostos.Text = "Reprocessar Impostos - Item Selecionado"
        ' 
        ' btn_Detalhamento_Reprocessar_Impostos_Todos
        ' 
        btn_Detalhamento_Reprocessar_Impostos_Todos.Name = "btn_Detalhamento_Reprocessar_Impostos_Todos"
        btn_Detalhamento_Reprocessar_Impostos_Todos.Size = New System.Drawing.Size(291, 22)
        btn_Detalhamento_Reprocessar_Impostos_Todos.Text = "Reprocessar Impostos - Todos os Itens"
        ' 
        ' btnDetalhamentoSuspensaoImpostos
        ' 
        btnDetalhamentoSuspensaoImpostos.Name = "btnDetalhamentoSuspensaoImpostos"
        btnDetalhamentoSuspensaoImpostos.Size = New System.Drawing.Size(291, 22)
        btnDetalhamentoSuspensaoImpostos.Text = "Tributos Suspensos"
        ' 
        ' ToolStripMenuItem1
        ' 
        ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        ToolStripMenuItem1.Size = New System.Drawing.Size(288, 6)
        ' 
        ' btn_Qualificar_Fornecedor
        ' 
        btn_Qualificar_Fornecedor.Name = "btn_Qualificar_Fornecedor"
        btn_Qualificar_Fornecedor.Size = New System.Drawing.Size(291, 22)
        btn_Qualificar_Fornecedor.Text = "Qualificar Fornecedor"
        ' 
        ' btn_Importar_leiaute_Contagem_Estoque
        ' 
        btn_Importar_leiaute_Contagem_Estoque.Name = "btn_Importar_leiaute_Contagem_Estoque"
        btn_Importar_leiaute_Contagem_Estoque.Size = New System.Drawing.Size(291, 22)
        btn_Importar_leiaute_Contagem_Estoque.Text = "Importar Leiaute Contagem Estoque"
        ' 
        ' btn_DadosAdicionais
        ' 
        btn_DadosAdicionais.Name = "btn_DadosAdicionais"
        btn_DadosAdicionais.Size = New System.Drawing.Size(291, 22)
        btn_DadosAdicionais.Text = "Dados Adicionais"
        ' 
        ' btn_Sair
        ' 
        btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Sair.Name = "btn_Sair"
        btn_Sair.Size = New System.Drawing.Size(23, 22)
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        ' 
        ' btn_Serie
        ' 
        btn_Serie.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Serie.Image = CType(resources.GetObject("btn_Serie.Image"), System.Drawing.Image)
        btn_Serie.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Serie.Name = "btn_Serie"
        btn_Serie.Size = New System.Drawing.Size(23, 22)
        btn_Serie.ToolTipText = "Informar Números de Série"
        ' 
        ' Loading
        ' 
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(0, 0)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.LoadingCircleControl.Text = "Aguarde Carregando..."
        Me.Loading.LoadingCircleControl.Visible = False
        Me.Loading.Name = "Loading"
        Me.Loading.Size = New System.Drawing.Size(26, 22)
        Me.Loading.Text = "Aguarde Carregando..."
        Me.Loading.Visible = False
        ' 
        ' btn_Custos
        ' 
        btn_Custos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Custos.Image = CType(resources.GetObject("btn_Custos.Image"), System.Drawing.Image)
        btn_Custos.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Custos.Name = "btn_Custos"
        btn_Custos.Size = New System.Drawing.Size(23, 22)
        btn_Custos.Text = "Desdobramento de Custos"
        ' 
        ' btn_Historico_Alteracoes
        ' 
        btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(ed_Usuario)
        GroupBox1.Controls.Add(lbl_ID)
        GroupBox1.Controls.Add(ed_Entrada)
        GroupBox1.Controls.Add(Label17)
        GroupBox1.Controls.Add(ed_DtEntrada)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(Label14)
        GroupBox1.Controls.Add(Label11)
        GroupBox1.Controls.Add(ed_Especie)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(ed_Documento)
        GroupBox1.Controls.Add(lbl_Fornecedor)
        GroupBox1.Controls.Add(Label7)
        GroupBox1.Controls.Add(ed_Fornecedor)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        GroupBox1.Location = New System.Drawing.Point(0, 25)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(1047, 108)
        GroupBox1.TabIndex = 1
        GroupBox1.TabStop = False
        GroupBox1.Text = "Dados do Lançamento"
        ' 
        ' ed_Usuario
        ' 
        ed_Usuario.BackColor = System.Drawing.SystemColors.Window
        ed_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_Usuario.Location = New System.Drawing.Point(482, 81)
        ed_Usuario.Name = "ed_Usuario"
        ed_Usuario.Size = New System.Drawing.Size(295, 21)
        ed_Usuario.TabIndex = 69
        ' 
        ' lbl_ID
        ' 
        lbl_ID.AutoSize = True
        lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_ID.Location = New System.Drawing.Point(240, 19)
        lbl_ID.Name = "lbl_ID"
        lbl_ID.Size = New System.Drawing.Size(42, 13)
        lbl_ID.TabIndex = 68
        lbl_ID.Text = "00000"
        ' 
        ' ed_Entrada
        ' 
        ed_Entrada.BackColor = System.Drawing.SystemColors.Window
        ed_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_Entrada.Location = New System.Drawing.Point(148, 15)
        ed_Entrada.Name = "ed_Entrada"
        ed_Entrada.Size = New System.Drawing.Size(60, 21)
        ed_Entrada.TabIndex = 67
        ed_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label17.Location = New System.Drawing.Point(148, 64)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(51, 13)
        Label17.TabIndex = 66
        Label17.Text = "Número"
        ' 
        ' ed_DtEntrada
        ' 
        ed_DtEntrada.BackColor = System.Drawing.SystemColors.Window
        ed_DtEntrada.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_DtEntrada.Location = New System.Drawing.Point(335, 80)
        ed_DtEntrada.Name = "ed_DtEntrada"
        ed_DtEntrada.Size = New System.Drawing.Size(100, 21)
        ed_DtEntrada.TabIndex = 65
        ed_DtEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label2.Location = New System.Drawing.Point(483, 64)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(53, 13)
        Label2.TabIndex = 63
        Label2.Text = "Usuário "
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label14.Location = New System.Drawing.Point(335, 64)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(81, 13)
        Label14.TabIndex = 62
        Label14.Text = "Data Entrada"
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label11.Location = New System.Drawing.Point(240, 64)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(49, 13)
        Label11.TabIndex = 59
        Label11.Text = "Espécie"
        ' 
        ' ed_Especie
        ' 
        ed_Especie.BackColor = System.Drawing.SystemColors.Window
        ed_Especie.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_Especie.Location = New System.Drawing.Point(240, 80)
        ed_Especie.Name = "ed_Especie"
        ed_Especie.Size = New System.Drawing.Size(60, 21)
        ed_Especie.TabIndex = 49
        ed_Especie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label6.Location = New System.Drawing.Point(27, 84)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(106, 13)
        Label6.TabIndex = 58
        Label6.Text = "Documento Fiscal"
        ' 
        ' ed_Documento
        ' 
        ed_Documento.BackColor = System.Drawing.SystemColors.Window
        ed_Documento.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_Documento.Location = New System.Drawing.Point(148, 80)
        ed_Documento.Name = "ed_Documento"
        ed_Documento.Size = New System.Drawing.Size(60, 21)
        ed_Documento.TabIndex = 47
        ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' lbl_Fornecedor
        ' 
        lbl_Fornecedor.AutoSize = True
        lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Fornecedor.Location = New System.Drawing.Point(240, 43)
        lbl_Fornecedor.Name = "lbl_Fornecedor"
        lbl_Fornecedor.Size = New System.Drawing.Size(79, 13)
        lbl_Fornecedor.TabIndex = 55
        lbl_Fornecedor.Text = "FORNECEDOR"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label7.Location = New System.Drawing.Point(62, 43)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(71, 13)
        Label7.TabIndex = 54
        Label7.Text = "Fornecedor"
        ' 
        ' ed_Fornecedor
        ' 
        ed_Fornecedor.BackColor = System.Drawing.SystemColors.Window
        ed_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_Fornecedor.Location = New System.Drawing.Point(148, 39)
        ed_Fornecedor.Name = "ed_Fornecedor"
        ed_Fornecedor.Size = New System.Drawing.Size(60, 21)
        ed_Fornecedor.TabIndex = 45
        ed_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label1.Location = New System.Drawing.Point(56, 19)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(77, 13)
        Label1.TabIndex = 48
        Label1.Text = "Lançamento"
        ' 
        ' lkb_Lote
        ' 
        lkb_Lote.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        lkb_Lote.LinkColor = System.Drawing.Color.Black
        lkb_Lote.Location = New System.Drawing.Point(98, 7)
        lkb_Lote.Name = "lkb_Lote"
        lkb_Lote.Size = New System.Drawing.Size(35, 13)
        lkb_Lote.TabIndex = 184
        lkb_Lote.TabStop = True
        lkb_Lote.Tag = "tag_Lote"
        lkb_Lote.Text = "Lote"
        lkb_Lote.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' 
        ' lkb_CME
        ' 
        lkb_CME.AutoSize = True
        lkb_CME.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lkb_CME.LinkColor = System.Drawing.Color.Black
        lkb_CME.Location = New System.Drawing.Point(75, 7)
        lkb_CME.Name = "lkb_CME"
        lkb_CME.Size = New System.Drawing.Size(58, 13)
        lkb_CME.TabIndex = 183
        lkb_CME.TabStop = True
        lkb_CME.Text = "Natureza"
        ' 
        ' lkb_Produto
        ' 
        lkb_Produto.AutoSize = True
        lkb_Produto.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lkb_Produto.LinkColor = System.Drawing.Color.Black
        lkb_Produto.Location = New System.Drawing.Point(81, 7)
        lkb_Produto.Name = "lkb_Produto"
        lkb_Produto.Size = New System.Drawing.Size(52, 13)
        lkb_Produto.TabIndex = 182
        lkb_Produto.TabStop = True
        lkb_Produto.Text = "Produto"
        ' 
        ' btn_TabelaPreco
        ' 
        btn_TabelaPreco.Font = New System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        btn_TabelaPreco.Location = New System.Drawing.Point(234, 2)
        btn_TabelaPreco.Name = "btn_TabelaPreco"
        btn_TabelaPreco.Size = New System.Drawing.Size(25, 23)
        btn_TabelaPreco.TabIndex = 10
        btn_TabelaPreco.Text = "..."
        btn_TabelaPreco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_TabelaPreco.UseVisualStyleBackColor = True
        ' 
        ' Label31
        ' 
        Label31.AutoSize = True
        Label31.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label31.Location = New System.Drawing.Point(67, 7)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(66, 13)
        Label31.TabIndex = 149
        Label31.Tag = "tag_PrDesconto"
        Label31.Text = "% Desconto"
        ' 
        ' txt_PrDesconto
        ' 
        txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_PrDesconto.Location = New System.Drawing.Point(148, 3)
        txt_PrDesconto.Name = "txt_PrDesconto"
        txt_PrDesconto.Size = New System.Drawing.Size(86, 21)
        txt_PrDesconto.TabIndex = 21
        txt_PrDesconto.Tag = "tag_PrDesconto"
        txt_PrDesconto.Text = "0,00"
        txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label33
        ' 
        Label33.AutoSize = True
        Label33.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label33.Location = New System.Drawing.Point(54, 7)
        Label33.Name = "Label33"
        Label33.Size = New System.Drawing.Size(79, 13)
        Label33.TabIndex = 148
        Label33.Tag = "tag_VlDesconto"
        Label33.Text = "Valor Desconto"
        ' 
        ' txt_VlDesconto
        ' 
        txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_VlDesconto.Location = New System.Drawing.Point(148, 3)
        txt_VlDesconto.Name = "txt_VlDesconto"
        txt_VlDesconto.Size = New System.Drawing.Size(86, 21)
        txt_VlDesconto.TabIndex = 20
        txt_VlDesconto.Tag = "tag_VlDesconto"
        txt_VlDesconto.Text = "0,00"
        txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lbl_Lote
        ' 
        lbl_Lote.AutoSize = True
        lbl_Lote.Enabled = False
        lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Lote.Location = New System.Drawing.Point(235, 7)
        lbl_Lote.Name = "lbl_Lote"
        lbl_Lote.Size = New System.Drawing.Size(34, 13)
        lbl_Lote.TabIndex = 101
        lbl_Lote.Text = "LOTE"
        ' 
        ' btn_Lote
        ' 
        btn_Lote.Enabled = False
        btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        btn_Lote.Location = New System.Drawing.Point(208, 2)
        btn_Lote.Name = "btn_Lote"
        btn_Lote.Size = New System.Drawing.Size(25, 23)
        btn_Lote.TabIndex = 26
        btn_Lote.TabStop = False
        btn_Lote.Tag = "tag_Lote"
        btn_Lote.Text = "..."
        btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Lote.UseVisualStyleBackColor = True
        ' 
        ' txt_Lote
        ' 
        txt_Lote.Enabled = False
        txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_Lote.Location = New System.Drawing.Point(148, 3)
        txt_Lote.Name = "txt_Lote"
        txt_Lote.Size = New System.Drawing.Size(60, 21)
        txt_Lote.TabIndex = 25
        txt_Lote.Tag = "tag_Lote"
        txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' lbl_Historico
        ' 
        lbl_Historico.AutoSize = True
        lbl_Historico.Enabled = False
        lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Historico.Location = New System.Drawing.Point(235, 7)
        lbl_Historico.Name = "lbl_Historico"
        lbl_Historico.Size = New System.Drawing.Size(70, 13)
        lbl_Historico.TabIndex = 97
        lbl_Historico.Text = "HISTÓRICO"
        ' 
        ' btn_Historico
        ' 
        btn_Historico.Enabled = False
        btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        btn_Historico.Location = New System.Drawing.Point(208, 2)
        btn_Historico.Name = "btn_Historico"
        btn_Historico.Size = New System.Drawing.Size(25, 23)
        btn_Historico.TabIndex = 32
        btn_Historico.Tag = "tag_Historico"
        btn_Historico.Text = "..."
        btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Historico.UseVisualStyleBackColor = True
        ' 
        ' lab_Historico
        ' 
        lab_Historico.AutoSize = True
        lab_Historico.Enabled = False
        lab_Historico.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        lab_Historico.Location = New System.Drawing.Point(43, 7)
        lab_Historico.Name = "lab_Historico"
        lab_Historico.Size = New System.Drawing.Size(90, 13)
        lab_Historico.TabIndex = 96
        lab_Historico.Tag = "tag_Historico"
        lab_Historico.Text = "Histórico Contábil"
        ' 
        ' txt_Historico
        ' 
        txt_Historico.Enabled = False
        txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_Historico.Location = New System.Drawing.Point(148, 3)
        txt_Historico.Name = "txt_Historico"
        txt_Historico.Size = New System.Drawing.Size(60, 21)
        txt_Historico.TabIndex = 31
        txt_Historico.Tag = "tag_Historico"
        txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' lbl_Conta_Contabil
        ' 
        lbl_Conta_Contabil.AutoSize = True
        lbl_Conta_Contabil.Enabled = False
        lbl_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Conta_Contabil.Location = New System.Drawing.Point(235, 7)
        lbl_Conta_Contabil.Name = "lbl_Conta_Contabil"
        lbl_Conta_Contabil.Size = New System.Drawing.Size(105, 13)
        lbl_Conta_Contabil.TabIndex = 93
        lbl_Conta_Contabil.Text = "CONTA CONTABIL "
        ' 
        ' btn_Conta_Contabil
        ' 
        btn_Conta_Contabil.Enabled = False
        btn_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        btn_Conta_Contabil.Location = New System.Drawing.Point(208, 2)
        btn_Conta_Contabil.Name = "btn_Conta_Contabil"
        btn_Conta_Contabil.Size = New System.Drawing.Size(25, 23)
        btn_Conta_Contabil.TabIndex = 30
        btn_Conta_Contabil.TabStop = False
        btn_Conta_Contabil.Tag = "tag_Conta_Contabil"
        btn_Conta_Contabil.Text = "..."
        btn_Conta_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Conta_Contabil.UseVisualStyleBackColor = True
        ' 
        ' lab_Conta_Contabil
        ' 
        lab_Conta_Contabil.AutoSize = True
        lab_Conta_Contabil.Enabled = False
        lab_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        lab_Conta_Contabil.Location = New System.Drawing.Point(55, 7)
        lab_Conta_Contabil.Name = "lab_Conta_Contabil"
        lab_Conta_Contabil.Size = New System.Drawing.Size(78, 13)
        lab_Conta_Contabil.TabIndex = 92
        lab_Conta_Contabil.Tag = "tag_Conta_Contabil"
        lab_Conta_Contabil.Text = "Conta Contábil"
        ' 
        ' txt_Conta_Contabil
        ' 
        txt_Conta_Contabil.Enabled = False
        txt_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_Conta_Contabil.Location = New System.Drawing.Point(148, 3)
        txt_Conta_Contabil.Name = "txt_Conta_Contabil"
        txt_Conta_Contabil.Size = New System.Drawing.Size(60, 21)
        txt_Conta_Contabil.TabIndex = 29
        txt_Conta_Contabil.Tag = "tag_Conta_Contabil"
        txt_Conta_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' lbl_Unidade
        ' 
        lbl_Unidade.AutoSize = True
        lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Unidade.Location = New System.Drawing.Point(235, 8)
        lbl_Unidade.Name = "lbl_Unidade"
        lbl_Unidade.Size = New System.Drawing.Size(57, 13)
        lbl_Unidade.TabIndex = 6
        lbl_Unidade.Text = "UNIDADE"
        ' 
        ' txt_PrReducao
        ' 
        txt_PrReducao.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_PrReducao.Location = New System.Drawing.Point(148, 3)
        txt_PrReducao.Name = "txt_PrReducao"
        txt_PrReducao.Size = New System.Drawing.Size(86, 21)
        txt_PrReducao.TabIndex = 18
        txt_PrReducao.Tag = "tag_PrReducao"
        txt_PrReducao.Text = "0,00"
        txt_PrReducao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label16.Location = New System.Drawing.Point(70, 7)
        Label16.Name = "Label16"
        Label16.Size = New System.Drawing.Size(63, 13)
        Label16.TabIndex = 72
        Label16.Tag = "tag_PrReducao"
        Label16.Text = "% Redução"
        ' 
        ' txt_AliquotaIPI
        ' 
        txt_AliquotaIPI.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_AliquotaIPI.Location = New System.Drawing.Point(148, 3)
        txt_AliquotaIPI.Name = "txt_AliquotaIPI"
        txt_AliquotaIPI.Size = New System.Drawing.Size(86, 21)
        txt_AliquotaIPI.TabIndex = 17
        txt_AliquotaIPI.Tag = "tag_AliquotaIPI"
        txt_AliquotaIPI.Text = "0,00"
        txt_AliquotaIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label15.Location = New System.Drawing.Point(70, 7)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(63, 13)
        Label15.TabIndex = 70
        Label15.Tag = "tag_AliquotaIPI"
        Label15.Text = "Aliquota IPI"
        ' 
        ' txt_AliquotaICMS
        ' 
        txt_AliquotaICMS.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_AliquotaICMS.Location = New System.Drawing.Point(148, 3)
        txt_AliquotaICMS.Name = "txt_AliquotaICMS"
        txt_AliquotaICMS.Size = New System.Drawing.Size(86, 21)
        txt_AliquotaICMS.TabIndex = 14
        txt_AliquotaICMS.Tag = "tag_AliquotaICMS"
        txt_AliquotaICMS.Text = "0,00"
        txt_AliquotaICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label13.Location = New System.Drawing.Point(59, 7)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(74, 13)
        Label13.TabIndex = 68
        Label13.Tag = "tag_AliquotaICMS"
        Label13.Text = "Aliquota ICMS"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
