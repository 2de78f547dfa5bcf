Partial Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Notas_Faturamento_Simplificado))
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_ImprimirLancamentoAtual = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirEtiquetaNF = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirEtiquetaMateriais = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirEtiquetaNF_Volumes = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirFatura = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirLaudo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Numeros_Serie = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir_Romaneio = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Nota = New System.Windows.Forms.ToolStripButton()
        Me.btn_Visualiza = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_VisualizarNF = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_VisualizarDanfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_VisualizarDanfeSimplificado = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Detalhamento_Parcelas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDetalhamentoTalroLix = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCotaViajante = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnConsultaCotacaoDolar = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnviarNotaTalroLixHomologacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEntregaVenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCancelarNotaTalroLix = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnReprocessarVendaTalroLix = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Integracao_Contabil = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDevolucaoRapida = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_CancelaNF = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_NFE = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nfe_Detalhes = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_ConsultaNFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Consulta_ReciboNFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Carta_Correcao_Eletronica = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NFe_VisualizarXML = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NFe_ReEnviar_XML_Cancelamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Boleto = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnConferirProdutos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Dados = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Custos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btnEnviarEDoc = New System.Windows.Forms.ToolStripButton()
        Me.btnCalc = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.btn_Cliente = New System.Windows.Forms.Button()
        Me.txt_Cliente = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ed_Documento = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.txt_VlDesconto = New System.Windows.Forms.TextBox()
        Me.txt_VlOutras = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ed_Status = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnGrid = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_INTELIGENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Volume = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PERCENTUALDESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnExcluirItem = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.imgProduto = New System.Windows.Forms.PictureBox()
        Me.gbValoresTotais = New System.Windows.Forms.GroupBox()
        Me.txtVolumeSaldoCota = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtSaldoCota = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ed_vlTotalNf = New System.Windows.Forms.TextBox()
        Me.ed_TotalMoeda = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PanelGeral = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_Produtos = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ed_DescTotal = New System.Windows.Forms.TextBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_TotalVolumes = New System.Windows.Forms.TextBox()
        Me.PanelVlIcms = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ed_Icms = New System.Windows.Forms.TextBox()
        Me.PanelVlIcmsSt = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ed_icmsSt = New System.Windows.Forms.TextBox()
        Me.PanelFcp = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ed_fcpSt = New System.Windows.Forms.TextBox()
        Me.PanelIpi = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ed_ipi = New System.Windows.Forms.TextBox()
        Me.PanelImpostos = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.ed_ValorImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.ed_ValorIbsMunicipal = New System.Windows.Forms.TextBox()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.ed_ValorIbsEstadual = New System.Windows.Forms.TextBox()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.ed_ValorCbs = New System.Windows.Forms.TextBox()
        Me.PanelItensTalroLix = New System.Windows.Forms.FlowLayoutPanel()
        Me.PanelQtdeTotalTalroLix = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_QtdTotalTalroLix = New System.Windows.Forms.TextBox()
        Me.PanelQtdeCharuto = New System.Windows.Forms.Panel()
        Me.LabelQtdCharuto = New System.Windows.Forms.Label()
        Me.txt_QtdCharuto = New System.Windows.Forms.TextBox()
        Me.PanelQtdeCigarro = New System.Windows.Forms.Panel()
        Me.LabelQtdCigarro = New System.Windows.Forms.Label()
        Me.txt_QtdCigarro = New System.Windows.Forms.TextBox()
        Me.PanelQtdeBebida = New System.Windows.Forms.Panel()
        Me.LabelQtdBebida = New System.Windows.Forms.Label()
        Me.txt_QtdBebida = New System.Windows.Forms.TextBox()
        Me.PanelQtdeFumo = New System.Windows.Forms.Panel()
        Me.txt_QtdFumo = New System.Windows.Forms.TextBox()
        Me.LabelQtdFumo = New System.Windows.Forms.Label()
        Me.pnlItens = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_PrDesconto = New System.Windows.Forms.TextBox()
        Me.lkb_Produto = New System.Windows.Forms.LinkLabel()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_VlUnitario = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblLote = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblMaterial = New System.Windows.Forms.Label()
        Me.txt_Almoxarifado = New System.Windows.Forms.TextBox()
        Me.lblAlmoxarifado = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Item = New System.Windows.Forms.TextBox()
        Me.lkb_Lote = New System.Windows.Forms.LinkLabel()
        Me.btn_Almoxarifado = New System.Windows.Forms.Button()
        Me.btn_Lote = New System.Windows.Forms.Button()
        Me.lab_Almoxarifado = New System.Windows.Forms.Label()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.lkb_Vendedor = New System.Windows.Forms.LinkLabel()
        Me.txt_VlDesconto_Item = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlComplemento = New System.Windows.Forms.Panel()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_Mensagem_ICMS_TRR = New System.Windows.Forms.Button()
        Me.btn_Regra_OBS = New System.Windows.Forms.Button()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.txt_OBSSped = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_OBSSped = New System.Windows.Forms.Button()
        Me.lbl_OBSSped = New System.Windows.Forms.Label()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.pnl_Tabela_Preco = New System.Windows.Forms.Panel()
        Me.lkb_Tabela_Preco = New System.Windows.Forms.LinkLabel()
        Me.txt_Tabela_Preco = New System.Windows.Forms.TextBox()
        Me.btn_Tabela_Preco = New System.Windows.Forms.Button()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.txt_VlCotacao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel_DataEntrega = New System.Windows.Forms.Panel()
        Me.txtDtPrevisaoEntrega = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.txt_VlFrete_NF = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.lbl_Orcamento = New System.Windows.Forms.LinkLabel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.lkb_Moeda = New System.Windows.Forms.LinkLabel()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.txtTipoOperacao = New System.Windows.Forms.TextBox()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.lblTipoOperacao = New System.Windows.Forms.Label()
        Me.btnTipoOperacao = New System.Windows.Forms.Button()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Protocolo = New System.Windows.Forms.Label()
        Me.btnFormasMultiplasPagamento = New System.Windows.Forms.Button()
        Me.ed_NFE = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ed_NrProtocoloNFE = New System.Windows.Forms.TextBox()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.lay_Produto = New System.Windows.Forms.Panel()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.lbl_Tipo_NFe = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btn_Tipo_NFe = New System.Windows.Forms.Button()
        Me.ed_Status_NFE = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Tipo_NFe = New System.Windows.Forms.TextBox()
        Me.lbl_RPS = New System.Windows.Forms.Label()
        Me.btn_SerieNF = New System.Windows.Forms.Button()
        Me.lkb_Filial = New System.Windows.Forms.LinkLabel()
        Me.lbl_SerieNF = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.txt_SerieNF = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.btnCadastroCliente = New System.Windows.Forms.Button()
        Me.lkb_Cliente = New System.Windows.Forms.LinkLabel()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lab_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAutorizou_Desconto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAutorizou_DescontoItens = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CepService1 = New dalroLor.CEP.CEPService()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnGrid.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.imgProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbValoresTotais.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PanelGeral.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.PanelVlIcms.SuspendLayout()
        Me.PanelVlIcmsSt.SuspendLayout()
        Me.PanelFcp.SuspendLayout()
        Me.PanelIpi.SuspendLayout()
        Me.PanelImpostos.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.PanelItensTalroLix.SuspendLayout()
        Me.PanelQtdeTotalTalroLix.SuspendLayout()
        Me.PanelQtdeCharuto.SuspendLayout()
        Me.PanelQtdeCigarro.SuspendLayout()
        Me.PanelQtdeBebida.SuspendLayout()
        Me.PanelQtdeFumo.SuspendLayout()
        Me.pnlItens.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlComplemento.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.pnl_Tabela_Preco.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel_DataEntrega.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.lay_Produto.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Nota, Me.btn_Visualiza, Me.ToolStripSeparator2, Me.btn_Detalhamento, Me.ToolStripSeparator3, Me.btn_CancelaNF, Me.ToolStripSeparator5, Me.btn_NFE, Me.btn_Nfe_Detalhes, Me.ToolStripSeparator4, Me.btn_Boleto, Me.ToolStripSeparator6, Me.btnConferirProdutos, Me.ToolStripSeparator7, Me.btn_Importar_Dados, Me.ToolStripSeparator10, Me.btn_Custos, Me.btn_Copiar, Me.ToolStripSeparator12, Me.btn_Historico_Alteracoes, Me.btnEnviarEDoc, Me.btnCalc})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1284, 25)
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
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ImprimirLancamentoAtual, Me.btn_ImprimirEtiquetaNF, Me.btn_ImprimirEtiquetaMateriais, Me.btn_ImprimirEtiquetaNF_Volumes, Me.btn_ImprimirFatura, Me.btn_ImprimirLaudo, Me.btn_Imprimir_Numeros_Serie, Me.ToolStripMenuItem9, Me.btn_Imprimir_Romaneio})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_ImprimirLancamentoAtual
        '
        Me.btn_ImprimirLancamentoAtual.Name = "btn_ImprimirLancamentoAtual"
        Me.btn_ImprimirLancamentoAtual.Size = New System.Drawing.Size(248, 22)
        Me.btn_ImprimirLancamentoAtual.Text = "Imprimir Lançamento Atual"
        '
        'btn_ImprimirEtiquetaNF
        '
        Me.btn_ImprimirEtiquetaNF.Name = "btn_ImprimirEtiquetaNF"
        Me.btn_ImprimirEtiquetaNF.Size = New System.Drawing.Size(248, 22)
        Me.btn_ImprimirEtiquetaNF.Text = "Imprimir Etiqueta - NF"
        '
        'btn_ImprimirEtiquetaMateriais
        '
        Me.btn_ImprimirEtiquetaMateriais.Name = "btn_ImprimirEtiquetaMateriais"
        Me.btn_ImprimirEtiquetaMateriais.Size = New System.Drawing.Size(248, 22)
        Me.btn_ImprimirEtiquetaMateriais.Text = "Imprimir Etiqueta - Materiais"
        '
        'btn_ImprimirEtiquetaNF_Volumes
        '
        Me.btn_ImprimirEtiquetaNF_Volumes.Name = "btn_ImprimirEtiquetaNF_Volumes"
        Me.btn_ImprimirEtiquetaNF_Volumes.Size = New System.Drawing.Size(248, 22)
        Me.btn_ImprimirEtiquetaNF_Volumes.Text = "Imprimir Etiqueta - NF - Volumes"
        '
        'btn_ImprimirFatura
        '
        Me.btn_ImprimirFatura.Name = "btn_ImprimirFatura"
        Me.btn_ImprimirFatura.Size = New System.Drawing.Size(248, 22)
        Me.btn_ImprimirFatura.Text = "Imprimir Fatura"
        '
        'btn_ImprimirLaudo
        '
        Me.btn_ImprimirLaudo.Name = "btn_ImprimirLaudo"
        Me.btn_ImprimirLaudo.Size = New System.Drawing.Size(248, 22)
        Me.btn_ImprimirLaudo.Text = "Imprimir Laudo"
        '
        'btn_Imprimir_Numeros_Serie
        '
        Me.btn_Imprimir_Numeros_Serie.Name = "btn_Imprimir_Numeros_Serie"
        Me.btn_Imprimir_Numeros_Serie.Size = New System.Drawing.Size(248, 22)
        Me.btn_Imprimir_Numeros_Serie.Text = "Imprimir Números de Série"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(245, 6)
        '
        'btn_Imprimir_Romaneio
        '
        Me.btn_Imprimir_Romaneio.Name = "btn_Imprimir_Romaneio"
        Me.btn_Imprimir_Romaneio.Size = New System.Drawing.Size(248, 22)
        Me.btn_Imprimir_Romaneio.Text = "Imprimir Romaneio"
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
        'btn_Nota
        '
        Me.btn_Nota.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nota.Image = CType(resources.GetObject("btn_Nota.Image"), System.Drawing.Image)
        Me.btn_Nota.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nota.Name = "btn_Nota"
        Me.btn_Nota.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nota.ToolTipText = "Gerar Nota Fiscal"
        '
        'btn_Visualiza
        '
        Me.btn_Visualiza.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Visualiza.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_VisualizarNF, Me.btn_VisualizarDanfe, Me.btn_VisualizarDanfeSimplificado})
        Me.btn_Visualiza.Image = CType(resources.GetObject("btn_Visualiza.Image"), System.Drawing.Image)
        Me.btn_Visualiza.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Visualiza.Name = "btn_Visualiza"
        Me.btn_Visualiza.Size = New System.Drawing.Size(29, 22)
        Me.btn_Visualiza.Text = "Pré Visualização de Documentos"
        '
        'btn_VisualizarNF
        '
        Me.btn_VisualizarNF.Name = "btn_VisualizarNF"
        Me.btn_VisualizarNF.Size = New System.Drawing.Size(248, 22)
        Me.btn_VisualizarNF.Text = "Pré-Visualizar NF"
        '
        'btn_VisualizarDanfe
        '
        Me.btn_VisualizarDanfe.Name = "btn_VisualizarDanfe"
        Me.btn_VisualizarDanfe.Size = New System.Drawing.Size(248, 22)
        Me.btn_VisualizarDanfe.Text = "Pré-Visualizar Danfe"
        '
        'btn_VisualizarDanfeSimplificado
        '
        Me.btn_VisualizarDanfeSimplificado.Name = "btn_VisualizarDanfeSimplificado"
        Me.btn_VisualizarDanfeSimplificado.Size = New System.Drawing.Size(248, 22)
        Me.btn_VisualizarDanfeSimplificado.Text = "Pré-Visualizar Danfe Simplificado"
        Me.btn_VisualizarDanfeSimplificado.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Parcelas, Me.btnDetalhamentoTalroLix, Me.btnCotaViajante, Me.btnConsultaCotacaoDolar, Me.btnEnviarNotaTalroLixHomologacao, Me.btnEntregaVenda, Me.btnCancelarNotaTalroLix, Me.btnReprocessarVendaTalroLix, Me.ToolStripMenuItem3, Me.btn_Integracao_Contabil, Me.ToolStripSeparator8, Me.btnDevolucaoRapida})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Detalhamento_Parcelas
        '
        Me.btn_Detalhamento_Parcelas.Name = "btn_Detalhamento_Parcelas"
        Me.btn_Detalhamento_Parcelas.Size = New System.Drawing.Size(283, 22)
        Me.btn_Detalhamento_Parcelas.Text = "Detalhamento de Pagamentos"
        Me.btn_Detalhamento_Parcelas.ToolTipText = "Lançamento Financeiro deste Lançamento"
        '
        'btnDetalhamentoTalroLix
        '
        Me.btnDetalhamentoTalroLix.Name = "btnDetalhamentoTalroLix"
        Me.btnDetalhamentoTalroLix.Size = New System.Drawing.Size(283, 22)
        Me.btnDetalhamentoTalroLix.Text = "Detalhamento TalroLix"
        Me.btnDetalhamentoTalroLix.Visible = False
        '
        'btnCotaViajante
        '
        Me.btnCotaViajante.Name = "btnCotaViajante"
        Me.btnCotaViajante.Size = New System.Drawing.Size(283, 22)
        Me.btnCotaViajante.Text = "Consulta de Cota Viajante"
        Me.btnCotaViajante.Visible = False
        '
        'btnConsultaCotacaoDolar
        '
        Me.btnConsultaCotacaoDolar.Name = "btnConsultaCotacaoDolar"
        Me.btnConsultaCotacaoDolar.Size = New System.Drawing.Size(283, 22)
        Me.btnConsultaCotacaoDolar.Text = "Consulta de Cotação Dolar"
        Me.btnConsultaCotacaoDolar.Visible = False
        '
        'btnEnviarNotaTalroLixHomologacao
        '
        Me.btnEnviarNotaTalroLixHomologacao.Name = "btnEnviarNotaTalroLixHomologacao"
        Me.btnEnviarNotaTalroLixHomologacao.Size = New System.Drawing.Size(283, 22)
        Me.btnEnviarNotaTalroLixHomologacao.Text = "Enviar Venda Homologação TalroLix"
        Me.btnEnviarNotaTalroLixHomologacao.Visible = False
        '
        'btnEntregaVenda
        '
        Me.btnEntregaVenda.Name = "btnEntregaVenda"
        Me.btnEntregaVenda.Size = New System.Drawing.Size(283, 22)
        Me.btnEntregaVenda.Text = "Entregar Venda para Viajante"
        Me.btnEntregaVenda.Visible = False
        '
        'btnCancelarNotaTalroLix
        '
        Me.btnCancelarNotaTalroLix.Name = "btnCancelarNotaTalroLix"
        Me.btnCancelarNotaTalroLix.Size = New System.Drawing.Size(283, 22)
        Me.btnCancelarNotaTalroLix.Text = "Cancelar Nota TalroLix"
        Me.btnCancelarNotaTalroLix.Visible = False
        '
        'btnReprocessarVendaTalroLix
        '
        Me.btnReprocessarVendaTalroLix.Name = "btnReprocessarVendaTalroLix"
        Me.btnReprocessarVendaTalroLix.Size = New System.Drawing.Size(283, 22)
        Me.btnReprocessarVendaTalroLix.Text = "Reprocessar Venda TalroLix"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(280, 6)
        '
        'btn_Integracao_Contabil
        '
        Me.btn_Integracao_Contabil.Name = "btn_Integracao_Contabil"
        Me.btn_Integracao_Contabil.Size = New System.Drawing.Size(283, 22)
        Me.btn_Integracao_Contabil.Text = "Integração Contábil"
        Me.btn_Integracao_Contabil.ToolTipText = "Geraçao da Integração deste Lançamento"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(280, 6)
        Me.ToolStripSeparator8.Visible = False
        '
        'btnDevolucaoRapida
        '
        Me.btnDevolucaoRapida.Name = "btnDevolucaoRapida"
        Me.btnDevolucaoRapida.Size = New System.Drawing.Size(283, 22)
        Me.btnDevolucaoRapida.Text = "Devolução Rápida"
        Me.btnDevolucaoRapida.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_CancelaNF
        '
        Me.btn_CancelaNF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_CancelaNF.Image = CType(resources.GetObject("btn_CancelaNF.Image"), System.Drawing.Image)
        Me.btn_CancelaNF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_CancelaNF.Name = "btn_CancelaNF"
        Me.btn_CancelaNF.Size = New System.Drawing.Size(23, 22)
        Me.btn_CancelaNF.ToolTipText = "Cancelar Nota Fiscal"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_NFE
        '
        Me.btn_NFE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_NFE.Image = CType(resources.GetObject("btn_NFE.Image"), System.Drawing.Image)
        Me.btn_NFE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_NFE.Name = "btn_NFE"
        Me.btn_NFE.Size = New System.Drawing.Size(23, 22)
        Me.btn_NFE.ToolTipText = "Transmitir Nota Fiscal Eletrônica NF-e"
        '
        'btn_Nfe_Detalhes
        '
        Me.btn_Nfe_Detalhes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nfe_Detalhes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ConsultaNFE, Me.btn_Consulta_ReciboNFE, Me.btn_Carta_Correcao_Eletronica, Me.btn_NFe_VisualizarXML, Me.btn_NFe_ReEnviar_XML_Cancelamento})
        Me.btn_Nfe_Detalhes.Image = CType(resources.GetObject("btn_Nfe_Detalhes.Image"), System.Drawing.Image)
        Me.btn_Nfe_Detalhes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nfe_Detalhes.Name = "btn_Nfe_Detalhes"
        Me.btn_Nfe_Detalhes.Size = New System.Drawing.Size(29, 22)
        Me.btn_Nfe_Detalhes.ToolTipText = "Detalhamento"
        '
        'btn_ConsultaNFE
        '
        Me.btn_ConsultaNFE.Name = "btn_ConsultaNFE"
        Me.btn_ConsultaNFE.Size = New System.Drawing.Size(260, 22)
        Me.btn_ConsultaNFE.Text = "NF-e Consulta OnLine"
        '
        'btn_Consulta_ReciboNFE
        '
        Me.btn_Consulta_ReciboNFE.Name = "btn_Consulta_ReciboNFE"
        Me.btn_Consulta_ReciboNFE.Size = New System.Drawing.Size(260, 22)
        Me.btn_Consulta_ReciboNFE.Text = "NF-e Consulta Status"
        '
        'btn_Carta_Correcao_Eletronica
        '
        Me.btn_Carta_Correcao_Eletronica.Name = "btn_Carta_Correcao_Eletronica"
        Me.btn_Carta_Correcao_Eletronica.Size = New System.Drawing.Size(260, 22)
        Me.btn_Carta_Correcao_Eletronica.Text = "Carta de Correção Eletrônica CC-e"
        '
        'btn_NFe_VisualizarXML
        '
        Me.btn_NFe_VisualizarXML.Name = "btn_NFe_VisualizarXML"
        Me.btn_NFe_VisualizarXML.Size = New System.Drawing.Size(260, 22)
        Me.btn_NFe_VisualizarXML.Text = "NF-e Visualizar XML"
        '
        'btn_NFe_ReEnviar_XML_Cancelamento
        '
        Me.btn_NFe_ReEnviar_XML_Cancelamento.Name = "btn_NFe_ReEnviar_XML_Cancelamento"
        Me.btn_NFe_ReEnviar_XML_Cancelamento.Size = New System.Drawing.Size(260, 22)
        Me.btn_NFe_ReEnviar_XML_Cancelamento.Text = "NF-e Re-Enviar XML Cancelamento"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Boleto
        '
        Me.btn_Boleto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Boleto.Image = CType(resources.GetObject("btn_Boleto.Image"), System.Drawing.Image)
        Me.btn_Boleto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Boleto.Name = "btn_Boleto"
        Me.btn_Boleto.Size = New System.Drawing.Size(23, 22)
        Me.btn_Boleto.ToolTipText = "Imprimir Boletos"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btnConferirProdutos
        '
        Me.btnConferirProdutos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConferirProdutos.Image = CType(resources.GetObject("btnConferirProdutos.Image"), System.Drawing.Image)
        Me.btnConferirProdutos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConferirProdutos.Name = "btnConferirProdutos"
        Me.btnConferirProdutos.Size = New System.Drawing.Size(23, 22)
        Me.btnConferirProdutos.ToolTipText = "Conferir Produtos"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Importar_Dados
        '
        Me.btn_Importar_Dados.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Dados.Image = CType(resources.GetObject("btn_Importar_Dados.Image"), System.Drawing.Image)
        Me.btn_Importar_Dados.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Dados.Name = "btn_Importar_Dados"
        Me.btn_Importar_Dados.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_Dados.ToolTipText = "Importar Dados"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Custos
        '
        Me.btn_Custos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Custos.Image = CType(resources.GetObject("btn_Custos.Image"), System.Drawing.Image)
        Me.btn_Custos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Custos.Name = "btn_Custos"
        Me.btn_Custos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Custos.Text = "Desdobramento de Custos"
        '
        'btn_Copiar
        '
        Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
        Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copiar.Name = "btn_Copiar"
        Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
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
        'btnEnviarEDoc
        '
        Me.btnEnviarEDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnviarEDoc.Image = CType(resources.GetObject("btnEnviarEDoc.Image"), System.Drawing.Image)
        Me.btnEnviarEDoc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEnviarEDoc.Name = "btnEnviarEDoc"
        Me.btnEnviarEDoc.Size = New System.Drawing.Size(23, 22)
        Me.btnEnviarEDoc.Text = "Enviar Relatório e-Doc"
        '
        'btnCalc
        '
        Me.btnCalc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCalc.Enabled = False
        Me.btnCalc.Image = CType(resources.GetObject("btnCalc.Image"), System.Drawing.Image)
        Me.btnCalc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCalc.Name = "btnCalc"
        Me.btnCalc.Size = New System.Drawing.Size(23, 22)
        Me.btnCalc.Text = "Calc"
        Me.btnCalc.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(72, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Tag = ""
        Me.Label1.Text = "Lançamento"
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(306, 30)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Cliente.TabIndex = 5
        Me.lbl_Cliente.Tag = ""
        Me.lbl_Cliente.Text = "CLIENTE"
        '
        'btn_Cliente
        '
        Me.btn_Cliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cliente.Location = New System.Drawing.Point(250, 24)
        Me.btn_Cliente.Name = "btn_Cliente"
        Me.btn_Cliente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cliente.TabIndex = 4
        Me.btn_Cliente.TabStop = False
        Me.btn_Cliente.Tag = ""
        Me.btn_Cliente.Text = "..."
        Me.btn_Cliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cliente.UseVisualStyleBackColor = True
        '
        'txt_Cliente
        '
        Me.txt_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cliente.Location = New System.Drawing.Point(167, 25)
        Me.txt_Cliente.Name = "txt_Cliente"
        Me.txt_Cliente.Size = New System.Drawing.Size(83, 21)
        Me.txt_Cliente.TabIndex = 2
        Me.txt_Cliente.Tag = ""
        Me.txt_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(283, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 36
        Me.Label6.Tag = ""
        Me.Label6.Text = "Documento Fiscal"
        '
        'ed_Documento
        '
        Me.ed_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Documento.Location = New System.Drawing.Point(395, 3)
        Me.ed_Documento.Name = "ed_Documento"
        Me.ed_Documento.Size = New System.Drawing.Size(82, 21)
        Me.ed_Documento.TabIndex = 8
        Me.ed_Documento.TabStop = False
        Me.ed_Documento.Tag = ""
        Me.ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(278, 4)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 10
        Me.lbl_FrPagto.Tag = "tag_FormaPagamento"
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(227, -1)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 10
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Tag = "tag_FormaPagamento"
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(167, 0)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 10
        Me.txt_FrPagto.Tag = "tag_FormaPagamento"
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VlDesconto
        '
        Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto.Location = New System.Drawing.Point(167, 0)
        Me.txt_VlDesconto.Name = "txt_VlDesconto"
        Me.txt_VlDesconto.Size = New System.Drawing.Size(84, 21)
        Me.txt_VlDesconto.TabIndex = 18
        Me.txt_VlDesconto.Tag = "tag_vldesconto_Simplificado"
        Me.txt_VlDesconto.Text = "0,00"
        Me.txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlOutras
        '
        Me.txt_VlOutras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlOutras.Location = New System.Drawing.Point(167, 0)
        Me.txt_VlOutras.Name = "txt_VlOutras"
        Me.txt_VlOutras.Size = New System.Drawing.Size(84, 21)
        Me.txt_VlOutras.TabIndex = 19
        Me.txt_VlOutras.Tag = "tag_vloutras_Simplificado"
        Me.txt_VlOutras.Text = "0,00"
        Me.txt_VlOutras.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(69, 4)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(78, 13)
        Me.Label34.TabIndex = 74
        Me.Label34.Tag = "tag_vloutras_Simplificado"
        Me.Label34.Text = "Outros Valores"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(68, 4)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(79, 13)
        Me.Label30.TabIndex = 79
        Me.Label30.Tag = "tag_vldesconto_Simplificado"
        Me.Label30.Text = "Valor Desconto"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(64, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 80
        Me.Label12.Tag = "tag_DataEmissao_Simplificado"
        Me.Label12.Text = "Data Emissão"
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(616, 7)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 10
        Me.lbl_Status.Tag = ""
        Me.lbl_Status.Text = "STATUS"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(506, 7)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 13)
        Me.Label24.TabIndex = 93
        Me.Label24.Tag = ""
        Me.Label24.Text = "Status"
        '
        'ed_Status
        '
        Me.ed_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Status.Location = New System.Drawing.Point(556, 3)
        Me.ed_Status.Name = "ed_Status"
        Me.ed_Status.Size = New System.Drawing.Size(60, 21)
        Me.ed_Status.TabIndex = 6
        Me.ed_Status.TabStop = False
        Me.ed_Status.Tag = ""
        Me.ed_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao
        '
        Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao.Location = New System.Drawing.Point(167, 0)
        Me.txt_DtEmissao.Name = "txt_DtEmissao"
        Me.txt_DtEmissao.Size = New System.Drawing.Size(84, 21)
        Me.txt_DtEmissao.TabIndex = 12
        Me.txt_DtEmissao.Tag = "tag_DataEmissao_Simplificado"
        Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 15)
        Me.pnl_Principal.Controls.Add(Me.pnGrid)
        Me.pnl_Principal.Controls.Add(Me.pnlItens)
        Me.pnl_Principal.Controls.Add(Me.pnlComplemento)
        Me.pnl_Principal.Controls.Add(Me.Panel41)
        Me.pnl_Principal.Controls.Add(Me.Panel34)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tabela_Preco)
        Me.pnl_Principal.Controls.Add(Me.Panel36)
        Me.pnl_Principal.Controls.Add(Me.Panel_DataEntrega)
        Me.pnl_Principal.Controls.Add(Me.Panel30)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.lay_Produto)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1284, 938)
        Me.pnl_Principal.TabIndex = 0
        '
        'pnGrid
        '
        Me.pnGrid.Controls.Add(Me.Panel2)
        Me.pnGrid.Controls.Add(Me.gbValoresTotais)
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 451)
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.Size = New System.Drawing.Size(1284, 487)
        Me.pnGrid.TabIndex = 90
        Me.pnGrid.Tag = ""
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.dgv_Detalhamento)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.MinimumSize = New System.Drawing.Size(1000, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1284, 317)
        Me.Panel2.TabIndex = 192
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.ColumnHeadersHeight = 29
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_ID, Me.CD_MATERIAL, Me.CD_INTELIGENTE, Me.DS_MATERIAL, Me.DS_UNIDADE, Me.NR_QUANTIDADE, Me.Volume, Me.VL_UNITARIO, Me.VL_DESCONTO_ITEM, Me.PERCENTUALDESCONTO, Me.VL_TOTAL, Me.VL_TOTAL_MOEDA, Me.btnExcluirItem})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(164, 0)
        Me.dgv_Detalhamento.MinimumSize = New System.Drawing.Size(1000, 0)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidth = 51
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle29
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1120, 317)
        Me.dgv_Detalhamento.TabIndex = 87
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle19
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.MinimumWidth = 6
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.MinimumWidth = 6
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 64
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle20
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.MinimumWidth = 6
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 80
        '
        'CD_INTELIGENTE
        '
        Me.CD_INTELIGENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_INTELIGENTE.DataPropertyName = "CD_INTELIGENTE"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_INTELIGENTE.DefaultCellStyle = DataGridViewCellStyle21
        Me.CD_INTELIGENTE.HeaderText = "Cód. Inteligente"
        Me.CD_INTELIGENTE.Name = "CD_INTELIGENTE"
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.Format = "d"
        DataGridViewCellStyle22.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle22
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.MinimumWidth = 200
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        Me.DS_UNIDADE.HeaderText = "UN"
        Me.DS_UNIDADE.MinimumWidth = 6
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.Width = 35
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "N5"
        DataGridViewCellStyle23.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle23
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.MaxInputLength = 13
        Me.NR_QUANTIDADE.MinimumWidth = 6
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 66
        '
        'Volume
        '
        Me.Volume.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Volume.DataPropertyName = "NR_CAPACIDADE"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "N3"
        Me.Volume.DefaultCellStyle = DataGridViewCellStyle24
        Me.Volume.HeaderText = "Volume"
        Me.Volume.MaxInputLength = 5
        Me.Volume.MinimumWidth = 6
        Me.Volume.Name = "Volume"
        Me.Volume.Width = 66
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Format = "N5"
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle25
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.MaxInputLength = 12
        Me.VL_UNITARIO.MinimumWidth = 90
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.Width = 90
        '
        'VL_DESCONTO_ITEM
        '
        Me.VL_DESCONTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_ITEM.DataPropertyName = "VL_DESCONTO_ITEM"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_DESCONTO_ITEM.DefaultCellStyle = DataGridViewCellStyle26
        Me.VL_DESCONTO_ITEM.HeaderText = "Vl. Desc"
        Me.VL_DESCONTO_ITEM.MinimumWidth = 6
        Me.VL_DESCONTO_ITEM.Name = "VL_DESCONTO_ITEM"
        Me.VL_DESCONTO_ITEM.Width = 66
        '
        'PERCENTUALDESCONTO
        '
        Me.PERCENTUALDESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PERCENTUALDESCONTO.DataPropertyName = "PR_DESCONTO"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PERCENTUALDESCONTO.DefaultCellStyle = DataGridViewCellStyle27
        Me.PERCENTUALDESCONTO.HeaderText = "Desc.(%)"
        Me.PERCENTUALDESCONTO.MinimumWidth = 6
        Me.PERCENTUALDESCONTO.Name = "PERCENTUALDESCONTO"
        Me.PERCENTUALDESCONTO.Width = 66
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle28
        Me.VL_TOTAL.HeaderText = "Vl. Total Líquido"
        Me.VL_TOTAL.MaxInputLength = 12
        Me.VL_TOTAL.MinimumWidth = 90
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.Width = 90
        '
        'VL_TOTAL_MOEDA
        '
        Me.VL_TOTAL_MOEDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_MOEDA.DataPropertyName = "VL_TOTAL_MOEDA"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.Format = "N2"
        Me.VL_TOTAL_MOEDA.DefaultCellStyle = DataGridViewCellStyle30
        Me.VL_TOTAL_MOEDA.HeaderText = "Vl. Total Moeda"
        Me.VL_TOTAL_MOEDA.MaxInputLength = 12
        Me.VL_TOTAL_MOEDA.MinimumWidth = 90
        Me.VL_TOTAL_MOEDA.Name = "VL_TOTAL_MOEDA"
        Me.VL_TOTAL_MOEDA.Width = 90
        '
        'btnExcluirItem
        '
        Me.btnExcluirItem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.btnExcluirItem.DataPropertyName = "ExcluirItem"
        Me.btnExcluirItem.HeaderText = ""
        Me.btnExcluirItem.MinimumWidth = 70
        Me.btnExcluirItem.Name = "btnExcluirItem"
        Me.btnExcluirItem.Width = 70
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.imgProduto)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(164, 317)
        Me.Panel1.TabIndex = 191
        '
        'imgProduto
        '
        Me.imgProduto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgProduto.Location = New System.Drawing.Point(0, 0)
        Me.imgProduto.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.imgProduto.Name = "imgProduto"
        Me.imgProduto.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.imgProduto.Size = New System.Drawing.Size(164, 317)
        Me.imgProduto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgProduto.TabIndex = 190
        Me.imgProduto.TabStop = False
        '
        'gbValoresTotais
        '
        Me.gbValoresTotais.Controls.Add(Me.txtVolumeSaldoCota)
        Me.gbValoresTotais.Controls.Add(Me.Label28)
        Me.gbValoresTotais.Controls.Add(Me.txtSaldoCota)
        Me.gbValoresTotais.Controls.Add(Me.Label27)
        Me.gbValoresTotais.Controls.Add(Me.Label26)
        Me.gbValoresTotais.Controls.Add(Me.Label23)
        Me.gbValoresTotais.Controls.Add(Me.ed_vlTotalNf)
        Me.gbValoresTotais.Controls.Add(Me.ed_TotalMoeda)
        Me.gbValoresTotais.Controls.Add(Me.Label4)
        Me.gbValoresTotais.Controls.Add(Me.Label7)
        Me.gbValoresTotais.Controls.Add(Me.Panel3)
        Me.gbValoresTotais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gbValoresTotais.Location = New System.Drawing.Point(0, 317)
        Me.gbValoresTotais.Name = "gbValoresTotais"
        Me.gbValoresTotais.Size = New System.Drawing.Size(1284, 170)
        Me.gbValoresTotais.TabIndex = 80
        Me.gbValoresTotais.TabStop = False
        Me.gbValoresTotais.Text = "Valores Totais"
        '
        'txtVolumeSaldoCota
        '
        Me.txtVolumeSaldoCota.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVolumeSaldoCota.Enabled = False
        Me.txtVolumeSaldoCota.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVolumeSaldoCota.Location = New System.Drawing.Point(752, 121)
        Me.txtVolumeSaldoCota.Multiline = True
        Me.txtVolumeSaldoCota.Name = "txtVolumeSaldoCota"
        Me.txtVolumeSaldoCota.Size = New System.Drawing.Size(104, 31)
        Me.txtVolumeSaldoCota.TabIndex = 93
        Me.txtVolumeSaldoCota.Tag = ""
        Me.txtVolumeSaldoCota.Text = "0,00"
        Me.txtVolumeSaldoCota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(746, 105)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(112, 13)
        Me.Label28.TabIndex = 92
        Me.Label28.Tag = ""
        Me.Label28.Text = "Volume Saldo Cota"
        '
        'txtSaldoCota
        '
        Me.txtSaldoCota.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaldoCota.Enabled = False
        Me.txtSaldoCota.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaldoCota.Location = New System.Drawing.Point(626, 121)
        Me.txtSaldoCota.Multiline = True
        Me.txtSaldoCota.Name = "txtSaldoCota"
        Me.txtSaldoCota.Size = New System.Drawing.Size(104, 31)
        Me.txtSaldoCota.TabIndex = 91
        Me.txtSaldoCota.Tag = ""
        Me.txtSaldoCota.Text = "0,00"
        Me.txtSaldoCota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(633, 105)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(99, 13)
        Me.Label27.TabIndex = 90
        Me.Label27.Tag = ""
        Me.Label27.Text = "Valor Saldo Cota"
        '
        'Label26
        '
        Me.Label26.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Bold)
        Me.Label26.Location = New System.Drawing.Point(1095, 114)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(34, 36)
        Me.Label26.TabIndex = 89
        Me.Label26.Text = "$"
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Bold)
        Me.Label23.Location = New System.Drawing.Point(872, 114)
        Me.Label23.Margin = New System.Windows.Forms.Padding(10, 0, 3, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(56, 36)
        Me.Label23.TabIndex = 88
        Me.Label23.Text = "R$"
        '
        'ed_vlTotalNf
        '
        Me.ed_vlTotalNf.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ed_vlTotalNf.BackColor = System.Drawing.SystemColors.Window
        Me.ed_vlTotalNf.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_vlTotalNf.Location = New System.Drawing.Point(931, 112)
        Me.ed_vlTotalNf.Name = "ed_vlTotalNf"
        Me.ed_vlTotalNf.Size = New System.Drawing.Size(149, 40)
        Me.ed_vlTotalNf.TabIndex = 83
        Me.ed_vlTotalNf.Text = "0,00"
        Me.ed_vlTotalNf.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_TotalMoeda
        '
        Me.ed_TotalMoeda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ed_TotalMoeda.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalMoeda.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalMoeda.Location = New System.Drawing.Point(1132, 112)
        Me.ed_TotalMoeda.Name = "ed_TotalMoeda"
        Me.ed_TotalMoeda.Size = New System.Drawing.Size(149, 40)
        Me.ed_TotalMoeda.TabIndex = 83
        Me.ed_TotalMoeda.Text = "0,00"
        Me.ed_TotalMoeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(1024, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 19)
        Me.Label4.TabIndex = 84
        Me.Label4.Text = "Total"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(1170, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 19)
        Me.Label7.TabIndex = 84
        Me.Label7.Text = "Total Moeda"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel3.AutoSize = True
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.PanelGeral)
        Me.Panel3.Controls.Add(Me.PanelImpostos)
        Me.Panel3.Controls.Add(Me.PanelItensTalroLix)
        Me.Panel3.Location = New System.Drawing.Point(6, 14)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1067, 144)
        Me.Panel3.TabIndex = 105
        '
        'PanelGeral
        '
        Me.PanelGeral.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelGeral.BackColor = System.Drawing.Color.Transparent
        Me.PanelGeral.Controls.Add(Me.Panel6)
        Me.PanelGeral.Controls.Add(Me.Panel5)
        Me.PanelGeral.Controls.Add(Me.Panel4)
        Me.PanelGeral.Controls.Add(Me.Panel7)
        Me.PanelGeral.Controls.Add(Me.PanelVlIcms)
        Me.PanelGeral.Controls.Add(Me.PanelVlIcmsSt)
        Me.PanelGeral.Controls.Add(Me.PanelFcp)
        Me.PanelGeral.Controls.Add(Me.PanelIpi)
        Me.PanelGeral.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelGeral.Location = New System.Drawing.Point(0, 0)
        Me.PanelGeral.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelGeral.Name = "PanelGeral"
        Me.PanelGeral.Size = New System.Drawing.Size(1067, 46)
        Me.PanelGeral.TabIndex = 105
        '
        'Panel6
        '
        Me.Panel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel6.BackColor = System.Drawing.SystemColors.Control
        Me.Panel6.Controls.Add(Me.Label14)
        Me.Panel6.Controls.Add(Me.ed_Item)
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(44, 46)
        Me.Panel6.TabIndex = 107
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(3, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 84
        Me.Label14.Text = "Itens"
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(3, 16)
        Me.ed_Item.Margin = New System.Windows.Forms.Padding(0)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(35, 21)
        Me.ed_Item.TabIndex = 83
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.Control
        Me.Panel5.Controls.Add(Me.Label29)
        Me.Panel5.Controls.Add(Me.ed_TotalVl_Produtos)
        Me.Panel5.Location = New System.Drawing.Point(44, 0)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(93, 46)
        Me.Panel5.TabIndex = 108
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(3, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(50, 13)
        Me.Label29.TabIndex = 84
        Me.Label29.Text = "Produtos"
        '
        'ed_TotalVl_Produtos
        '
        Me.ed_TotalVl_Produtos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Produtos.Location = New System.Drawing.Point(3, 16)
        Me.ed_TotalVl_Produtos.Margin = New System.Windows.Forms.Padding(0)
        Me.ed_TotalVl_Produtos.Name = "ed_TotalVl_Produtos"
        Me.ed_TotalVl_Produtos.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_Produtos.TabIndex = 83
        Me.ed_TotalVl_Produtos.Text = "0,00"
        Me.ed_TotalVl_Produtos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Controls.Add(Me.ed_DescTotal)
        Me.Panel4.Location = New System.Drawing.Point(137, 0)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(93, 46)
        Me.Panel4.TabIndex = 106
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(3, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 13)
        Me.Label15.TabIndex = 84
        Me.Label15.Text = "Desc. Itens"
        '
        'ed_DescTotal
        '
        Me.ed_DescTotal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DescTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DescTotal.Location = New System.Drawing.Point(3, 16)
        Me.ed_DescTotal.Name = "ed_DescTotal"
        Me.ed_DescTotal.Size = New System.Drawing.Size(86, 21)
        Me.ed_DescTotal.TabIndex = 83
        Me.ed_DescTotal.Text = "0,00"
        Me.ed_DescTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.SystemColors.Control
        Me.Panel7.Controls.Add(Me.Label25)
        Me.Panel7.Controls.Add(Me.ed_TotalVolumes)
        Me.Panel7.Location = New System.Drawing.Point(230, 0)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(93, 46)
        Me.Panel7.TabIndex = 109
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(3, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(73, 13)
        Me.Label25.TabIndex = 87
        Me.Label25.Text = "Total Volumes"
        '
        'ed_TotalVolumes
        '
        Me.ed_TotalVolumes.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVolumes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVolumes.Location = New System.Drawing.Point(3, 16)
        Me.ed_TotalVolumes.Name = "ed_TotalVolumes"
        Me.ed_TotalVolumes.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVolumes.TabIndex = 83
        Me.ed_TotalVolumes.Text = "0,00"
        Me.ed_TotalVolumes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelVlIcms
        '
        Me.PanelVlIcms.BackColor = System.Drawing.SystemColors.Control
        Me.PanelVlIcms.Controls.Add(Me.Label17)
        Me.PanelVlIcms.Controls.Add(Me.ed_Icms)
        Me.PanelVlIcms.Location = New System.Drawing.Point(323, 0)
        Me.PanelVlIcms.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelVlIcms.Name = "PanelVlIcms"
        Me.PanelVlIcms.Size = New System.Drawing.Size(93, 46)
        Me.PanelVlIcms.TabIndex = 110
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(3, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 13)
        Me.Label17.TabIndex = 87
        Me.Label17.Text = "Vl. ICMS"
        '
        'ed_Icms
        '
        Me.ed_Icms.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Icms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Icms.Location = New System.Drawing.Point(3, 16)
        Me.ed_Icms.Name = "ed_Icms"
        Me.ed_Icms.Size = New System.Drawing.Size(86, 21)
        Me.ed_Icms.TabIndex = 83
        Me.ed_Icms.Text = "0,00"
        Me.ed_Icms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelVlIcmsSt
        '
        Me.PanelVlIcmsSt.BackColor = System.Drawing.SystemColors.Control
        Me.PanelVlIcmsSt.Controls.Add(Me.Label18)
        Me.PanelVlIcmsSt.Controls.Add(Me.ed_icmsSt)
        Me.PanelVlIcmsSt.Location = New System.Drawing.Point(416, 0)
        Me.PanelVlIcmsSt.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelVlIcmsSt.Name = "PanelVlIcmsSt"
        Me.PanelVlIcmsSt.Size = New System.Drawing.Size(93, 46)
        Me.PanelVlIcmsSt.TabIndex = 111
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(3, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(62, 13)
        Me.Label18.TabIndex = 87
        Me.Label18.Text = "Vl. ICMS ST"
        '
        'ed_icmsSt
        '
        Me.ed_icmsSt.BackColor = System.Drawing.SystemColors.Window
        Me.ed_icmsSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_icmsSt.Location = New System.Drawing.Point(3, 16)
        Me.ed_icmsSt.Name = "ed_icmsSt"
        Me.ed_icmsSt.Size = New System.Drawing.Size(86, 21)
        Me.ed_icmsSt.TabIndex = 83
        Me.ed_icmsSt.Text = "0,00"
        Me.ed_icmsSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelFcp
        '
        Me.PanelFcp.BackColor = System.Drawing.SystemColors.Control
        Me.PanelFcp.Controls.Add(Me.Label19)
        Me.PanelFcp.Controls.Add(Me.ed_fcpSt)
        Me.PanelFcp.Location = New System.Drawing.Point(509, 0)
        Me.PanelFcp.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFcp.Name = "PanelFcp"
        Me.PanelFcp.Size = New System.Drawing.Size(93, 46)
        Me.PanelFcp.TabIndex = 112
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(3, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 13)
        Me.Label19.TabIndex = 87
        Me.Label19.Text = "Vl. FCP ST"
        '
        'ed_fcpSt
        '
        Me.ed_fcpSt.BackColor = System.Drawing.SystemColors.Window
        Me.ed_fcpSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_fcpSt.Location = New System.Drawing.Point(3, 16)
        Me.ed_fcpSt.Name = "ed_fcpSt"
        Me.ed_fcpSt.Size = New System.Drawing.Size(86, 21)
        Me.ed_fcpSt.TabIndex = 83
        Me.ed_fcpSt.Text = "0,00"
        Me.ed_fcpSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelIpi
        '
        Me.PanelIpi.BackColor = System.Drawing.SystemColors.Control
        Me.PanelIpi.Controls.Add(Me.Label22)
        Me.PanelIpi.Controls.Add(Me.ed_ipi)
        Me.PanelIpi.Location = New System.Drawing.Point(602, 0)
        Me.PanelIpi.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelIpi.Name = "PanelIpi"
        Me.PanelIpi.Size = New System.Drawing.Size(93, 46)
        Me.PanelIpi.TabIndex = 113
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(3, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(36, 13)
        Me.Label22.TabIndex = 87
        Me.Label22.Text = "Vl. IPI"
        '
        'ed_ipi
        '
        Me.ed_ipi.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ipi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ipi.Location = New System.Drawing.Point(3, 16)
        Me.ed_ipi.Name = "ed_ipi"
        Me.ed_ipi.Size = New System.Drawing.Size(86, 21)
        Me.ed_ipi.TabIndex = 83
        Me.ed_ipi.Text = "0,00"
        Me.ed_ipi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelImpostos
        '
        Me.PanelImpostos.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelImpostos.BackColor = System.Drawing.Color.Transparent
        Me.PanelImpostos.Controls.Add(Me.Panel8)
        Me.PanelImpostos.Controls.Add(Me.Panel9)
        Me.PanelImpostos.Controls.Add(Me.Panel13)
        Me.PanelImpostos.Controls.Add(Me.Panel14)
        Me.PanelImpostos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelImpostos.Location = New System.Drawing.Point(0, 46)
        Me.PanelImpostos.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelImpostos.Name = "PanelImpostos"
        Me.PanelImpostos.Size = New System.Drawing.Size(1067, 46)
        Me.PanelImpostos.TabIndex = 102
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.SystemColors.Control
        Me.Panel8.Controls.Add(Me.Label32)
        Me.Panel8.Controls.Add(Me.ed_ValorImpostoSeletivo)
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(93, 46)
        Me.Panel8.TabIndex = 108
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(3, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(85, 13)
        Me.Label32.TabIndex = 87
        Me.Label32.Text = "Vl. Imp. Seletivo"
        '
        'ed_ValorImpostoSeletivo
        '
        Me.ed_ValorImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorImpostoSeletivo.Location = New System.Drawing.Point(3, 16)
        Me.ed_ValorImpostoSeletivo.Name = "ed_ValorImpostoSeletivo"
        Me.ed_ValorImpostoSeletivo.Size = New System.Drawing.Size(86, 21)
        Me.ed_ValorImpostoSeletivo.TabIndex = 83
        Me.ed_ValorImpostoSeletivo.Text = "0,00"
        Me.ed_ValorImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.SystemColors.Control
        Me.Panel9.Controls.Add(Me.Label33)
        Me.Panel9.Controls.Add(Me.ed_ValorIbsMunicipal)
        Me.Panel9.Location = New System.Drawing.Point(93, 0)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(93, 46)
        Me.Panel9.TabIndex = 109
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(3, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(84, 13)
        Me.Label33.TabIndex = 87
        Me.Label33.Text = "Vl. IBS Municipal"
        '
        'ed_ValorIbsMunicipal
        '
        Me.ed_ValorIbsMunicipal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsMunicipal.Location = New System.Drawing.Point(3, 16)
        Me.ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
        Me.ed_ValorIbsMunicipal.Size = New System.Drawing.Size(86, 21)
        Me.ed_ValorIbsMunicipal.TabIndex = 83
        Me.ed_ValorIbsMunicipal.Text = "0,00"
        Me.ed_ValorIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.SystemColors.Control
        Me.Panel13.Controls.Add(Me.Label36)
        Me.Panel13.Controls.Add(Me.ed_ValorIbsEstadual)
        Me.Panel13.Location = New System.Drawing.Point(186, 0)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(93, 46)
        Me.Panel13.TabIndex = 110
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(3, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(82, 13)
        Me.Label36.TabIndex = 87
        Me.Label36.Text = "Vl. IBS Estadual"
        '
        'ed_ValorIbsEstadual
        '
        Me.ed_ValorIbsEstadual.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsEstadual.Location = New System.Drawing.Point(3, 16)
        Me.ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
        Me.ed_ValorIbsEstadual.Size = New System.Drawing.Size(86, 21)
        Me.ed_ValorIbsEstadual.TabIndex = 83
        Me.ed_ValorIbsEstadual.Text = "0,00"
        Me.ed_ValorIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.SystemColors.Control
        Me.Panel14.Controls.Add(Me.Label37)
        Me.Panel14.Controls.Add(Me.ed_ValorCbs)
        Me.Panel14.Location = New System.Drawing.Point(279, 0)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(93, 46)
        Me.Panel14.TabIndex = 111
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(3, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(41, 13)
        Me.Label37.TabIndex = 87
        Me.Label37.Text = "Vl. CBS"
        '
        'ed_ValorCbs
        '
        Me.ed_ValorCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorCbs.Location = New System.Drawing.Point(3, 16)
        Me.ed_ValorCbs.Name = "ed_ValorCbs"
        Me.ed_ValorCbs.Size = New System.Drawing.Size(86, 21)
        Me.ed_ValorCbs.TabIndex = 83
        Me.ed_ValorCbs.Text = "0,00"
        Me.ed_ValorCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelItensTalroLix
        '
        Me.PanelItensTalroLix.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelItensTalroLix.BackColor = System.Drawing.Color.Transparent
        Me.PanelItensTalroLix.Controls.Add(Me.PanelQtdeTotalTalroLix)
        Me.PanelItensTalroLix.Controls.Add(Me.PanelQtdeCharuto)
        Me.PanelItensTalroLix.Controls.Add(Me.PanelQtdeCigarro)
        Me.PanelItensTalroLix.Controls.Add(Me.PanelQtdeBebida)
        Me.PanelItensTalroLix.Controls.Add(Me.PanelQtdeFumo)
        Me.PanelItensTalroLix.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelItensTalroLix.Location = New System.Drawing.Point(0, 92)
        Me.PanelItensTalroLix.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelItensTalroLix.Name = "PanelItensTalroLix"
        Me.PanelItensTalroLix.Size = New System.Drawing.Size(1067, 52)
        Me.PanelItensTalroLix.TabIndex = 104
        '
        'PanelQtdeTotalTalroLix
        '
        Me.PanelQtdeTotalTalroLix.BackColor = System.Drawing.SystemColors.Control
        Me.PanelQtdeTotalTalroLix.Controls.Add(Me.Label13)
        Me.PanelQtdeTotalTalroLix.Controls.Add(Me.txt_QtdTotalTalroLix)
        Me.PanelQtdeTotalTalroLix.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelQtdeTotalTalroLix.Location = New System.Drawing.Point(0, 0)
        Me.PanelQtdeTotalTalroLix.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelQtdeTotalTalroLix.Name = "PanelQtdeTotalTalroLix"
        Me.PanelQtdeTotalTalroLix.Size = New System.Drawing.Size(93, 46)
        Me.PanelQtdeTotalTalroLix.TabIndex = 103
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 13)
        Me.Label13.TabIndex = 84
        Me.Label13.Text = "Qtde Itens"
        '
        'txt_QtdTotalTalroLix
        '
        Me.txt_QtdTotalTalroLix.BackColor = System.Drawing.SystemColors.Window
        Me.txt_QtdTotalTalroLix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_QtdTotalTalroLix.Location = New System.Drawing.Point(4, 16)
        Me.txt_QtdTotalTalroLix.Name = "txt_QtdTotalTalroLix"
        Me.txt_QtdTotalTalroLix.Size = New System.Drawing.Size(86, 21)
        Me.txt_QtdTotalTalroLix.TabIndex = 83
        Me.txt_QtdTotalTalroLix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelQtdeCharuto
        '
        Me.PanelQtdeCharuto.BackColor = System.Drawing.SystemColors.Control
        Me.PanelQtdeCharuto.Controls.Add(Me.LabelQtdCharuto)
        Me.PanelQtdeCharuto.Controls.Add(Me.txt_QtdCharuto)
        Me.PanelQtdeCharuto.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelQtdeCharuto.Location = New System.Drawing.Point(93, 0)
        Me.PanelQtdeCharuto.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelQtdeCharuto.Name = "PanelQtdeCharuto"
        Me.PanelQtdeCharuto.Size = New System.Drawing.Size(93, 46)
        Me.PanelQtdeCharuto.TabIndex = 111
        '
        'LabelQtdCharuto
        '
        Me.LabelQtdCharuto.AutoSize = True
        Me.LabelQtdCharuto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelQtdCharuto.Location = New System.Drawing.Point(3, 0)
        Me.LabelQtdCharuto.Name = "LabelQtdCharuto"
        Me.LabelQtdCharuto.Size = New System.Drawing.Size(77, 13)
        Me.LabelQtdCharuto.TabIndex = 99
        Me.LabelQtdCharuto.Text = "Qtde. Charuto"
        '
        'txt_QtdCharuto
        '
        Me.txt_QtdCharuto.BackColor = System.Drawing.SystemColors.Window
        Me.txt_QtdCharuto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_QtdCharuto.Location = New System.Drawing.Point(3, 16)
        Me.txt_QtdCharuto.Name = "txt_QtdCharuto"
        Me.txt_QtdCharuto.Size = New System.Drawing.Size(86, 21)
        Me.txt_QtdCharuto.TabIndex = 98
        Me.txt_QtdCharuto.Text = "0,00"
        Me.txt_QtdCharuto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelQtdeCigarro
        '
        Me.PanelQtdeCigarro.BackColor = System.Drawing.SystemColors.Control
        Me.PanelQtdeCigarro.Controls.Add(Me.LabelQtdCigarro)
        Me.PanelQtdeCigarro.Controls.Add(Me.txt_QtdCigarro)
        Me.PanelQtdeCigarro.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelQtdeCigarro.Location = New System.Drawing.Point(186, 0)
        Me.PanelQtdeCigarro.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelQtdeCigarro.Name = "PanelQtdeCigarro"
        Me.PanelQtdeCigarro.Size = New System.Drawing.Size(93, 46)
        Me.PanelQtdeCigarro.TabIndex = 109
        '
        'LabelQtdCigarro
        '
        Me.LabelQtdCigarro.AutoSize = True
        Me.LabelQtdCigarro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelQtdCigarro.Location = New System.Drawing.Point(3, 0)
        Me.LabelQtdCigarro.Name = "LabelQtdCigarro"
        Me.LabelQtdCigarro.Size = New System.Drawing.Size(73, 13)
        Me.LabelQtdCigarro.TabIndex = 97
        Me.LabelQtdCigarro.Text = "Qtde. Cigarro"
        '
        'txt_QtdCigarro
        '
        Me.txt_QtdCigarro.BackColor = System.Drawing.SystemColors.Window
        Me.txt_QtdCigarro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_QtdCigarro.Location = New System.Drawing.Point(3, 16)
        Me.txt_QtdCigarro.Name = "txt_QtdCigarro"
        Me.txt_QtdCigarro.Size = New System.Drawing.Size(86, 21)
        Me.txt_QtdCigarro.TabIndex = 96
        Me.txt_QtdCigarro.Text = "0,00"
        Me.txt_QtdCigarro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelQtdeBebida
        '
        Me.PanelQtdeBebida.BackColor = System.Drawing.SystemColors.Control
        Me.PanelQtdeBebida.Controls.Add(Me.LabelQtdBebida)
        Me.PanelQtdeBebida.Controls.Add(Me.txt_QtdBebida)
        Me.PanelQtdeBebida.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelQtdeBebida.Location = New System.Drawing.Point(279, 0)
        Me.PanelQtdeBebida.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelQtdeBebida.Name = "PanelQtdeBebida"
        Me.PanelQtdeBebida.Size = New System.Drawing.Size(93, 46)
        Me.PanelQtdeBebida.TabIndex = 108
        '
        'LabelQtdBebida
        '
        Me.LabelQtdBebida.AutoSize = True
        Me.LabelQtdBebida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelQtdBebida.Location = New System.Drawing.Point(3, 0)
        Me.LabelQtdBebida.Name = "LabelQtdBebida"
        Me.LabelQtdBebida.Size = New System.Drawing.Size(70, 13)
        Me.LabelQtdBebida.TabIndex = 95
        Me.LabelQtdBebida.Text = "Qtde. Bebida"
        '
        'txt_QtdBebida
        '
        Me.txt_QtdBebida.BackColor = System.Drawing.SystemColors.Window
        Me.txt_QtdBebida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_QtdBebida.Location = New System.Drawing.Point(3, 16)
        Me.txt_QtdBebida.Name = "txt_QtdBebida"
        Me.txt_QtdBebida.Size = New System.Drawing.Size(86, 21)
        Me.txt_QtdBebida.TabIndex = 94
        Me.txt_QtdBebida.Text = "0,00"
        Me.txt_QtdBebida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelQtdeFumo
        '
        Me.PanelQtdeFumo.BackColor = System.Drawing.SystemColors.Control
        Me.PanelQtdeFumo.Controls.Add(Me.txt_QtdFumo)
        Me.PanelQtdeFumo.Controls.Add(Me.LabelQtdFumo)
        Me.PanelQtdeFumo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelQtdeFumo.Location = New System.Drawing.Point(372, 0)
        Me.PanelQtdeFumo.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelQtdeFumo.Name = "PanelQtdeFumo"
        Me.PanelQtdeFumo.Size = New System.Drawing.Size(93, 46)
        Me.PanelQtdeFumo.TabIndex = 112
        '
        'txt_QtdFumo
        '
        Me.txt_QtdFumo.BackColor = System.Drawing.SystemColors.Window
        Me.txt_QtdFumo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_QtdFumo.Location = New System.Drawing.Point(3, 16)
        Me.txt_QtdFumo.Name = "txt_QtdFumo"
        Me.txt_QtdFumo.Size = New System.Drawing.Size(86, 21)
        Me.txt_QtdFumo.TabIndex = 100
        Me.txt_QtdFumo.Text = "0,00"
        Me.txt_QtdFumo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelQtdFumo
        '
        Me.LabelQtdFumo.AutoSize = True
        Me.LabelQtdFumo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelQtdFumo.Location = New System.Drawing.Point(3, 0)
        Me.LabelQtdFumo.Name = "LabelQtdFumo"
        Me.LabelQtdFumo.Size = New System.Drawing.Size(64, 13)
        Me.LabelQtdFumo.TabIndex = 101
        Me.LabelQtdFumo.Text = "Qtde. Fumo"
        '
        'pnlItens
        '
        Me.pnlItens.Controls.Add(Me.GroupBox1)
        Me.pnlItens.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItens.Location = New System.Drawing.Point(0, 362)
        Me.pnlItens.Name = "pnlItens"
        Me.pnlItens.Size = New System.Drawing.Size(1284, 89)
        Me.pnlItens.TabIndex = 69
        Me.pnlItens.Tag = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_PrDesconto)
        Me.GroupBox1.Controls.Add(Me.lkb_Produto)
        Me.GroupBox1.Controls.Add(Me.lbl_Vendedor)
        Me.GroupBox1.Controls.Add(Me.btn_Produto)
        Me.GroupBox1.Controls.Add(Me.btn_Vendedor)
        Me.GroupBox1.Controls.Add(Me.txt_Produto)
        Me.GroupBox1.Controls.Add(Me.txt_Vendedor)
        Me.GroupBox1.Controls.Add(Me.txt_NrQuantidade)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.txt_VlUnitario)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.lblLote)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.lblMaterial)
        Me.GroupBox1.Controls.Add(Me.txt_Almoxarifado)
        Me.GroupBox1.Controls.Add(Me.lblAlmoxarifado)
        Me.GroupBox1.Controls.Add(Me.ed_VlTotal_Item)
        Me.GroupBox1.Controls.Add(Me.lkb_Lote)
        Me.GroupBox1.Controls.Add(Me.btn_Almoxarifado)
        Me.GroupBox1.Controls.Add(Me.btn_Lote)
        Me.GroupBox1.Controls.Add(Me.lab_Almoxarifado)
        Me.GroupBox1.Controls.Add(Me.txt_Lote)
        Me.GroupBox1.Controls.Add(Me.lkb_Vendedor)
        Me.GroupBox1.Controls.Add(Me.txt_VlDesconto_Item)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1284, 89)
        Me.GroupBox1.TabIndex = 89
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Itens"
        '
        'txt_PrDesconto
        '
        Me.txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto.Location = New System.Drawing.Point(385, 57)
        Me.txt_PrDesconto.Name = "txt_PrDesconto"
        Me.txt_PrDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDesconto.TabIndex = 1008
        Me.txt_PrDesconto.Tag = "tag_percentualDesconto_Simplificado"
        Me.txt_PrDesconto.Text = "0,00"
        Me.txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lkb_Produto
        '
        Me.lkb_Produto.ActiveLinkColor = System.Drawing.Color.Red
        Me.lkb_Produto.AutoSize = True
        Me.lkb_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Produto.LinkColor = System.Drawing.Color.Black
        Me.lkb_Produto.Location = New System.Drawing.Point(94, 16)
        Me.lkb_Produto.Name = "lkb_Produto"
        Me.lkb_Produto.Size = New System.Drawing.Size(52, 13)
        Me.lkb_Produto.TabIndex = 183
        Me.lkb_Produto.TabStop = True
        Me.lkb_Produto.Text = "Produto"
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(756, 17)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 84
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(254, 12)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(24, 23)
        Me.btn_Produto.TabIndex = 182
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(723, 12)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 7
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(168, 13)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(86, 21)
        Me.txt_Produto.TabIndex = 1002
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(663, 13)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 1001
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(168, 35)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 1003
        Me.txt_NrQuantidade.Text = "0,00"
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(83, 39)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 13)
        Me.Label20.TabIndex = 268
        Me.Label20.Text = "Quantidade"
        '
        'txt_VlUnitario
        '
        Me.txt_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario.Location = New System.Drawing.Point(168, 57)
        Me.txt_VlUnitario.Name = "txt_VlUnitario"
        Me.txt_VlUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario.TabIndex = 1006
        Me.txt_VlUnitario.Text = "0,00"
        Me.txt_VlUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(87, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 13)
        Me.Label11.TabIndex = 267
        Me.Label11.Text = "Vl. Unitário"
        '
        'lblLote
        '
        Me.lblLote.AutoSize = True
        Me.lblLote.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLote.Location = New System.Drawing.Point(756, 39)
        Me.lblLote.Name = "lblLote"
        Me.lblLote.Size = New System.Drawing.Size(32, 13)
        Me.lblLote.TabIndex = 188
        Me.lblLote.Tag = "tag_Lote_Simplificado"
        Me.lblLote.Text = "LOTE"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(756, 62)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(71, 13)
        Me.Label21.TabIndex = 266
        Me.Label21.Tag = ""
        Me.Label21.Text = "Vl. Total Item"
        '
        'lblMaterial
        '
        Me.lblMaterial.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaterial.Location = New System.Drawing.Point(285, 17)
        Me.lblMaterial.Name = "lblMaterial"
        Me.lblMaterial.Size = New System.Drawing.Size(294, 13)
        Me.lblMaterial.TabIndex = 188
        Me.lblMaterial.Text = "PRODUTO"
        '
        'txt_Almoxarifado
        '
        Me.txt_Almoxarifado.Enabled = False
        Me.txt_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado.Location = New System.Drawing.Point(385, 35)
        Me.txt_Almoxarifado.Name = "txt_Almoxarifado"
        Me.txt_Almoxarifado.Size = New System.Drawing.Size(62, 21)
        Me.txt_Almoxarifado.TabIndex = 1005
        Me.txt_Almoxarifado.Tag = "tag_Almoxarifado_Simplificado"
        Me.txt_Almoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblAlmoxarifado
        '
        Me.lblAlmoxarifado.AutoSize = True
        Me.lblAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlmoxarifado.Location = New System.Drawing.Point(476, 38)
        Me.lblAlmoxarifado.Name = "lblAlmoxarifado"
        Me.lblAlmoxarifado.Size = New System.Drawing.Size(87, 13)
        Me.lblAlmoxarifado.TabIndex = 188
        Me.lblAlmoxarifado.Tag = "tag_Almoxarifado_Simplificado"
        Me.lblAlmoxarifado.Text = "ALMOXARIFADO"
        '
        'ed_VlTotal_Item
        '
        Me.ed_VlTotal_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Item.Location = New System.Drawing.Point(842, 58)
        Me.ed_VlTotal_Item.Name = "ed_VlTotal_Item"
        Me.ed_VlTotal_Item.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal_Item.TabIndex = 73
        Me.ed_VlTotal_Item.Text = "0,00"
        Me.ed_VlTotal_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lkb_Lote
        '
        Me.lkb_Lote.AutoSize = True
        Me.lkb_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Lote.LinkColor = System.Drawing.Color.Black
        Me.lkb_Lote.Location = New System.Drawing.Point(616, 39)
        Me.lkb_Lote.Name = "lkb_Lote"
        Me.lkb_Lote.Size = New System.Drawing.Size(28, 13)
        Me.lkb_Lote.TabIndex = 192
        Me.lkb_Lote.TabStop = True
        Me.lkb_Lote.Tag = "tag_Lote_Simplificado"
        Me.lkb_Lote.Text = "Lote"
        '
        'btn_Almoxarifado
        '
        Me.btn_Almoxarifado.Enabled = False
        Me.btn_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado.Location = New System.Drawing.Point(447, 34)
        Me.btn_Almoxarifado.Name = "btn_Almoxarifado"
        Me.btn_Almoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado.TabIndex = 28
        Me.btn_Almoxarifado.Tag = "tag_Almoxarifado_Simplificado"
        Me.btn_Almoxarifado.Text = "..."
        Me.btn_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado.UseVisualStyleBackColor = True
        '
        'btn_Lote
        '
        Me.btn_Lote.Enabled = False
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(723, 34)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 191
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Tag = "tag_Lote_Simplificado"
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'lab_Almoxarifado
        '
        Me.lab_Almoxarifado.AutoSize = True
        Me.lab_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Almoxarifado.Location = New System.Drawing.Point(298, 40)
        Me.lab_Almoxarifado.Name = "lab_Almoxarifado"
        Me.lab_Almoxarifado.Size = New System.Drawing.Size(70, 13)
        Me.lab_Almoxarifado.TabIndex = 196
        Me.lab_Almoxarifado.Tag = "tag_Almoxarifado_Simplificado"
        Me.lab_Almoxarifado.Text = "Almoxarifado"
        '
        'txt_Lote
        '
        Me.txt_Lote.Enabled = False
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(663, 35)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 1004
        Me.txt_Lote.Tag = "tag_Lote_Simplificado"
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lkb_Vendedor
        '
        Me.lkb_Vendedor.AutoSize = True
        Me.lkb_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Vendedor.LinkColor = System.Drawing.Color.Black
        Me.lkb_Vendedor.Location = New System.Drawing.Point(583, 17)
        Me.lkb_Vendedor.Name = "lkb_Vendedor"
        Me.lkb_Vendedor.Size = New System.Drawing.Size(61, 13)
        Me.lkb_Vendedor.TabIndex = 182
        Me.lkb_Vendedor.TabStop = True
        Me.lkb_Vendedor.Text = "Vendedor"
        '
        'txt_VlDesconto_Item
        '
        Me.txt_VlDesconto_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto_Item.Location = New System.Drawing.Point(663, 57)
        Me.txt_VlDesconto_Item.Name = "txt_VlDesconto_Item"
        Me.txt_VlDesconto_Item.Size = New System.Drawing.Size(84, 21)
        Me.txt_VlDesconto_Item.TabIndex = 1007
        Me.txt_VlDesconto_Item.Tag = "tag_ValorDescontoItem_Simplificado"
        Me.txt_VlDesconto_Item.Text = "0,00"
        Me.txt_VlDesconto_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(540, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 13)
        Me.Label3.TabIndex = 196
        Me.Label3.Tag = "tag_ValorDescontoItem_Simplificado"
        Me.Label3.Text = "Valor Desconto Item"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(277, 61)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 196
        Me.Label8.Tag = "tag_percentualDesconto_Simplificado"
        Me.Label8.Text = "% Desconto Item"
        '
        'pnlComplemento
        '
        Me.pnlComplemento.Controls.Add(Me.txt_OBS)
        Me.pnlComplemento.Controls.Add(Me.Label2)
        Me.pnlComplemento.Controls.Add(Me.btn_Mensagem_ICMS_TRR)
        Me.pnlComplemento.Controls.Add(Me.btn_Regra_OBS)
        Me.pnlComplemento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlComplemento.Location = New System.Drawing.Point(0, 311)
        Me.pnlComplemento.Name = "pnlComplemento"
        Me.pnlComplemento.Size = New System.Drawing.Size(1284, 51)
        Me.pnlComplemento.TabIndex = 67
        Me.pnlComplemento.Tag = "tag_Observacao_Simplificado"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(167, 0)
        Me.txt_OBS.MaxLength = 1500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(700, 50)
        Me.txt_OBS.TabIndex = 21
        Me.txt_OBS.Tag = "tag_Observacao_Simplificado"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(75, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_Observacao_Simplificado"
        Me.Label2.Text = "Complemento"
        '
        'btn_Mensagem_ICMS_TRR
        '
        Me.btn_Mensagem_ICMS_TRR.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Mensagem_ICMS_TRR.Location = New System.Drawing.Point(868, -1)
        Me.btn_Mensagem_ICMS_TRR.Name = "btn_Mensagem_ICMS_TRR"
        Me.btn_Mensagem_ICMS_TRR.Size = New System.Drawing.Size(25, 23)
        Me.btn_Mensagem_ICMS_TRR.TabIndex = 66
        Me.btn_Mensagem_ICMS_TRR.TabStop = False
        Me.btn_Mensagem_ICMS_TRR.Tag = "tag_Observacao_Simplificado"
        Me.btn_Mensagem_ICMS_TRR.Text = "..."
        Me.btn_Mensagem_ICMS_TRR.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Mensagem_ICMS_TRR.UseVisualStyleBackColor = True
        '
        'btn_Regra_OBS
        '
        Me.btn_Regra_OBS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_OBS.Location = New System.Drawing.Point(868, 21)
        Me.btn_Regra_OBS.Name = "btn_Regra_OBS"
        Me.btn_Regra_OBS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_OBS.TabIndex = 67
        Me.btn_Regra_OBS.TabStop = False
        Me.btn_Regra_OBS.Tag = "tag_Observacao_Simplificado"
        Me.btn_Regra_OBS.Text = "..."
        Me.btn_Regra_OBS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_OBS.UseVisualStyleBackColor = True
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.txt_OBSSped)
        Me.Panel41.Controls.Add(Me.Label9)
        Me.Panel41.Controls.Add(Me.btn_OBSSped)
        Me.Panel41.Controls.Add(Me.lbl_OBSSped)
        Me.Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel41.Location = New System.Drawing.Point(0, 289)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(1284, 22)
        Me.Panel41.TabIndex = 65
        Me.Panel41.Tag = "tag_obssped_Simplificado"
        '
        'txt_OBSSped
        '
        Me.txt_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSSped.Location = New System.Drawing.Point(167, 0)
        Me.txt_OBSSped.MaxLength = 7
        Me.txt_OBSSped.Name = "txt_OBSSped"
        Me.txt_OBSSped.Size = New System.Drawing.Size(60, 21)
        Me.txt_OBSSped.TabIndex = 20
        Me.txt_OBSSped.Tag = "tag_obssped_Simplificado"
        Me.txt_OBSSped.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(82, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 13)
        Me.Label9.TabIndex = 250
        Me.Label9.Tag = "tag_obssped_Simplificado"
        Me.Label9.Text = "Observação"
        '
        'btn_OBSSped
        '
        Me.btn_OBSSped.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OBSSped.Location = New System.Drawing.Point(227, -1)
        Me.btn_OBSSped.Name = "btn_OBSSped"
        Me.btn_OBSSped.Size = New System.Drawing.Size(25, 23)
        Me.btn_OBSSped.TabIndex = 63
        Me.btn_OBSSped.Tag = "tag_obssped_Simplificado"
        Me.btn_OBSSped.Text = "..."
        Me.btn_OBSSped.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_OBSSped.UseVisualStyleBackColor = True
        '
        'lbl_OBSSped
        '
        Me.lbl_OBSSped.AutoSize = True
        Me.lbl_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OBSSped.Location = New System.Drawing.Point(255, 4)
        Me.lbl_OBSSped.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lbl_OBSSped.Name = "lbl_OBSSped"
        Me.lbl_OBSSped.Size = New System.Drawing.Size(550, 13)
        Me.lbl_OBSSped.TabIndex = 64
        Me.lbl_OBSSped.Tag = "tag_obssped_Simplificado"
        Me.lbl_OBSSped.Text = "OBSERVACAO"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.txt_VlOutras)
        Me.Panel34.Controls.Add(Me.Label34)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(0, 267)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(1284, 22)
        Me.Panel34.TabIndex = 51
        Me.Panel34.Tag = "tag_vloutras_Simplificado"
        '
        'pnl_Tabela_Preco
        '
        Me.pnl_Tabela_Preco.Controls.Add(Me.lkb_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.txt_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.btn_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.lbl_Tabela_Preco)
        Me.pnl_Tabela_Preco.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tabela_Preco.Location = New System.Drawing.Point(0, 245)
        Me.pnl_Tabela_Preco.Name = "pnl_Tabela_Preco"
        Me.pnl_Tabela_Preco.Size = New System.Drawing.Size(1284, 22)
        Me.pnl_Tabela_Preco.TabIndex = 23
        Me.pnl_Tabela_Preco.Tag = "tag_Tabela_Preco_Simplificado"
        '
        'lkb_Tabela_Preco
        '
        Me.lkb_Tabela_Preco.AutoSize = True
        Me.lkb_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Tabela_Preco.LinkColor = System.Drawing.Color.Black
        Me.lkb_Tabela_Preco.Location = New System.Drawing.Point(77, 4)
        Me.lkb_Tabela_Preco.Name = "lkb_Tabela_Preco"
        Me.lkb_Tabela_Preco.Size = New System.Drawing.Size(69, 13)
        Me.lkb_Tabela_Preco.TabIndex = 298
        Me.lkb_Tabela_Preco.TabStop = True
        Me.lkb_Tabela_Preco.Tag = "tag_Tabela_Preco_Simplificado"
        Me.lkb_Tabela_Preco.Text = "Tabela Preço"
        '
        'txt_Tabela_Preco
        '
        Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela_Preco.Location = New System.Drawing.Point(167, 0)
        Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tabela_Preco.TabIndex = 17
        Me.txt_Tabela_Preco.Tag = "tag_Tabela_Preco_Simplificado"
        Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Tabela_Preco
        '
        Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tabela_Preco.Location = New System.Drawing.Point(227, -1)
        Me.btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        Me.btn_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tabela_Preco.TabIndex = 245
        Me.btn_Tabela_Preco.TabStop = False
        Me.btn_Tabela_Preco.Tag = "tag_Tabela_Preco_Simplificado"
        Me.btn_Tabela_Preco.Text = "..."
        Me.btn_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tabela_Preco.UseVisualStyleBackColor = True
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.AutoSize = True
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(254, 4)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Tabela_Preco.TabIndex = 247
        Me.lbl_Tabela_Preco.Tag = "tag_Tabela_Preco_Simplificado"
        Me.lbl_Tabela_Preco.Text = "TABELA PRECO"
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.txt_VlDesconto)
        Me.Panel36.Controls.Add(Me.Label30)
        Me.Panel36.Controls.Add(Me.txt_VlCotacao)
        Me.Panel36.Controls.Add(Me.Label5)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(0, 223)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(1284, 22)
        Me.Panel36.TabIndex = 55
        Me.Panel36.Tag = "tag_vlcotacao_Simplificado"
        '
        'txt_VlCotacao
        '
        Me.txt_VlCotacao.Enabled = False
        Me.txt_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCotacao.Location = New System.Drawing.Point(395, 0)
        Me.txt_VlCotacao.Name = "txt_VlCotacao"
        Me.txt_VlCotacao.Size = New System.Drawing.Size(85, 21)
        Me.txt_VlCotacao.TabIndex = 16
        Me.txt_VlCotacao.Tag = "tag_vlcotacao_Simplificado"
        Me.txt_VlCotacao.Text = "0,00"
        Me.txt_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(307, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 237
        Me.Label5.Tag = "tag_vlcotacao_Simplificado"
        Me.Label5.Text = "Cotação Moeda"
        '
        'Panel_DataEntrega
        '
        Me.Panel_DataEntrega.Controls.Add(Me.txtDtPrevisaoEntrega)
        Me.Panel_DataEntrega.Controls.Add(Me.Label66)
        Me.Panel_DataEntrega.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_DataEntrega.Location = New System.Drawing.Point(0, 201)
        Me.Panel_DataEntrega.Name = "Panel_DataEntrega"
        Me.Panel_DataEntrega.Size = New System.Drawing.Size(1284, 22)
        Me.Panel_DataEntrega.TabIndex = 20
        Me.Panel_DataEntrega.Tag = "tag_Moeda_Simplificado"
        '
        'txtDtPrevisaoEntrega
        '
        Me.txtDtPrevisaoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtPrevisaoEntrega.Location = New System.Drawing.Point(167, 0)
        Me.txtDtPrevisaoEntrega.Name = "txtDtPrevisaoEntrega"
        Me.txtDtPrevisaoEntrega.Size = New System.Drawing.Size(84, 21)
        Me.txtDtPrevisaoEntrega.TabIndex = 82
        Me.txtDtPrevisaoEntrega.Tag = "tag_dtentrega"
        Me.txtDtPrevisaoEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(32, 3)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(115, 13)
        Me.Label66.TabIndex = 83
        Me.Label66.Tag = "tag_dtsaida"
        Me.Label66.Text = "Data Previsão Entrega"
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.txt_VlFrete_NF)
        Me.Panel30.Controls.Add(Me.Label35)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 179)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(1284, 22)
        Me.Panel30.TabIndex = 44
        Me.Panel30.Tag = "tag_ValorFrete_Simplificado"
        '
        'txt_VlFrete_NF
        '
        Me.txt_VlFrete_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_NF.Location = New System.Drawing.Point(167, 0)
        Me.txt_VlFrete_NF.Name = "txt_VlFrete_NF"
        Me.txt_VlFrete_NF.Size = New System.Drawing.Size(84, 21)
        Me.txt_VlFrete_NF.TabIndex = 14
        Me.txt_VlFrete_NF.Tag = "tag_ValorFrete_Simplificado"
        Me.txt_VlFrete_NF.Text = "0,00"
        Me.txt_VlFrete_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(86, 4)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(60, 13)
        Me.Label35.TabIndex = 73
        Me.Label35.Tag = "tag_ValorFrete_Simplificado"
        Me.Label35.Text = "Valor Frete"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_Frete)
        Me.Panel15.Controls.Add(Me.Label39)
        Me.Panel15.Controls.Add(Me.btn_Frete)
        Me.Panel15.Controls.Add(Me.lbl_Frete)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 157)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1284, 22)
        Me.Panel15.TabIndex = 68
        Me.Panel15.Tag = "tag_Frete_Simplificado"
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(167, 0)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 13
        Me.txt_Frete.Tag = "tag_Frete_Simplificado"
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(110, 4)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(37, 13)
        Me.Label39.TabIndex = 169
        Me.Label39.Tag = "tag_Frete_Simplificado"
        Me.Label39.Text = "Frete"
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(227, -1)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 29
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Tag = "tag_Frete_Simplificado"
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(255, 4)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 170
        Me.lbl_Frete.Tag = "tag_Frete_Simplificado"
        Me.lbl_Frete.Text = "FRETE"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.lkb_Moeda)
        Me.Panel12.Controls.Add(Me.txt_DtEmissao)
        Me.Panel12.Controls.Add(Me.Label12)
        Me.Panel12.Controls.Add(Me.txt_Moeda)
        Me.Panel12.Controls.Add(Me.btn_Moeda)
        Me.Panel12.Controls.Add(Me.lbl_Orcamento)
        Me.Panel12.Controls.Add(Me.lbl_Moeda)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 135)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1284, 22)
        Me.Panel12.TabIndex = 13
        Me.Panel12.Tag = "tag_DataEmissao_Simplificado"
        '
        'lbl_Orcamento
        '
        Me.lbl_Orcamento.AutoSize = True
        Me.lbl_Orcamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Orcamento.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lbl_Orcamento.Location = New System.Drawing.Point(255, 4)
        Me.lbl_Orcamento.Name = "lbl_Orcamento"
        Me.lbl_Orcamento.Size = New System.Drawing.Size(76, 13)
        Me.lbl_Orcamento.TabIndex = 270
        Me.lbl_Orcamento.TabStop = True
        Me.lbl_Orcamento.Tag = "tag_DataEmissao_Simplificado"
        Me.lbl_Orcamento.Text = "ORÇAMENTO"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Label64)
        Me.Panel11.Controls.Add(Me.txtTipoOperacao)
        Me.Panel11.Controls.Add(Me.lblTipoOperacao)
        Me.Panel11.Controls.Add(Me.btnTipoOperacao)
        Me.Panel11.Controls.Add(Me.lkb_Carteira)
        Me.Panel11.Controls.Add(Me.txt_Carteira)
        Me.Panel11.Controls.Add(Me.lbl_Carteira)
        Me.Panel11.Controls.Add(Me.btn_Carteira)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 113)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1284, 22)
        Me.Panel11.TabIndex = 12
        Me.Panel11.Tag = "tag_FormaPagamento"
        '
        'lkb_Moeda
        '
        Me.lkb_Moeda.AutoSize = True
        Me.lkb_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Moeda.LinkColor = System.Drawing.Color.Black
        Me.lkb_Moeda.Location = New System.Drawing.Point(511, 4)
        Me.lkb_Moeda.Name = "lkb_Moeda"
        Me.lkb_Moeda.Size = New System.Drawing.Size(39, 13)
        Me.lkb_Moeda.TabIndex = 294
        Me.lkb_Moeda.TabStop = True
        Me.lkb_Moeda.Tag = "tag_Moeda_Simplificado"
        Me.lkb_Moeda.Text = "Moeda"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(427, 5)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(123, 13)
        Me.Label64.TabIndex = 260
        Me.Label64.Text = "Tipo Op. Ente Público"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(556, 1)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 15
        Me.txt_Moeda.Tag = "tag_Moeda_Simplificado"
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(616, 0)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 37
        Me.btn_Moeda.Tag = "tag_Moeda_Simplificado"
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'txtTipoOperacao
        '
        Me.txtTipoOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoOperacao.Location = New System.Drawing.Point(556, 1)
        Me.txtTipoOperacao.Name = "txtTipoOperacao"
        Me.txtTipoOperacao.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoOperacao.TabIndex = 257
        Me.txtTipoOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(644, 5)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 198
        Me.lbl_Moeda.Tag = "tag_Moeda_Simplificado"
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'lblTipoOperacao
        '
        Me.lblTipoOperacao.AutoSize = True
        Me.lblTipoOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoOperacao.Location = New System.Drawing.Point(644, 5)
        Me.lblTipoOperacao.Name = "lblTipoOperacao"
        Me.lblTipoOperacao.Size = New System.Drawing.Size(177, 13)
        Me.lblTipoOperacao.TabIndex = 259
        Me.lblTipoOperacao.Text = "TIPO OPERAÇÃO ENTE PÚBLICO"
        '
        'btnTipoOperacao
        '
        Me.btnTipoOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoOperacao.Location = New System.Drawing.Point(616, 0)
        Me.btnTipoOperacao.Name = "btnTipoOperacao"
        Me.btnTipoOperacao.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoOperacao.TabIndex = 258
        Me.btnTipoOperacao.TabStop = False
        Me.btnTipoOperacao.Text = "..."
        Me.btnTipoOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoOperacao.UseVisualStyleBackColor = True
        '
        'lkb_Carteira
        '
        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(95, 4)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(53, 13)
        Me.lkb_Carteira.TabIndex = 244
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Tag = "tag_Carteira_Simplificado"
        Me.lkb_Carteira.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(167, 0)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 11
        Me.txt_Carteira.Tag = "tag_Carteira_Simplificado"
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(256, 4)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 25
        Me.lbl_Carteira.Tag = "tag_Carteira_Simplificado"
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(227, -1)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 22
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Tag = "tag_Carteira_Simplificado"
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.Protocolo)
        Me.Panel10.Controls.Add(Me.btnFormasMultiplasPagamento)
        Me.Panel10.Controls.Add(Me.ed_NFE)
        Me.Panel10.Controls.Add(Me.Label31)
        Me.Panel10.Controls.Add(Me.ed_NrProtocoloNFE)
        Me.Panel10.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.Panel10.Controls.Add(Me.txt_FrPagto)
        Me.Panel10.Controls.Add(Me.btn_FrPagto)
        Me.Panel10.Controls.Add(Me.lbl_FrPagto)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 91)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1284, 22)
        Me.Panel10.TabIndex = 11
        Me.Panel10.Tag = "tag_Carteira_Simplificado"
        '
        'Protocolo
        '
        Me.Protocolo.AutoSize = True
        Me.Protocolo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Protocolo.Location = New System.Drawing.Point(837, 4)
        Me.Protocolo.Name = "Protocolo"
        Me.Protocolo.Size = New System.Drawing.Size(52, 13)
        Me.Protocolo.TabIndex = 96
        Me.Protocolo.Tag = "tag_Protocolo_Simplificado"
        Me.Protocolo.Text = "Protocolo"
        '
        'btnFormasMultiplasPagamento
        '
        Me.btnFormasMultiplasPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormasMultiplasPagamento.Location = New System.Drawing.Point(251, -1)
        Me.btnFormasMultiplasPagamento.Name = "btnFormasMultiplasPagamento"
        Me.btnFormasMultiplasPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btnFormasMultiplasPagamento.TabIndex = 10
        Me.btnFormasMultiplasPagamento.TabStop = False
        Me.btnFormasMultiplasPagamento.Tag = "tag_FormaPagamento"
        Me.btnFormasMultiplasPagamento.Text = "..."
        Me.btnFormasMultiplasPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormasMultiplasPagamento.UseVisualStyleBackColor = True
        '
        'ed_NFE
        '
        Me.ed_NFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NFE.Location = New System.Drawing.Point(556, 0)
        Me.ed_NFE.MaxLength = 45
        Me.ed_NFE.Name = "ed_NFE"
        Me.ed_NFE.Size = New System.Drawing.Size(275, 21)
        Me.ed_NFE.TabIndex = 7
        Me.ed_NFE.TabStop = False
        Me.ed_NFE.Tag = "tag_ChaveNfe_Simplificado"
        Me.ed_NFE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(486, 4)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(64, 13)
        Me.Label31.TabIndex = 96
        Me.Label31.Tag = "tag_ChaveNfe_Simplificado"
        Me.Label31.Text = "Chave NF-e"
        '
        'ed_NrProtocoloNFE
        '
        Me.ed_NrProtocoloNFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrProtocoloNFE.Location = New System.Drawing.Point(895, 0)
        Me.ed_NrProtocoloNFE.MaxLength = 16
        Me.ed_NrProtocoloNFE.Name = "ed_NrProtocoloNFE"
        Me.ed_NrProtocoloNFE.Size = New System.Drawing.Size(112, 21)
        Me.ed_NrProtocoloNFE.TabIndex = 7
        Me.ed_NrProtocoloNFE.TabStop = False
        Me.ed_NrProtocoloNFE.Tag = "tag_Protocolo_Simplificado"
        Me.ed_NrProtocoloNFE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lkb_Forma_Pagamento
        '
        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(36, 4)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(111, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 10
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Tag = "tag_FormaPagamento"
        Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
        '
        'lay_Produto
        '
        Me.lay_Produto.Controls.Add(Me.Label43)
        Me.lay_Produto.Controls.Add(Me.Label6)
        Me.lay_Produto.Controls.Add(Me.lbl_Tipo_NFe)
        Me.lay_Produto.Controls.Add(Me.Label10)
        Me.lay_Produto.Controls.Add(Me.btn_Tipo_NFe)
        Me.lay_Produto.Controls.Add(Me.ed_Status_NFE)
        Me.lay_Produto.Controls.Add(Me.Label16)
        Me.lay_Produto.Controls.Add(Me.txt_Tipo_NFe)
        Me.lay_Produto.Controls.Add(Me.ed_Documento)
        Me.lay_Produto.Controls.Add(Me.lbl_RPS)
        Me.lay_Produto.Controls.Add(Me.btn_SerieNF)
        Me.lay_Produto.Controls.Add(Me.lkb_Filial)
        Me.lay_Produto.Controls.Add(Me.lbl_SerieNF)
        Me.lay_Produto.Controls.Add(Me.ed_Filial)
        Me.lay_Produto.Controls.Add(Me.txt_SerieNF)
        Me.lay_Produto.Controls.Add(Me.lbl_Filial)
        Me.lay_Produto.Controls.Add(Me.btn_Filial)
        Me.lay_Produto.Controls.Add(Me.ed_Status)
        Me.lay_Produto.Controls.Add(Me.Label24)
        Me.lay_Produto.Controls.Add(Me.lbl_Status)
        Me.lay_Produto.Controls.Add(Me.txt_Cliente)
        Me.lay_Produto.Controls.Add(Me.lbl_Cliente)
        Me.lay_Produto.Controls.Add(Me.txt_Codigo)
        Me.lay_Produto.Controls.Add(Me.btnCadastroCliente)
        Me.lay_Produto.Controls.Add(Me.btn_Cliente)
        Me.lay_Produto.Controls.Add(Me.Label1)
        Me.lay_Produto.Controls.Add(Me.lkb_Cliente)
        Me.lay_Produto.Controls.Add(Me.lbl_Cod)
        Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Produto.Location = New System.Drawing.Point(0, 22)
        Me.lay_Produto.Name = "lay_Produto"
        Me.lay_Produto.Size = New System.Drawing.Size(1284, 69)
        Me.lay_Produto.TabIndex = 1
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(836, 51)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(53, 13)
        Me.Label43.TabIndex = 145
        Me.Label43.Tag = "tag_TipoNotaFiscal_Simplificado"
        Me.Label43.Text = "Tipo NF-e"
        '
        'lbl_Tipo_NFe
        '
        Me.lbl_Tipo_NFe.AutoSize = True
        Me.lbl_Tipo_NFe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_NFe.Location = New System.Drawing.Point(986, 51)
        Me.lbl_Tipo_NFe.Name = "lbl_Tipo_NFe"
        Me.lbl_Tipo_NFe.Size = New System.Drawing.Size(73, 13)
        Me.lbl_Tipo_NFe.TabIndex = 18
        Me.lbl_Tipo_NFe.Tag = "tag_TipoNotaFiscal_Simplificado"
        Me.lbl_Tipo_NFe.Text = "TIPO DE NFE"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(495, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 13)
        Me.Label10.TabIndex = 173
        Me.Label10.Tag = "tag_SerieNotaFiscal_Simplificado"
        Me.Label10.Text = "Série NF."
        '
        'btn_Tipo_NFe
        '
        Me.btn_Tipo_NFe.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_NFe.Location = New System.Drawing.Point(955, 46)
        Me.btn_Tipo_NFe.Name = "btn_Tipo_NFe"
        Me.btn_Tipo_NFe.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_NFe.TabIndex = 16
        Me.btn_Tipo_NFe.TabStop = False
        Me.btn_Tipo_NFe.Tag = "tag_TipoNotaFiscal_Simplificado"
        Me.btn_Tipo_NFe.Text = "..."
        Me.btn_Tipo_NFe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_NFe.UseVisualStyleBackColor = True
        '
        'ed_Status_NFE
        '
        Me.ed_Status_NFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Status_NFE.Location = New System.Drawing.Point(794, 3)
        Me.ed_Status_NFE.MaxLength = 333333333
        Me.ed_Status_NFE.Name = "ed_Status_NFE"
        Me.ed_Status_NFE.Size = New System.Drawing.Size(409, 21)
        Me.ed_Status_NFE.TabIndex = 7
        Me.ed_Status_NFE.TabStop = False
        Me.ed_Status_NFE.Tag = "tag_Staus_Simplificado"
        Me.ed_Status_NFE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(724, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(64, 13)
        Me.Label16.TabIndex = 96
        Me.Label16.Tag = "tag_Staus_Simplificado"
        Me.Label16.Text = "Status NF-e"
        '
        'txt_Tipo_NFe
        '
        Me.txt_Tipo_NFe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_NFe.Location = New System.Drawing.Point(895, 47)
        Me.txt_Tipo_NFe.Name = "txt_Tipo_NFe"
        Me.txt_Tipo_NFe.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_NFe.TabIndex = 9
        Me.txt_Tipo_NFe.TabStop = False
        Me.txt_Tipo_NFe.Tag = "tag_TipoNotaFiscal_Simplificado"
        Me.txt_Tipo_NFe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_RPS
        '
        Me.lbl_RPS.AutoSize = True
        Me.lbl_RPS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_RPS.Location = New System.Drawing.Point(1160, 183)
        Me.lbl_RPS.Name = "lbl_RPS"
        Me.lbl_RPS.Size = New System.Drawing.Size(29, 13)
        Me.lbl_RPS.TabIndex = 20
        Me.lbl_RPS.Tag = "tag_Protocolo"
        Me.lbl_RPS.Text = "RPS"
        '
        'btn_SerieNF
        '
        Me.btn_SerieNF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SerieNF.Location = New System.Drawing.Point(616, 46)
        Me.btn_SerieNF.Name = "btn_SerieNF"
        Me.btn_SerieNF.Size = New System.Drawing.Size(25, 23)
        Me.btn_SerieNF.TabIndex = 12
        Me.btn_SerieNF.TabStop = False
        Me.btn_SerieNF.Tag = "tag_SerieNotaFiscal_Simplificado"
        Me.btn_SerieNF.Text = "..."
        Me.btn_SerieNF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SerieNF.UseVisualStyleBackColor = True
        '
        'lkb_Filial
        '
        Me.lkb_Filial.AutoSize = True
        Me.lkb_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Filial.LinkColor = System.Drawing.Color.Black
        Me.lkb_Filial.Location = New System.Drawing.Point(116, 51)
        Me.lkb_Filial.Name = "lkb_Filial"
        Me.lkb_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lkb_Filial.TabIndex = 247
        Me.lkb_Filial.TabStop = True
        Me.lkb_Filial.Tag = ""
        Me.lkb_Filial.Text = "Filial"
        '
        'lbl_SerieNF
        '
        Me.lbl_SerieNF.AutoSize = True
        Me.lbl_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SerieNF.Location = New System.Drawing.Point(647, 51)
        Me.lbl_SerieNF.Name = "lbl_SerieNF"
        Me.lbl_SerieNF.Size = New System.Drawing.Size(114, 13)
        Me.lbl_SerieNF.TabIndex = 13
        Me.lbl_SerieNF.Tag = "tag_SerieNotaFiscal_Simplificado"
        Me.lbl_SerieNF.Text = "SERIE NOTA FISCAL"
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(167, 47)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 5
        Me.ed_Filial.Tag = "tag_Filial"
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_SerieNF
        '
        Me.txt_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SerieNF.Location = New System.Drawing.Point(556, 47)
        Me.txt_SerieNF.Name = "txt_SerieNF"
        Me.txt_SerieNF.Size = New System.Drawing.Size(60, 21)
        Me.txt_SerieNF.TabIndex = 7
        Me.txt_SerieNF.TabStop = False
        Me.txt_SerieNF.Tag = "tag_SerieNotaFiscal_Simplificado"
        Me.txt_SerieNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(255, 51)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 246
        Me.lbl_Filial.Tag = ""
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(227, 46)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 245
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Tag = ""
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(167, 3)
        Me.txt_Codigo.MaxLength = 9
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        Me.txt_Codigo.Tag = ""
        '
        'btnCadastroCliente
        '
        Me.btnCadastroCliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCadastroCliente.Location = New System.Drawing.Point(275, 24)
        Me.btnCadastroCliente.Name = "btnCadastroCliente"
        Me.btnCadastroCliente.Size = New System.Drawing.Size(25, 23)
        Me.btnCadastroCliente.TabIndex = 4
        Me.btnCadastroCliente.TabStop = False
        Me.btnCadastroCliente.Tag = ""
        Me.btnCadastroCliente.Text = "..."
        Me.btnCadastroCliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCadastroCliente.UseVisualStyleBackColor = True
        '
        'lkb_Cliente
        '
        Me.lkb_Cliente.AutoSize = True
        Me.lkb_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Cliente.LinkColor = System.Drawing.Color.Black
        Me.lkb_Cliente.Location = New System.Drawing.Point(103, 30)
        Me.lkb_Cliente.Name = "lkb_Cliente"
        Me.lkb_Cliente.Size = New System.Drawing.Size(46, 13)
        Me.lkb_Cliente.TabIndex = 238
        Me.lkb_Cliente.TabStop = True
        Me.lkb_Cliente.Tag = ""
        Me.lkb_Cliente.Text = "Cliente"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Tag = ""
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt, Me.lab_UsuarioAutorizou_Credito, Me.ed_UsuarioAutorizou_Credito, Me.lbl_UsuarioAutorizou_Credito, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.lbl_UsuarioAutorizou_Desconto, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.lbl_UsuarioAutorizou_DescontoItens})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1284, 22)
        Me.stb_Usuarios.TabIndex = 0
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
        Me.ed_DtAtualizacao.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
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
        'lab_UsuarioAutorizou_Credito
        '
        Me.lab_UsuarioAutorizou_Credito.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.lab_UsuarioAutorizou_Credito.Name = "lab_UsuarioAutorizou_Credito"
        Me.lab_UsuarioAutorizou_Credito.Size = New System.Drawing.Size(110, 17)
        Me.lab_UsuarioAutorizou_Credito.Text = " Crédito Autorizado"
        '
        'ed_UsuarioAutorizou_Credito
        '
        Me.ed_UsuarioAutorizou_Credito.Name = "ed_UsuarioAutorizou_Credito"
        Me.ed_UsuarioAutorizou_Credito.Size = New System.Drawing.Size(31, 17)
        Me.ed_UsuarioAutorizou_Credito.Text = " por "
        '
        'lbl_UsuarioAutorizou_Credito
        '
        Me.lbl_UsuarioAutorizou_Credito.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAutorizou_Credito.Name = "lbl_UsuarioAutorizou_Credito"
        Me.lbl_UsuarioAutorizou_Credito.Size = New System.Drawing.Size(154, 17)
        Me.lbl_UsuarioAutorizou_Credito.Text = "Usuário Autorizou Crédito "
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(68, 17)
        Me.ToolStripStatusLabel1.Text = " Autorizado"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(31, 17)
        Me.ToolStripStatusLabel2.Text = " por "
        '
        'lbl_UsuarioAutorizou_Desconto
        '
        Me.lbl_UsuarioAutorizou_Desconto.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAutorizou_Desconto.Name = "lbl_UsuarioAutorizou_Desconto"
        Me.lbl_UsuarioAutorizou_Desconto.Size = New System.Drawing.Size(110, 15)
        Me.lbl_UsuarioAutorizou_Desconto.Text = "Usuário Autorizou "
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(96, 15)
        Me.ToolStripStatusLabel3.Text = " Autorizado Itens"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(31, 15)
        Me.ToolStripStatusLabel4.Text = " por "
        '
        'lbl_UsuarioAutorizou_DescontoItens
        '
        Me.lbl_UsuarioAutorizou_DescontoItens.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAutorizou_DescontoItens.Name = "lbl_UsuarioAutorizou_DescontoItens"
        Me.lbl_UsuarioAutorizou_DescontoItens.Size = New System.Drawing.Size(110, 15)
        Me.lbl_UsuarioAutorizou_DescontoItens.Text = "Usuário Autorizou "
        '
        'CepService1
        '
        Me.CepService1.Credentials = Nothing
        Me.CepService1.Url = "http://www.byjg.com.br/site/webservice.php/ws/cep"
        Me.CepService1.UseDefaultCredentials = False
        '
        'frm_Notas_Faturamento_Simplificado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1284, 963)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Notas_Faturamento_Simplificado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Nota Fiscal de Venda "
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.pnGrid.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.imgProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbValoresTotais.ResumeLayout(False)
        Me.gbValoresTotais.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.PanelGeral.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.PanelVlIcms.ResumeLayout(False)
        Me.PanelVlIcms.PerformLayout()
        Me.PanelVlIcmsSt.ResumeLayout(False)
        Me.PanelVlIcmsSt.PerformLayout()
        Me.PanelFcp.ResumeLayout(False)
        Me.PanelFcp.PerformLayout()
        Me.PanelIpi.ResumeLayout(False)
        Me.PanelIpi.PerformLayout()
        Me.PanelImpostos.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.PanelItensTalroLix.ResumeLayout(False)
        Me.PanelQtdeTotalTalroLix.ResumeLayout(False)
        Me.PanelQtdeTotalTalroLix.PerformLayout()
        Me.PanelQtdeCharuto.ResumeLayout(False)
        Me.PanelQtdeCharuto.PerformLayout()
        Me.PanelQtdeCigarro.ResumeLayout(False)
        Me.PanelQtdeCigarro.PerformLayout()
        Me.PanelQtdeBebida.ResumeLayout(False)
        Me.PanelQtdeBebida.PerformLayout()
        Me.PanelQtdeFumo.ResumeLayout(False)
        Me.PanelQtdeFumo.PerformLayout()
        Me.pnlItens.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlComplemento.ResumeLayout(False)
        Me.pnlComplemento.PerformLayout()
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.pnl_Tabela_Preco.ResumeLayout(False)
        Me.pnl_Tabela_Preco.PerformLayout()
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        Me.Panel_DataEntrega.ResumeLayout(False)
        Me.Panel_DataEntrega.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.lay_Produto.ResumeLayout(False)
        Me.lay_Produto.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
