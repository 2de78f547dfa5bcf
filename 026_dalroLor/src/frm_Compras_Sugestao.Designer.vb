Partial Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

    'NOTA: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Compras_Sugestao))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lab_Requisicao_Saida = New System.Windows.Forms.Label()
        Me.cmb_Requisicao_Saida = New System.Windows.Forms.ComboBox()
        Me.lab_SaidasProducao = New System.Windows.Forms.Label()
        Me.lab_SaidasFracionadas = New System.Windows.Forms.Label()
        Me.cmb_SaidasProducao = New System.Windows.Forms.ComboBox()
        Me.cmb_SaidasFracionadas = New System.Windows.Forms.ComboBox()
        Me.labelExibirSugestaoZerada = New System.Windows.Forms.Label()
        Me.cmb_ExibirSugestaoZerada = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_ValidarOutrasNF = New System.Windows.Forms.ComboBox()
        Me.txt_Fornecedor_Principal = New System.Windows.Forms.TextBox()
        Me.lab_Fornecedor_Principal = New System.Windows.Forms.Label()
        Me.btn_Fornecedor_Principal = New System.Windows.Forms.Button()
        Me.lbl_Fornecedor_Principal = New System.Windows.Forms.Label()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.lab_Marca = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_DtEmissao_Inicio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_DtEmissao_Fim = New System.Windows.Forms.TextBox()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.lbl_Fornecedor = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Fornecedor = New System.Windows.Forms.TextBox()
        Me.btn_Fornecedor = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_GERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ULTIMA_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_REPOSICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ULTIMA_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MAXIMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SUGESTAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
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
        Me.tab_Cotacao = New System.Windows.Forms.TabPage()
        Me.dgv_Cotacao = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FRETE_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ANTERIOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ATUALIZADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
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
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Executar, Me.btn_Pesquisar, Me.separador1, Me.btn_Imprimir, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading, Me.btn_Todos, Me.btn_Nenhum})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1109, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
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
        'Loading
        '
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(1082, 1)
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
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos os Produtos"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos os Produtos"
        '
        'GroupBox2
        '
        Me.GroupBox2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox2.Controls.Add(Me.lab_Requisicao_Saida)
        Me.GroupBox2.Controls.Add(Me.cmb_Requisicao_Saida)
        Me.GroupBox2.Controls.Add(Me.lab_SaidasProducao)
        Me.GroupBox2.Controls.Add(Me.lab_SaidasFracionadas)
        Me.GroupBox2.Controls.Add(Me.cmb_SaidasProducao)
        Me.GroupBox2.Controls.Add(Me.cmb_SaidasFracionadas)
        Me.GroupBox2.Controls.Add(Me.labelExibirSugestaoZerada)
        Me.GroupBox2.Controls.Add(Me.cmb_ExibirSugestaoZerada)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cmb_ValidarOutrasNF)
        Me.GroupBox2.Controls.Add(Me.txt_Fornecedor_Principal)
        Me.GroupBox2.Controls.Add(Me.lab_Fornecedor_Principal)
        Me.GroupBox2.Controls.Add(Me.btn_Fornecedor_Principal)
        Me.GroupBox2.Controls.Add(Me.lbl_Fornecedor_Principal)
        Me.GroupBox2.Controls.Add(Me.txt_Marca)
        Me.GroupBox2.Controls.Add(Me.lab_Marca)
        Me.GroupBox2.Controls.Add(Me.btn_Marca)
        Me.GroupBox2.Controls.Add(Me.lbl_Marca)
        Me.GroupBox2.Controls.Add(Me.txt_Grupo)
        Me.GroupBox2.Controls.Add(Me.lbl_Grupo)
        Me.GroupBox2.Controls.Add(Me.btn_Grupo)
        Me.GroupBox2.Controls.Add(Me.lab_Grupo)
        Me.GroupBox2.Controls.Add(Me.txt_SubGrupo)
        Me.GroupBox2.Controls.Add(Me.lbl_SubGrupo)
        Me.GroupBox2.Controls.Add(Me.btn_SubGrupo)
        Me.GroupBox2.Controls.Add(Me.lab_SubGrupo)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txt_DtEmissao_Inicio)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txt_DtEmissao_Fim)
        Me.GroupBox2.Controls.Add(Me.btn_Produto)
        Me.GroupBox2.Controls.Add(Me.txt_Produto)
        Me.GroupBox2.Controls.Add(Me.lbl_Produto)
        Me.GroupBox2.Controls.Add(Me.lab_Produto)
        Me.GroupBox2.Controls.Add(Me.ed_Filial)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btn_Filial)
        Me.GroupBox2.Controls.Add(Me.lbl_Filial)
        Me.GroupBox2.Controls.Add(Me.stb_Usuarios)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(324, 322)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sugestão de Compra"
        '
        'lab_Requisicao_Saida
        '
        Me.lab_Requisicao_Saida.AutoSize = True
        Me.lab_Requisicao_Saida.Location = New System.Drawing.Point(51, 307)
        Me.lab_Requisicao_Saida.Name = "lab_Requisicao_Saida"
        Me.lab_Requisicao_Saida.Size = New System.Drawing.Size(126, 13)
        Me.lab_Requisicao_Saida.TabIndex = 300
        Me.lab_Requisicao_Saida.Text = "Exibir Requisições Saídas"
        '
        'cmb_Requisicao_Saida
        '
        Me.cmb_Requisicao_Saida.AutoCompleteCustomSource.AddRange(New String() {"Não", "Sim"})
        Me.cmb_Requisicao_Saida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Requisicao_Saida.FormattingEnabled = True
        Me.cmb_Requisicao_Saida.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Requisicao_Saida.Location = New System.Drawing.Point(182, 304)
        Me.cmb_Requisicao_Saida.Name = "cmb_Requisicao_Saida"
        Me.cmb_Requisicao_Saida.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Requisicao_Saida.TabIndex = 299
        '
        'lab_SaidasProducao
        '
        Me.lab_SaidasProducao.AutoSize = True
        Me.lab_SaidasProducao.Location = New System.Drawing.Point(36, 284)
        Me.lab_SaidasProducao.Name = "lab_SaidasProducao"
        Me.lab_SaidasProducao.Size = New System.Drawing.Size(141, 13)
        Me.lab_SaidasProducao.TabIndex = 298
        Me.lab_SaidasProducao.Text = "Considerar Saídas Produção"
        '
        'lab_SaidasFracionadas
        '
        Me.lab_SaidasFracionadas.AutoSize = True
        Me.lab_SaidasFracionadas.Location = New System.Drawing.Point(22, 260)
        Me.lab_SaidasFracionadas.Name = "lab_SaidasFracionadas"
        Me.lab_SaidasFracionadas.Size = New System.Drawing.Size(154, 13)
        Me.lab_SaidasFracionadas.TabIndex = 296
        Me.lab_SaidasFracionadas.Text = "Considerar Saidas Fracionadas"
        '
        'cmb_SaidasProducao
        '
        Me.cmb_SaidasProducao.AutoCompleteCustomSource.AddRange(New String() {"Não", "Sim"})
        Me.cmb_SaidasProducao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SaidasProducao.FormattingEnabled = True
        Me.cmb_SaidasProducao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_SaidasProducao.Location = New System.Drawing.Point(182, 280)
        Me.cmb_SaidasProducao.Name = "cmb_SaidasProducao"
        Me.cmb_SaidasProducao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_SaidasProducao.TabIndex = 297
        '
        'cmb_SaidasFracionadas
        '
        Me.cmb_SaidasFracionadas.AutoCompleteCustomSource.AddRange(New String() {"Não", "Sim"})
        Me.cmb_SaidasFracionadas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SaidasFracionadas.FormattingEnabled = True
        Me.cmb_SaidasFracionadas.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_SaidasFracionadas.Location = New System.Drawing.Point(182, 256)
        Me.cmb_SaidasFracionadas.Name = "cmb_SaidasFracionadas"
        Me.cmb_SaidasFracionadas.Size = New System.Drawing.Size(60, 21)
        Me.cmb_SaidasFracionadas.TabIndex = 295
        '
        'labelExibirSugestaoZerada
        '
        Me.labelExibirSugestaoZerada.AutoSize = True
        Me.labelExibirSugestaoZerada.Location = New System.Drawing.Point(58, 236)
        Me.labelExibirSugestaoZerada.Name = "labelExibirSugestaoZerada"
        Me.labelExibirSugestaoZerada.Size = New System.Drawing.Size(118, 13)
        Me.labelExibirSugestaoZerada.TabIndex = 294
        Me.labelExibirSugestaoZerada.Text = "Exibir Sugestão Zerada"
        '
        'cmb_ExibirSugestaoZerada
        '
        Me.cmb_ExibirSugestaoZerada.AutoCompleteCustomSource.AddRange(New String() {"Não", "Sim"})
        Me.cmb_ExibirSugestaoZerada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ExibirSugestaoZerada.FormattingEnabled = True
        Me.cmb_ExibirSugestaoZerada.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ExibirSugestaoZerada.Location = New System.Drawing.Point(182, 232)
        Me.cmb_ExibirSugestaoZerada.Name = "cmb_ExibirSugestaoZerada"
        Me.cmb_ExibirSugestaoZerada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ExibirSugestaoZerada.TabIndex = 293
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(73, 212)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 13)
        Me.Label7.TabIndex = 292
        Me.Label7.Text = "Exibir Outras Saídas"
        '
        'cmb_ValidarOutrasNF
        '
        Me.cmb_ValidarOutrasNF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ValidarOutrasNF.FormattingEnabled = True
        Me.cmb_ValidarOutrasNF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ValidarOutrasNF.Location = New System.Drawing.Point(182, 208)
        Me.cmb_ValidarOutrasNF.Name = "cmb_ValidarOutrasNF"
        Me.cmb_ValidarOutrasNF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ValidarOutrasNF.TabIndex = 291
        '
        'txt_Fornecedor_Principal
        '
        Me.txt_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor_Principal.Location = New System.Drawing.Point(182, 184)
        Me.txt_Fornecedor_Principal.Name = "txt_Fornecedor_Principal"
        Me.txt_Fornecedor_Principal.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor_Principal.TabIndex = 12
        Me.txt_Fornecedor_Principal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Fornecedor_Principal
        '
        Me.lab_Fornecedor_Principal.AutoSize = True
        Me.lab_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Fornecedor_Principal.Location = New System.Drawing.Point(72, 188)
        Me.lab_Fornecedor_Principal.Name = "lab_Fornecedor_Principal"
        Me.lab_Fornecedor_Principal.Size = New System.Drawing.Size(104, 13)
        Me.lab_Fornecedor_Principal.TabIndex = 289
        Me.lab_Fornecedor_Principal.Text = "Fornecedor Principal"
        '
        'btn_Fornecedor_Principal
        '
        Me.btn_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor_Principal.Location = New System.Drawing.Point(242, 183)
        Me.btn_Fornecedor_Principal.Name = "btn_Fornecedor_Principal"
        Me.btn_Fornecedor_Principal.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor_Principal.TabIndex = 13
        Me.btn_Fornecedor_Principal.TabStop = False
        Me.btn_Fornecedor_Principal.Text = "..."
        Me.btn_Fornecedor_Principal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor_Principal.UseVisualStyleBackColor = True
        '
        'lbl_Fornecedor_Principal
        '
        Me.lbl_Fornecedor_Principal.AutoSize = True
        Me.lbl_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor_Principal.Location = New System.Drawing.Point(269, 188)
        Me.lbl_Fornecedor_Principal.Name = "lbl_Fornecedor_Principal"
        Me.lbl_Fornecedor_Principal.Size = New System.Drawing.Size(142, 13)
        Me.lbl_Fornecedor_Principal.TabIndex = 290
        Me.lbl_Fornecedor_Principal.Text = "FORNECEDOR PRINCIPAL"
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(182, 161)
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 10
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Marca
        '
        Me.lab_Marca.AutoSize = True
        Me.lab_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Marca.Location = New System.Drawing.Point(140, 165)
        Me.lab_Marca.Name = "lab_Marca"
        Me.lab_Marca.Size = New System.Drawing.Size(36, 13)
        Me.lab_Marca.TabIndex = 244
        Me.lab_Marca.Text = "Marca"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(242, 160)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 11
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(269, 165)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 245
        Me.lbl_Marca.Text = "MARCA"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(182, 137)
        Me.txt_Grupo.MaxLength = 6
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 8
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(269, 141)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 241
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(242, 136)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 9
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'lab_Grupo
        '
        Me.lab_Grupo.AutoSize = True
        Me.lab_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo.Location = New System.Drawing.Point(140, 141)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(36, 13)
        Me.lab_Grupo.TabIndex = 240
        Me.lab_Grupo.Text = "Grupo"
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Location = New System.Drawing.Point(182, 113)
        Me.txt_SubGrupo.MaxLength = 6
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 6
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(269, 117)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 237
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(242, 112)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 7
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lab_SubGrupo
        '
        Me.lab_SubGrupo.AutoSize = True
        Me.lab_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo.Location = New System.Drawing.Point(122, 117)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(54, 13)
        Me.lab_SubGrupo.TabIndex = 236
        Me.lab_SubGrupo.Text = "SubGrupo"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(59, 47)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(117, 13)
        Me.Label15.TabIndex = 232
        Me.Label15.Tag = "tag_dtinicio"
        Me.Label15.Text = "Data de Emissão de"
        '
        'txt_DtEmissao_Inicio
        '
        Me.txt_DtEmissao_Inicio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Inicio.Location = New System.Drawing.Point(182, 42)
        Me.txt_DtEmissao_Inicio.Name = "txt_DtEmissao_Inicio"
        Me.txt_DtEmissao_Inicio.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEmissao_Inicio.TabIndex = 0
        Me.txt_DtEmissao_Inicio.Tag = ""
        Me.txt_DtEmissao_Inicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(273, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 233
        Me.Label1.Tag = "tag_dtfim"
        Me.Label1.Text = "à"
        '
        'txt_DtEmissao_Fim
        '
        Me.txt_DtEmissao_Fim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Fim.Location = New System.Drawing.Point(292, 42)
        Me.txt_DtEmissao_Fim.Name = "txt_DtEmissao_Fim"
        Me.txt_DtEmissao_Fim.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEmissao_Fim.TabIndex = 1
        Me.txt_DtEmissao_Fim.Tag = ""
        Me.txt_DtEmissao_Fim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(242, 88)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 5
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'txt_Produto
        '
        Me.txt_Produto.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(182, 89)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 4
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(270, 93)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 7
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_Produto.Location = New System.Drawing.Point(131, 93)
        Me.lab_Produto.Name = "lab_Produto"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
