Partial Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Historico_Materiais))
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.tab_Historico = New System.Windows.Forms.TabControl()
        Me.tab_Faturamento = New System.Windows.Forms.TabPage()
        Me.dgv_Vendas = New System.Windows.Forms.DataGridView()
        Me.CD_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_ITEM_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_OutrasNF = New System.Windows.Forms.TabPage()
        Me.dgv_OutrasNF = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_DISTRATO_OUTRAS_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_FATOR_CONVERSAO_OUTRAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_CONVERTIDO_OUTRAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Compras = New System.Windows.Forms.TabPage()
        Me.dgv_Compras = New System.Windows.Forms.DataGridView()
        Me.tab_Cotacao = New System.Windows.Forms.TabPage()
        Me.dgv_Cotacao = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FRETE_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MOEDA_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IPI_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_REDUCAO_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ICMS_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ICMS_SUBST_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FRETE_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Solicitacao = New System.Windows.Forms.TabPage()
        Me.dgv_Solicitacao = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SOLICITACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DATA_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Ordem_Compra = New System.Windows.Forms.TabPage()
        Me.dgv_OrdemCompra = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_RECEBIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ENTREGA_PREVISTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NOTA_FISCAL_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_COTACAO_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FRETE_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MOEDA_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_FATOR_CONVERSAO_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_CONVERTIDA_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_CONVERTIDO_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Orcamentos = New System.Windows.Forms.TabPage()
        Me.dgv_Orcamentos = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO_ORCAMENTOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE_ORCAMENTOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_ORCAMENTOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_ITENS_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_LIQUIDO_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Requisicao = New System.Windows.Forms.TabPage()
        Me.dgv_Requisicoes = New System.Windows.Forms.DataGridView()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_FATOR_CONVERSAO_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn52 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_CONVERTIDA_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn53 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_CONVERTIDO_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Pedidos = New System.Windows.Forms.TabPage()
        Me.dgv_Pedidos = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tag_PreVenda = New System.Windows.Forms.TabPage()
        Me.dgv_Pre_Venda = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_PRE_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn42 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn44 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn45 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn47 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_PDV = New System.Windows.Forms.TabPage()
        Me.dgv_PDV = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn48 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn49 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_PDV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn54 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CUPOM_FISCAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_SERIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn55 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn56 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn57 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Ordem_Producao_Produzidos = New System.Windows.Forms.TabPage()
        Me.dgv_Ordem_Producao_Produzido = New System.Windows.Forms.DataGridView()
        Me.CD_EMPRESA_OP_PRODUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL_OP_PRODUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTRADA_OP_PRODUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ENTRADA_OP_PRODUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE_OP_PRODUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Ordem_Producao_Consumo = New System.Windows.Forms.TabPage()
        Me.dgv_Ordem_Producao_Consumo = New System.Windows.Forms.DataGridView()
        Me.CD_EMPRESA_OP_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL_OP_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTRADA_OP_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ENTRADA_OP_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE_OP_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_APONTADA_OP_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Ordem_Servico = New System.Windows.Forms.TabPage()
        Me.dgv_Ordem_Servico = New System.Windows.Forms.DataGridView()
        Me.CD_EMPRESA_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ORDEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TERCEIRO_OS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_OS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_OS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_SITUACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SITUACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Historico_Vl_Venda = New System.Windows.Forms.TabPage()
        Me.dgv_Historico_Vl_Venda = New System.Windows.Forms.DataGridView()
        Me.DT_ATUALIZACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ANTERIOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ATUALIZADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ULTIMA_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_COFINS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FRETE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTRAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PR_LUCRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PR_DESPESAS_FIXAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Contagem_Estoque = New System.Windows.Forms.TabPage()
        Me.dgvContagemEstoque = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO_CONTAGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL_CONTAGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_LANCAMENTO_CONTAGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_CONTAGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabLote = New System.Windows.Forms.TabPage()
        Me.dgv_Lotes = New System.Windows.Forms.DataGridView()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_FABRICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_LOTE_ORIGINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_REQUISICAO_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PEDIDOS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_TOTAL_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SAFRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SAFRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PENEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CERTIFICADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.pStatus = New System.Windows.Forms.Panel()
        Me.grb_Status = New System.Windows.Forms.GroupBox()
        Me.rd_Reprovado = New System.Windows.Forms.RadioButton()
        Me.rd_Cancelado = New System.Windows.Forms.RadioButton()
        Me.rd_Todos = New System.Windows.Forms.RadioButton()
        Me.rd_Parcial = New System.Windows.Forms.RadioButton()
        Me.rd_ConcluidoFaturado = New System.Windows.Forms.RadioButton()
        Me.rd_Pendente = New System.Windows.Forms.RadioButton()
        Me.lab_Status = New System.Windows.Forms.Label()
        Me.pNumeroSerie = New System.Windows.Forms.Panel()
        Me.txt_Serie = New System.Windows.Forms.TextBox()
        Me.lab_Serie = New System.Windows.Forms.Label()
        Me.pMaterial = New System.Windows.Forms.Panel()
        Me.pFilial = New System.Windows.Forms.Panel()
        Me.pEmpresa = New System.Windows.Forms.Panel()
        Me.pEntidade = New System.Windows.Forms.Panel()
        Me.pDataEmissao = New System.Windows.Forms.Panel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_RECEBIMENTO_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_OPERACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_FATOR_CONVERSAO_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_CONVERTIDA_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_CONVERTIDO_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IPI_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FRETE_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FRETEAP_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ICMS_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS_ST_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ICMS_ST_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MVA_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.tab_Historico.SuspendLayout()
        Me.tab_Faturamento.SuspendLayout()
        CType(Me.dgv_Vendas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_OutrasNF.SuspendLayout()
        CType(Me.dgv_OutrasNF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Compras.SuspendLayout()
        CType(Me.dgv_Compras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Cotacao.SuspendLayout()
        CType(Me.dgv_Cotacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Solicitacao.SuspendLayout()
        CType(Me.dgv_Solicitacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Ordem_Compra.SuspendLayout()
        CType(Me.dgv_OrdemCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Orcamentos.SuspendLayout()
        CType(Me.dgv_Orcamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Requisicao.SuspendLayout()
        CType(Me.dgv_Requisicoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Pedidos.SuspendLayout()
        CType(Me.dgv_Pedidos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tag_PreVenda.SuspendLayout()
        CType(Me.dgv_Pre_Venda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_PDV.SuspendLayout()
        CType(Me.dgv_PDV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Ordem_Producao_Produzidos.SuspendLayout()
        CType(Me.dgv_Ordem_Producao_Produzido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Ordem_Producao_Consumo.SuspendLayout()
        CType(Me.dgv_Ordem_Producao_Consumo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Ordem_Servico.SuspendLayout()
        CType(Me.dgv_Ordem_Servico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Historico_Vl_Venda.SuspendLayout()
        CType(Me.dgv_Historico_Vl_Venda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Contagem_Estoque.SuspendLayout()
        CType(Me.dgvContagemEstoque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLote.SuspendLayout()
        CType(Me.dgv_Lotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_Filtro.SuspendLayout()
        Me.pStatus.SuspendLayout()
        Me.grb_Status.SuspendLayout()
        Me.pNumeroSerie.SuspendLayout()
        Me.pMaterial.SuspendLayout()
        Me.pFilial.SuspendLayout()
        Me.pEmpresa.SuspendLayout()
        Me.pEntidade.SuspendLayout()
        Me.pDataEmissao.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.SuspendLayout()
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(38, 22)
        Me.BindingNavigatorCountItem.Text = "de {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number de items"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.BindingNavigatorPositionItem.ToolTipText = "Posição Atual"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'nav_Bar
        '
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Me.ToolStripLabel1
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.btn_Imprimir, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.separador4})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1364, 25)
        Me.nav_Bar.TabIndex = 0
        Me.nav_Bar.Text = "BindingNavigator1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel1.Text = "of {0}"
        Me.ToolStripLabel1.ToolTipText = "Total number de items"
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.ToolTipText = "Ajuda"
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.ToolTipText = "Pesquisa"
        '
        'btn_Limpar
        '
        Me.btn_Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Limpar.Image = CType(resources.GetObject("btn_Limpar.Image"), System.Drawing.Image)
        Me.btn_Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Limpar.Name = "btn_Limpar"
        Me.btn_Limpar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Limpar.ToolTipText = "Limpar Campos"
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Move first"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Move previous"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.AccessibleName = "Position"
        Me.ToolStripTextBox1.AutoSize = False
        Me.ToolStripTextBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(50, 21)
        Me.ToolStripTextBox1.Text = "0"
        Me.ToolStripTextBox1.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox1.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Move next"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "Move last"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.ToolTipText = "Fechar Janela Atual"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(112, 2)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(227, 2)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(206, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 99
        Me.Label15.Text = "à"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(31, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 13)
        Me.Label14.TabIndex = 98
        Me.Label14.Text = "Data Emissão"
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(203, 6)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Produto.TabIndex = 93
        Me.lbl_Produto.Text = "MATERIAL"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(175, 1)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 9
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(57, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 92
        Me.Label2.Text = "Produto"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(112, 2)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 8
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(203, 7)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 89
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(175, 1)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 3
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(53, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(112, 2)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 2
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(203, 6)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 87
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(175, 1)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 7
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(75, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(112, 2)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 6
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(203, 6)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 85
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(175, 1)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 5
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(54, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "Empresa"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(112, 2)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 4
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tab_Historico
        '
        Me.tab_Historico.Controls.Add(Me.tab_Faturamento)
        Me.tab_Historico.Controls.Add(Me.tab_OutrasNF)
        Me.tab_Historico.Controls.Add(Me.tab_Compras)
        Me.tab_Historico.Controls.Add(Me.tab_Cotacao)
        Me.tab_Historico.Controls.Add(Me.tab_Solicitacao)
        Me.tab_Historico.Controls.Add(Me.tab_Ordem_Compra)
        Me.tab_Historico.Controls.Add(Me.tab_Orcamentos)
        Me.tab_Historico.Controls.Add(Me.tab_Requisicao)
        Me.tab_Historico.Controls.Add(Me.tab_Pedidos)
        Me.tab_Historico.Controls.Add(Me.tag_PreVenda)
        Me.tab_Historico.Controls.Add(Me.tab_PDV)
        Me.tab_Historico.Controls.Add(Me.tab_Ordem_Producao_Produzidos)
        Me.tab_Historico.Controls.Add(Me.tab_Ordem_Producao_Consumo)
        Me.tab_Historico.Controls.Add(Me.tab_Ordem_Servico)
        Me.tab_Historico.Controls.Add(Me.tab_Historico_Vl_Venda)
        Me.tab_Historico.Controls.Add(Me.tab_Contagem_Estoque)
        Me.tab_Historico.Controls.Add(Me.tabLote)
        Me.tab_Historico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Historico.Location = New System.Drawing.Point(0, 0)
        Me.tab_Historico.Name = "tab_Historico"
        Me.tab_Historico.SelectedIndex = 0
        Me.tab_Historico.Size = New System.Drawing.Size(1364, 405)
        Me.tab_Historico.TabIndex = 0
        '
        'tab_Faturamento
        '
        Me.tab_Faturamento.Controls.Add(Me.dgv_Vendas)
        Me.tab_Faturamento.Location = New System.Drawing.Point(4, 22)
        Me.tab_Faturamento.Name = "tab_Faturamento"
        Me.tab_Faturamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Faturamento.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Faturamento.TabIndex = 0
        Me.tab_Faturamento.Text = "Vendas"
        Me.tab_Faturamento.UseVisualStyleBackColor = True
        '
        'dgv_Vendas
        '
        Me.dgv_Vendas.AllowUserToAddRows = False
        Me.dgv_Vendas.AllowUserToDeleteRows = False
        DataGridViewCellStyle33.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Vendas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle33
        Me.dgv_Vendas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Vendas.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Vendas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Vendas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA, Me.CD_FILIAL, Me.CD_LANCAMENTO, Me.DT_EMISSAO, Me.NR_DOCUMENTO, Me.DS_CLIENTE, Me.NR_QUANIDADE, Me.VL_UNITARIO, Me.VL_DESCONTO_ITEM, Me.VL_TOTAL_ITEM_NF, Me.VL_TOTAL_LIQUIDO})
        Me.dgv_Vendas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Vendas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Vendas.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Vendas.Name = "dgv_Vendas"
        Me.dgv_Vendas.RowHeadersWidth = 5
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Vendas.RowsDefaultCellStyle = DataGridViewCellStyle19
        Me.dgv_Vendas.RowTemplate.Height = 16
        Me.dgv_Vendas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Vendas.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Vendas.TabIndex = 21
        '
        'CD_EMPRESA
        '
        Me.CD_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA.DefaultCellStyle = DataGridViewCellStyle20
        Me.CD_EMPRESA.FillWeight = 10.15228!
        Me.CD_EMPRESA.HeaderText = "Emp."
        Me.CD_EMPRESA.Name = "CD_EMPRESA"
        Me.CD_EMPRESA.Width = 40
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle21
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 40
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle22
        Me.CD_LANCAMENTO.HeaderText = "Lanc."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Width = 66
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.Format = "d"
        DataGridViewCellStyle23.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle23
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.Width = 85
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.MinimumWidth = 150
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.Width = 150
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE.DataPropertyName = "DS_CLIENTE"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_CLIENTE.DefaultCellStyle = DataGridViewCellStyle27
        Me.DS_CLIENTE.HeaderText = "Cliente"
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        '
        'NR_QUANIDADE
        '
        Me.NR_QUANIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANIDADE.DefaultCellStyle = DataGridViewCellStyle28
        Me.NR_QUANIDADE.HeaderText = "Quantidade"
        Me.NR_QUANIDADE.Name = "NR_QUANIDADE"
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle29
        Me.VL_UNITARIO.HeaderText = "Valor Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.Width = 110
        '
        'VL_DESCONTO_ITEM
        '
        Me.VL_DESCONTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_ITEM.DataPropertyName = "VL_DESCONTO_ITEM"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_DESCONTO_ITEM.DefaultCellStyle = DataGridViewCellStyle32
        Me.VL_DESCONTO_ITEM.HeaderText = "Desconto"
        Me.VL_DESCONTO_ITEM.Name = "VL_DESCONTO_ITEM"
        Me.VL_DESCONTO_ITEM.ReadOnly = True
        Me.VL_DESCONTO_ITEM.Width = 110
        '
        'VL_TOTAL_ITEM_NF
        '
        Me.VL_TOTAL_ITEM_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()

    End Sub
End Class
