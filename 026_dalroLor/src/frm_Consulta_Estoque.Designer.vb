Partial Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Consulta_Estoque))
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
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Cotacao_Compra = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Imprimir_Selecionados = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Pesquisados = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.txt_NrCod_Inteligente = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.txt_Nome_Produto = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.lab_Marca = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.txt_CodBarras = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_CodIdentificacao = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.LabelExibirNumeroSerieFaturados = New System.Windows.Forms.Label()
        Me.cmbExibirNumeroSerieFaturados = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumeroSerie = New System.Windows.Forms.TextBox()
        Me.txt_Tamanho = New System.Windows.Forms.TextBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.txt_Cor = New System.Windows.Forms.TextBox()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.txt_Box = New System.Windows.Forms.TextBox()
        Me.lab_Box = New System.Windows.Forms.Label()
        Me.txt_Lado = New System.Windows.Forms.TextBox()
        Me.lab_Lado = New System.Windows.Forms.Label()
        Me.txt_Estante = New System.Windows.Forms.TextBox()
        Me.lab_Estante = New System.Windows.Forms.Label()
        Me.txt_Corredor = New System.Windows.Forms.TextBox()
        Me.lab_Corredor = New System.Windows.Forms.Label()
        Me.txt_Localizacao_Estoque = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txt_Localizacao_Estoque_Cadastro = New System.Windows.Forms.TextBox()
        Me.lbl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.btn_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Button()
        Me.lab_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.Panel75 = New System.Windows.Forms.Panel()
        Me.Panel74 = New System.Windows.Forms.Panel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Estoque = New System.Windows.Forms.TabPage()
        Me.dgv_Estoque = New System.Windows.Forms.DataGridView()
        Me.lbl_Caracteristica_Produto = New System.Windows.Forms.Label()
        Me.dgv_Caracteristicas = New System.Windows.Forms.DataGridView()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Estoque_Totais = New System.Windows.Forms.DataGridView()
        Me.tab_Genericos = New System.Windows.Forms.TabPage()
        Me.dgv_Genericos = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_GENERICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA_SIMILARES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_SIMILARES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_RESERVADO_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Agregados = New System.Windows.Forms.TabPage()
        Me.dgv_Agregados = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_RESERVADO_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Series = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgv_Series = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL_SERIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL_SERIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_SERIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_SERIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_SERIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_NR_SERIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TOTAL_SERIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDetalhamentoMovimentacaoSeries = New System.Windows.Forms.DataGridView()
        Me.Origem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoOrigem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Documento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataEmissao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Entidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataOrdemMovimentacao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Lotes = New System.Windows.Forms.TabPage()
        Me.dgv_Lotes = New System.Windows.Forms.DataGridView()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_FABRICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_LOTE_ORIGINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.tab_Localizacao_Estoque = New System.Windows.Forms.TabPage()
        Me.dgv_Localizacao_Estoque_Filial = New System.Windows.Forms.DataGridView()
        Me.CD_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_LOCALIZACAO_ESTOQUE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CORREDOR_LOCALIZACAO_ESTOQUE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESTANTE_LOCALIZACAO_ESTOQUE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LADO_LOCALIZACAO_ESTOQUE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_BOX_LOCALIZACAO_ESTOQUE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_LOCALIZACAO_ESTOQUE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Codigo_Identificacao = New System.Windows.Forms.TabPage()
        Me.dgv_Codigos_Identificacao = New System.Windows.Forms.DataGridView()
        Me.CD_ID_CODIGO_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_CODIGO_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_CODIGO_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_CODIGO_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO_CODIGO_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Almoxarifado = New System.Windows.Forms.TabPage()
        Me.dgv_Almoxarifado = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbl_VlSaldo_Almoxarifado = New System.Windows.Forms.Label()
        Me.tab_Tabela_Preco = New System.Windows.Forms.TabPage()
        Me.dgv_Tabela_Preco = New System.Windows.Forms.DataGridView()
        Me.CD_TABELA_PRECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TABELA_PRECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_TABELA_PRECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO_TABELA_PRECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_TABELA_PRECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_TABELA_PRECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_TABELA_PRECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_COMISSAO_TABELA_PRECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Foto_Produto = New System.Windows.Forms.TabPage()
        Me.pic_Produto = New System.Windows.Forms.PictureBox()
        Me.dgv_Pesquisa_Foto = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL_FOTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO_FOTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CODBARRA_FOTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_FOTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ABREVIATURA_FOTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MARCA_FOTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_FOTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_VlVenda_Indice_Pagamento = New System.Windows.Forms.TabPage()
        Me.dgv_VlVenda_Indice_Pagamento = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_INDICE_VENDA_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_CALCULADO_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Ordens_Compra = New System.Windows.Forms.TabPage()
        Me.dgv_OrdensDeCompra = New System.Windows.Forms.DataGridView()
        Me.CD_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORNECEDOR_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORNECEDOR_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ENTREGA_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.scPrincipal = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cmbSemEstoque = New System.Windows.Forms.ComboBox()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.pnlNumeroSerie = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.pnl_FrPagto = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DS_IMAGEM_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CD_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CODBARRA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_INTELIGENTE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TIPO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TIPO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NCM_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MARCA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOCALIZACAO_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_COR_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TAMANHO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ULTIMA_COMPRA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_FINAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_REPOSICAO_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_DOIS_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_COM_IPI_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_RESERVADO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_COMPRA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_SERVICO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ENTREGA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PEDIDOS_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PRE_VENDA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_REQUISICAO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ALMOXARIFADO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_VENDA_MES_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_VENDA_ANO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BARRA_VERTICAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TIPO_ITEM_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_COMPRA_PENDENTE_TOTAIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_IMAGEM_ESTOQUE = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CODBARRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO_ESTQOUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_INTELIGENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TIPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TIPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NCM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MARCA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOCALIZACAO_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_COR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TAMANHO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ULTIMA_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_FINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_REPOSICAO_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_DOIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_COM_IPI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_COMPRA_PENDENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_RESERVADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ENTREGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PEDIDOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PRE_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_TRANSFERENCIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_VENDAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_VENDA_MES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_VENDA_ANO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TIPO_ITEM_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.Panel75.SuspendLayout()
        Me.Panel74.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Estoque.SuspendLayout()
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Caracteristicas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Estoque_Totais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Genericos.SuspendLayout()
        CType(Me.dgv_Genericos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Agregados.SuspendLayout()
        CType(Me.dgv_Agregados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Series.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgv_Series, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDetalhamentoMovimentacaoSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Lotes.SuspendLayout()
        CType(Me.dgv_Lotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Localizacao_Estoque.SuspendLayout()
        CType(Me.dgv_Localizacao_Estoque_Filial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Codigo_Identificacao.SuspendLayout()
        CType(Me.dgv_Codigos_Identificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Almoxarifado.SuspendLayout()
        CType(Me.dgv_Almoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Tabela_Preco.SuspendLayout()
        CType(Me.dgv_Tabela_Preco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Foto_Produto.SuspendLayout()
        CType(Me.pic_Produto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pesquisa_Foto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_VlVenda_Indice_Pagamento.SuspendLayout()
        CType(Me.dgv_VlVenda_Indice_Pagamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Ordens_Compra.SuspendLayout()
        CType(Me.dgv_OrdensDeCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scPrincipal.Panel1.SuspendLayout()
        Me.scPrincipal.Panel2.SuspendLayout()
        Me.scPrincipal.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.pnlNumeroSerie.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.pnl_FrPagto.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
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
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Cotacao_Compra, Me.separador4, Me.btn_Imprimir, Me.ToolStripSeparator4, Me.btn_Sair})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1344, 25)
        Me.nav_Bar.TabIndex = 0
        Me.nav_Bar.Text = "BindingNavigator1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel1.Text = "de {0}"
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
        'btn_Cotacao_Compra
        '
        Me.btn_Cotacao_Compra.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cotacao_Compra.Image = CType(resources.GetObject("btn_Cotacao_Compra.Image"), System.Drawing.Image)
        Me.btn_Cotacao_Compra.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cotacao_Compra.Name = "btn_Cotacao_Compra"
        Me.btn_Cotacao_Compra.Size = New System.Drawing.Size(23, 22)
        Me.btn_Cotacao_Compra.ToolTipText = "Cotação de Compra"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Imprimir_Selecionados, Me.btn_Imprimir_Pesquisados})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        Me.btn_Imprimir.ToolTipText = "Imprimir Dados Atuais"
        '
        'btn_Imprimir_Selecionados
        '
        Me.btn_Imprimir_Selecionados.Name = "btn_Imprimir_Selecionados"
        Me.btn_Imprimir_Selecionados.Size = New System.Drawing.Size(216, 22)
        Me.btn_Imprimir_Selecionados.Text = "Imprimir Item Selecionado"
        '
        'btn_Imprimir_Pesquisados
        '
        Me.btn_Imprimir_Pesquisados.Name = "btn_Imprimir_Pesquisados"
        Me.btn_Imprimir_Pesquisados.Size = New System.Drawing.Size(216, 22)
        Me.btn_Imprimir_Pesquisados.Text = "Imprimir Itens Pesquisados"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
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
        'txt_NrCod_Inteligente
        '
        Me.txt_NrCod_Inteligente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCod_Inteligente.Location = New System.Drawing.Point(173, 3)
        Me.txt_NrCod_Inteligente.MaxLength = 20
        Me.txt_NrCod_Inteligente.Name = "txt_NrCod_Inteligente"
        Me.txt_NrCod_Inteligente.Size = New System.Drawing.Size(135, 21)
        Me.txt_NrCod_Inteligente.TabIndex = 14
        Me.txt_NrCod_Inteligente.Tag = "tag_Codigo_Inteligente"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(69, 7)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(85, 13)
        Me.Label60.TabIndex = 242
        Me.Label60.Tag = "tag_Codigo_Inteligente"
        Me.Label60.Text = "Cód. Inteligente"
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(259, 7)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 148
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(233, 2)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 1
        Me.btn_Empresa.Tag = "tag_Empresa"
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(106, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 147
        Me.Label6.Tag = "tag_Empresa"
        Me.Label6.Text = "Empresa"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(173, 3)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 0
        Me.txt_Empresa.Tag = "tag_Empresa"
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Nome_Produto
        '
        Me.txt_Nome_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nome_Produto.Location = New System.Drawing.Point(173, 3)
        Me.txt_Nome_Produto.MaxLength = 200
        Me.txt_Nome_Produto.Name = "txt_Nome_Produto"
        Me.txt_Nome_Produto.Size = New System.Drawing.Size(432, 21)
        Me.txt_Nome_Produto.TabIndex = 15
        Me.txt_Nome_Produto.Tag = "tag_Nome_Produto"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(64, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 144
        Me.Label1.Tag = "tag_Nome_Produto"
        Me.Label1.Text = "Nome do Produto"
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(259, 7)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 142
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(233, 2)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 7
        Me.btn_Grupo.Tag = "tag_Grupo"
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(118, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 13)
        Me.Label7.TabIndex = 141
        Me.Label7.Tag = "tag_Grupo"
        Me.Label7.Text = "Grupo"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(173, 3)
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 6
        Me.txt_Grupo.Tag = "tag_Grupo"
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(173, 3)
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 10
        Me.txt_Marca.Tag = "tag_Marca"
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Marca
        '
        Me.lab_Marca.AutoSize = True
        Me.lab_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Marca.Location = New System.Drawing.Point(118, 7)
        Me.lab_Marca.Name = "lab_Marca"
        Me.lab_Marca.Size = New System.Drawing.Size(36, 13)
        Me.lab_Marca.TabIndex = 137
        Me.lab_Marca.Tag = "tag_Marca"
        Me.lab_Marca.Text = "Marca"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(233, 2)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 11
        Me.btn_Marca.Tag = "tag_Marca"
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(259, 7)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 138
        Me.lbl_Marca.Text = "MARCA"
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(259, 7)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 136
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(233, 2)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
