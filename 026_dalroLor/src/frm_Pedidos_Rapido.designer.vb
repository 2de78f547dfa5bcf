Partial Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Pedidos_Rapido))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Excluir_Item = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Excluir_Multiplos = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_ImprimirPedido = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirPedido_Modelo2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirPedido_Modelo3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirRomaneio = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImpressaoColetiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir_PedidoDeProducao = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_PedidoInternoDeFaturamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Detalhamento_Comissoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Parcelas = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento_OrdemDeProducao = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ContratoDeVenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_GerarAdiantamentoDeCliente = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_AtualizarValorDaUltimaCotacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Agenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NovaAnotacaoAgenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Volumes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Rastreamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Lancamentos_Anteriores = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Reprocessar_Impostos_Grade_Tributaria = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Fracionamento = New System.Windows.Forms.ToolStripButton()
        Me.btn_Importar_Dados = New System.Windows.Forms.ToolStripButton()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Orcamento = New System.Windows.Forms.ToolStripButton()
        Me.btn_Status_Perdido = New System.Windows.Forms.ToolStripButton()
        Me.btn_Atualiza_Status = New System.Windows.Forms.ToolStripButton()
        Me.btn_Voltar_Status = New System.Windows.Forms.ToolStripButton()
        Me.btnClassificarLotes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.ed_ValorIbsEstadual = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.ed_ValorCbs = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.ed_ValorIbsMunicipal = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ed_ValorBaseIbsCbs = New System.Windows.Forms.TextBox()
        Me.ed_ValorBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.ed_ValorImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.ed_Vl_Desconto_Servico = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.edVlFcpSt = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ed_VlServicos = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ed_VlProdutos = New System.Windows.Forms.TextBox()
        Me.ed_VlICMS = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ed_VlIPI = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ed_VlICMS_Subst = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ed_VlBase_ICMS = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ed_VlBase_ICMS_Subst = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ed_Vl_Desconto_Produto = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_VlTotalNF = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ed_NrItens = New System.Windows.Forms.TextBox()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_VlFrete = New System.Windows.Forms.TextBox()
        Me.txt_DtEntrega = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.txtEnderecoEntrega = New System.Windows.Forms.TextBox()
        Me.btnEnderecoEntrega = New System.Windows.Forms.Button()
        Me.lblEnderecoEntrega = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lkb_Filial = New System.Windows.Forms.LinkLabel()
        Me.lbl_Nota_Fiscal = New System.Windows.Forms.LinkLabel()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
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
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.txt_Cliente = New System.Windows.Forms.TextBox()
        Me.btn_Cliente = New System.Windows.Forms.Button()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.txt_VlDesconto = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Observacoes_Internas = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_VlCotacao = New System.Windows.Forms.TextBox()
        Me.txt_Impostos = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Validade = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbl_PrEntrega = New System.Windows.Forms.Label()
        Me.btn_PrEntrega = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_PrEntrega = New System.Windows.Forms.TextBox()
        Me.txt_VlOutras = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txt_NrVolumes = New System.Windows.Forms.TextBox()
        Me.txt_Classifcacao = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Transportador_Redespacho = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.btn_Transportador_Redespacho = New System.Windows.Forms.Button()
        Me.lbl_Transportador_Redespacho = New System.Windows.Forms.Label()
        Me.txt_NrOrdemCompra = New System.Windows.Forms.TextBox()
        Me.lab_NrOrdemCompra = New System.Windows.Forms.Label()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.lbl_Transportador = New System.Windows.Forms.Label()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.txt_DtCarregamento = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.ed_Status = New System.Windows.Forms.TextBox()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.txt_HrEntrega = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.txt_Motivo_VlUnitario = New System.Windows.Forms.TextBox()
        Me.lab_Motivo_VlUnitario = New System.Windows.Forms.Label()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.lbl_Entidade_Venda_Ordem = New System.Windows.Forms.Label()
        Me.btn_Entidade_Venda_Ordem = New System.Windows.Forms.Button()
        Me.txt_Entidade_Venda_Ordem = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txt_Peso_Liquido = New System.Windows.Forms.TextBox()
        Me.txt_OBS_Produto = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txt_AliquotaIPI = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txt_PrReducao = New System.Windows.Forms.TextBox()
        Me.txt_Aliquota_ICMS = New System.Windows.Forms.TextBox()
        Me.lab_Aliquota_ICMS = New System.Windows.Forms.Label()
        Me.txt_DtEntrega_Produto = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txt_Peso_Bruto = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txt_PrDesconto_Produto = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txt_VlDesconto_Produto = New System.Windows.Forms.TextBox()
        Me.txt_PrComissao = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.lbl_Lote = New System.Windows.Forms.Label()
        Me.btn_Lote = New System.Windows.Forms.Button()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.lbl_Tipo_Embalagem = New System.Windows.Forms.Label()
        Me.btn_Tipo_Embalagem = New System.Windows.Forms.Button()
        Me.txt_Tipo_Embalagem = New System.Windows.Forms.TextBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txt_VlUnitario = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.ed_VlTotal = New System.Windows.Forms.TextBox()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_REAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_REDUCAO_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_EFETIVA_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_REDUCAO_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_EFETIVA_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_REDUCAO_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_EFETIVA_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CST_IBS_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOGIN_AUTORIZOU_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_EXCLUIR_PRODUTO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Produtos = New System.Windows.Forms.TabPage()
        Me.lbl_valorUnitarioSt = New System.Windows.Forms.Label()
        Me.txt_ValorUnitarioSt = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbl_Desconto_especial = New System.Windows.Forms.Label()
        Me.lkb_Tipo_Embalagem = New System.Windows.Forms.LinkLabel()
        Me.lkb_Entidade_Venda_Ordem = New System.Windows.Forms.LinkLabel()
        Me.lkb_Almoxarifado = New System.Windows.Forms.LinkLabel()
        Me.lkb_Lote = New System.Windows.Forms.LinkLabel()
        Me.lkb_Produto = New System.Windows.Forms.LinkLabel()
        Me.lbl_Estoque = New System.Windows.Forms.Label()
        Me.txt_PrReducaoST = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.ed_PrMargem_ST = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.ed_AliquotaICMS_ST = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txt_Almoxarifado = New System.Windows.Forms.TextBox()
        Me.btn_Almoxarifado = New System.Windows.Forms.Button()
        Me.lbl_Almoxarifado = New System.Windows.Forms.Label()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Com_IPI = New System.Windows.Forms.TextBox()
        Me.lab_VlTotal_Moeda = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Moeda = New System.Windows.Forms.TextBox()
        Me.txt_VlUnitario_Moeda = New System.Windows.Forms.TextBox()
        Me.label_VlUnitario_Moeda = New System.Windows.Forms.Label()
        Me.lbl_VlGerencial = New System.Windows.Forms.Label()
        Me.tab_Detalhes = New System.Windows.Forms.TabControl()
        Me.tab_UltimosPedidos = New System.Windows.Forms.TabPage()
        Me.dgv_UltimaVenda = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_ULTIMOS_PEDIDOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO_ULTIMOS_PEDIDOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ULTIMOS_PEDIDOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_ULTIMOS_PEDIDOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tb_ContasReceber = New System.Windows.Forms.TabPage()
        Me.dgv_Contas_AReceber = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ABREVIACAO_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NOTA_FATURAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Credito = New System.Windows.Forms.TabPage()
        Me.lkb_Historico_Financeiro = New System.Windows.Forms.LinkLabel()
        Me.ed_VlSaldo_Limite_Credito = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.ed_VlLimite_Credito = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.dgv_Historico_Alteracoes = New System.Windows.Forms.DataGridView()
        Me.DT_CADASTRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOGIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIMITE_ANTERIOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIMITE_ATUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Observacoes = New System.Windows.Forms.TabPage()
        Me.Atualiza_Comentario = New System.Windows.Forms.Button()
        Me.btn_Atualiza_OBS = New System.Windows.Forms.Button()
        Me.ed_Comentarios = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.ed_OBSCliente = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.dgv_Pedidos = New System.Windows.Forms.DataGridView()
        Me.CD_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pedidos_Itens = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ed_VlTotal_Liquido_Item = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lkb_CME = New System.Windows.Forms.LinkLabel()
        Me.tab_Fechamento = New System.Windows.Forms.TabPage()
        Me.btnFormasMultiplaPagamento = New System.Windows.Forms.Button()
        Me.lbkSaldoVendedor = New System.Windows.Forms.Label()
        Me.txtValorFreteFOB = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lkb_Transportador = New System.Windows.Forms.LinkLabel()
        Me.lkb_Obra = New System.Windows.Forms.LinkLabel()
        Me.lkb_Tipo_Pedido = New System.Windows.Forms.LinkLabel()
        Me.lkb_Tabela_Preco = New System.Windows.Forms.LinkLabel()
        Me.lkb_Moeda = New System.Windows.Forms.LinkLabel()
        Me.lkb_Vendedor = New System.Windows.Forms.LinkLabel()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.txt_Tabela_Preco = New System.Windows.Forms.TextBox()
        Me.btn_Tabela_Preco = New System.Windows.Forms.Button()
        Me.lbl_Tabela_Preco_Cabecalho = New System.Windows.Forms.Label()
        Me.txt_Tipo_Pedido = New System.Windows.Forms.TextBox()
        Me.btn_Tipo_Pedido = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Pedido = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txt_VlFrete_Unitario = New System.Windows.Forms.TextBox()
        Me.txt_Obra = New System.Windows.Forms.TextBox()
        Me.btn_Obra = New System.Windows.Forms.Button()
        Me.lbl_Obra = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_PrDesconto = New System.Windows.Forms.TextBox()
        Me.InformacoesAgropecuariaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Produtos.SuspendLayout()
        Me.tab_Detalhes.SuspendLayout()
        Me.tab_UltimosPedidos.SuspendLayout()
        CType(Me.dgv_UltimaVenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_ContasReceber.SuspendLayout()
        CType(Me.dgv_Contas_AReceber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Credito.SuspendLayout()
        CType(Me.dgv_Historico_Alteracoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Observacoes.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dgv_Pedidos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pedidos_Itens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Fechamento.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Detalhamento, Me.ToolStripSeparator2, Me.btn_Importar_Doc, Me.btn_Fracionamento, Me.btn_Importar_Dados, Me.btn_Copiar, Me.btn_Historico_Alteracoes, Me.ToolStripSeparator3, Me.btn_Orcamento, Me.btn_Status_Perdido, Me.btn_Atualiza_Status, Me.btn_Voltar_Status, Me.btnClassificarLotes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1444, 25)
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
        Me.btn_Excluir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Excluir_Item, Me.btn_Excluir_Multiplos})
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Excluir_Item
        '
        Me.btn_Excluir_Item.Name = "btn_Excluir_Item"
        Me.btn_Excluir_Item.Size = New System.Drawing.Size(190, 22)
        Me.btn_Excluir_Item.Text = "Excluir Registro"
        '
        'btn_Excluir_Multiplos
        '
        Me.btn_Excluir_Multiplos.Name = "btn_Excluir_Multiplos"
        Me.btn_Excluir_Multiplos.Size = New System.Drawing.Size(190, 22)
        Me.btn_Excluir_Multiplos.Text = "Excluir Múltiplos Itens"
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
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ImprimirPedido, Me.btn_ImprimirPedido_Modelo2, Me.btn_ImprimirPedido_Modelo3, Me.btn_ImprimirRomaneio, Me.btn_ImpressaoColetiva, Me.ToolStripMenuItem2, Me.btn_Imprimir_PedidoDeProducao, Me.btn_Imprimir_PedidoInternoDeFaturamento})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        Me.btn_Imprimir.Text = "Imprimir Romaneio"
        '
        'btn_ImprimirPedido
        '
        Me.btn_ImprimirPedido.Name = "btn_ImprimirPedido"
        Me.btn_ImprimirPedido.Size = New System.Drawing.Size(239, 22)
        Me.btn_ImprimirPedido.Text = "Imprimir Pedido"
        '
        'btn_ImprimirPedido_Modelo2
        '
        Me.btn_ImprimirPedido_Modelo2.Name = "btn_ImprimirPedido_Modelo2"
        Me.btn_ImprimirPedido_Modelo2.Size = New System.Drawing.Size(239, 22)
        Me.btn_ImprimirPedido_Modelo2.Text = "Imprimir Pedido - Modelo 2"
        '
        'btn_ImprimirPedido_Modelo3
        '
        Me.btn_ImprimirPedido_Modelo3.Name = "btn_ImprimirPedido_Modelo3"
        Me.btn_ImprimirPedido_Modelo3.Size = New System.Drawing.Size(239, 22)
        Me.btn_ImprimirPedido_Modelo3.Text = "Imprimir Pedido - Modelo 3"
        '
        'btn_ImprimirRomaneio
        '
        Me.btn_ImprimirRomaneio.Name = "btn_ImprimirRomaneio"
        Me.btn_ImprimirRomaneio.Size = New System.Drawing.Size(239, 22)
        Me.btn_ImprimirRomaneio.Text = "Imprimir Romaneio"
        '
        'btn_ImpressaoColetiva
        '
        Me.btn_ImpressaoColetiva.Name = "btn_ImpressaoColetiva"
        Me.btn_ImpressaoColetiva.Size = New System.Drawing.Size(239, 22)
        Me.btn_ImpressaoColetiva.Text = "Impressão Coletiva"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(236, 6)
        '
        'btn_Imprimir_PedidoDeProducao
        '
        Me.btn_Imprimir_PedidoDeProducao.Name = "btn_Imprimir_PedidoDeProducao"
        Me.btn_Imprimir_PedidoDeProducao.Size = New System.Drawing.Size(239, 22)
        Me.btn_Imprimir_PedidoDeProducao.Text = "Pedido de Produção"
        '
        'btn_Imprimir_PedidoInternoDeFaturamento
        '
        Me.btn_Imprimir_PedidoInternoDeFaturamento.Name = "btn_Imprimir_PedidoInternoDeFaturamento"
        Me.btn_Imprimir_PedidoInternoDeFaturamento.Size = New System.Drawing.Size(239, 22)
        Me.btn_Imprimir_PedidoInternoDeFaturamento.Text = "Pedido Interno de Faturamento"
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Comissoes, Me.btn_Detalhamento_Parcelas, Me.ToolStripMenuItem1, Me.btn_Detalhamento_OrdemDeProducao, Me.btn_ContratoDeVenda, Me.btn_GerarAdiantamentoDeCliente, Me.ToolStripMenuItem3, Me.btn_AtualizarValorDaUltimaCotacao, Me.ToolStripMenuItem4, Me.btn_Agenda, Me.btn_NovaAnotacaoAgenda, Me.ToolStripMenuItem5, Me.btn_Volumes, Me.ToolStripMenuItem6, Me.btn_Rastreamento, Me.ToolStripSeparator4, Me.btn_Importar_Lancamentos_Anteriores, Me.btn_Reprocessar_Impostos_Grade_Tributaria, Me.ToolStripSeparator5, Me.InformacoesAgropecuariaToolStripMenuItem})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btn_Detalhamento.Text = "Detalhamento"
        '
        'btn_Detalhamento_Comissoes
        '
        Me.btn_Detalhamento_Comissoes.Name = "btn_Detalhamento_Comissoes"
        Me.btn_Detalhamento_Comissoes.Size = New System.Drawing.Size(305, 22)
        Me.btn_Detalhamento_Comissoes.Text = "Comissões"
        '
        'btn_Detalhamento_Parcelas
        '
        Me.btn_Detalhamento_Parcelas.Name = "btn_Detalhamento_Parcelas"
        Me.btn_Detalhamento_Parcelas.Size = New System.Drawing.Size(305, 22)
        Me.btn_Detalhamento_Parcelas.Text = "Detalhamento de Parcelas"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(302, 6)
        '
        'btn_Detalhamento_OrdemDeProducao
        '
        Me.btn_Detalhamento_OrdemDeProducao.Name = "btn_Detalhamento_OrdemDeProducao"
        Me.btn_Detalhamento_OrdemDeProducao.Size = New System.Drawing.Size(305, 22)
        Me.btn_Detalhamento_OrdemDeProducao.Text = "Gerar Ordem de Produção"
        '
        'btn_ContratoDeVenda
        '
        Me.btn_ContratoDeVenda.Name = "btn_ContratoDeVenda"
        Me.btn_ContratoDeVenda.Size = New System.Drawing.Size(305, 22)
        Me.btn_ContratoDeVenda.Text = "Gerar Contrato de Venda"
        '
        'btn_GerarAdiantamentoDeCliente
        '
        Me.btn_GerarAdiantamentoDeCliente.Name = "btn_GerarAdiantamentoDeCliente"
        Me.btn_GerarAdiantamentoDeCliente.Size = New System.Drawing.Size(305, 22)
        Me.btn_GerarAdiantamentoDeCliente.Text = "Gerar Adiantamento de Cliente"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(302, 6)
        '
        'btn_AtualizarValorDaUltimaCotacao
        '
        Me.btn_AtualizarValorDaUltimaCotacao.Name = "btn_AtualizarValorDaUltimaCotacao"
        Me.btn_AtualizarValorDaUltimaCotacao.Size = New System.Drawing.Size(305, 22)
        Me.btn_AtualizarValorDaUltimaCotacao.Text = "Atualizar Valor da Cotação - Última Cotação"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(302, 6)
        '
        'btn_Agenda
        '
        Me.btn_Agenda.Name = "btn_Agenda"
        Me.btn_Agenda.Size = New System.Drawing.Size(305, 22)
        Me.btn_Agenda.Text = "Consulta - Anotações na Agenda"
        '
        'btn_NovaAnotacaoAgenda
        '
        Me.btn_NovaAnotacaoAgenda.Name = "btn_NovaAnotacaoAgenda"
        Me.btn_NovaAnotacaoAgenda.Size = New System.Drawing.Size(305, 22)
        Me.btn_NovaAnotacaoAgenda.Text = "Nova Anotação na Agenda"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(302, 6)
        '
        'btn_Volumes
        '
        Me.btn_Volumes.Name = "btn_Volumes"
        Me.btn_Volumes.Size = New System.Drawing.Size(305, 22)
        Me.btn_Volumes.Text = "Volumes"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(302, 6)
        '
        'btn_Rastreamento
        '
        Me.btn_Rastreamento.Name = "btn_Rastreamento"
        Me.btn_Rastreamento.Size = New System.Drawing.Size(305, 22)
        Me.btn_Rastreamento.Text = "Rastreamento"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(302, 6)
        '
        'btn_Importar_Lancamentos_Anteriores
        '
        Me.btn_Importar_Lancamentos_Anteriores.Name = "btn_Importar_Lancamentos_Anteriores"
        Me.btn_Importar_Lancamentos_Anteriores.Size = New System.Drawing.Size(305, 22)
        Me.btn_Importar_Lancamentos_Anteriores.Text = "Importar Lançamentos Anteriores"
        '
        'btn_Reprocessar_Impostos_Grade_Tributaria
        '
        Me.btn_Reprocessar_Impostos_Grade_Tributaria.Name = "btn_Reprocessar_Impostos_Grade_Tributaria"
        Me.btn_Reprocessar_Impostos_Grade_Tributaria.Size = New System.Drawing.Size(305, 22)
        Me.btn_Reprocessar_Impostos_Grade_Tributaria.Text = "Reprocessar Impostos - Grade Tributária"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Importar_Doc
        '
        Me.btn_Importar_Doc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Doc.Image = CType(resources.GetObject("btn_Importar_Doc.Image"), System.Drawing.Image)
        Me.btn_Importar_Doc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Doc.Name = "btn_Importar_Doc"
        Me.btn_Importar_Doc.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_Doc.ToolTipText = "Importar / Scanear Documentos"
        '
        'btn_Fracionamento
        '
        Me.btn_Fracionamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Fracionamento.Image = CType(resources.GetObject("btn_Fracionamento.Image"), System.Drawing.Image)
        Me.btn_Fracionamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Fracionamento.Name = "btn_Fracionamento"
        Me.btn_Fracionamento.Size = New System.Drawing.Size(23, 22)
        Me.btn_Fracionamento.ToolTipText = "Fracionamento"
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
        'btn_Copiar
        '
        Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
        Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copiar.Name = "btn_Copiar"
        Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Orcamento
        '
        Me.btn_Orcamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Orcamento.Image = CType(resources.GetObject("btn_Orcamento.Image"), System.Drawing.Image)
        Me.btn_Orcamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Orcamento.Name = "btn_Orcamento"
        Me.btn_Orcamento.Size = New System.Drawing.Size(23, 22)
        Me.btn_Orcamento.ToolTipText = "Gerar Orçamento Dav do Pedido Atual"
        '
        'btn_Status_Perdido
        '
        Me.btn_Status_Perdido.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Status_Perdido.Image = CType(resources.GetObject("btn_Status_Perdido.Image"), System.Drawing.Image)
        Me.btn_Status_Perdido.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Status_Perdido.Name = "btn_Status_Perdido"
        Me.btn_Status_Perdido.Size = New System.Drawing.Size(23, 22)
        Me.btn_Status_Perdido.ToolTipText = "Atualizar para Status de Perdido"
        '
        'btn_Atualiza_Status
        '
        Me.btn_Atualiza_Status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Atualiza_Status.Image = CType(resources.GetObject("btn_Atualiza_Status.Image"), System.Drawing.Image)
        Me.btn_Atualiza_Status.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Atualiza_Status.Name = "btn_Atualiza_Status"
        Me.btn_Atualiza_Status.Size = New System.Drawing.Size(23, 22)
        Me.btn_Atualiza_Status.ToolTipText = "Atualiza Status do Pedido - Encaminha para Próxima Etapa"
        '
        'btn_Voltar_Status
        '
        Me.btn_Voltar_Status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Voltar_Status.Image = CType(resources.GetObject("btn_Voltar_Status.Image"), System.Drawing.Image)
        Me.btn_Voltar_Status.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Voltar_Status.Name = "btn_Voltar_Status"
        Me.btn_Voltar_Status.Size = New System.Drawing.Size(23, 22)
        Me.btn_Voltar_Status.Text = "Voltar Status do Pedido"
        '
        'btnClassificarLotes
        '
        Me.btnClassificarLotes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnClassificarLotes.Image = CType(resources.GetObject("btnClassificarLotes.Image"), System.Drawing.Image)
        Me.btnClassificarLotes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClassificarLotes.Name = "btnClassificarLotes"
        Me.btnClassificarLotes.Size = New System.Drawing.Size(23, 22)
        Me.btnClassificarLotes.Text = "Classificar Lotes"
        Me.btnClassificarLotes.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(49, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Lançamento"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(85, 202)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Frete"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(235, 154)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 13)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "Dt. Entrega"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(50, 154)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(72, 13)
        Me.Label15.TabIndex = 46
        Me.Label15.Text = "Dt. Emissão"
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(226, 34)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 50
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(200, 29)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 3
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(140, 30)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 2
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(250, 58)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 54
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(200, 53)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 5
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(140, 54)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 4
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(52, 390)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_OBS"
        Me.Label2.Text = "Observações"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox1.Controls.Add(Me.Label61)
        Me.GroupBox1.Controls.Add(Me.ed_ValorIbsEstadual)
        Me.GroupBox1.Controls.Add(Me.Label63)
        Me.GroupBox1.Controls.Add(Me.ed_ValorCbs)
        Me.GroupBox1.Controls.Add(Me.Label64)
        Me.GroupBox1.Controls.Add(Me.ed_ValorIbsMunicipal)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.ed_ValorBaseIbsCbs)
        Me.GroupBox1.Controls.Add(Me.ed_ValorBaseImpostoSeletivo)
        Me.GroupBox1.Controls.Add(Me.Label55)
        Me.GroupBox1.Controls.Add(Me.ed_ValorImpostoSeletivo)
        Me.GroupBox1.Controls.Add(Me.Label57)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.ed_Vl_Desconto_Servico)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.edVlFcpSt)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ed_VlServicos)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.ed_VlProdutos)
        Me.GroupBox1.Controls.Add(Me.ed_VlICMS)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.ed_VlIPI)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.ed_VlICMS_Subst)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.ed_VlBase_ICMS)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.ed_VlBase_ICMS_Subst)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.ed_Vl_Desconto_Produto)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.ed_VlTotalNF)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.ed_NrItens)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 725)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1444, 110)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valores Totais do Lançamento"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(521, 61)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(85, 13)
        Me.Label61.TabIndex = 176
        Me.Label61.Text = "VL. IBS Estadual"
        '
        'ed_ValorIbsEstadual
        '
        Me.ed_ValorIbsEstadual.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsEstadual.Location = New System.Drawing.Point(496, 77)
        Me.ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
        Me.ed_ValorIbsEstadual.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorIbsEstadual.TabIndex = 175
        Me.ed_ValorIbsEstadual.Text = "0,00"
        Me.ed_ValorIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(675, 61)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(44, 13)
        Me.Label63.TabIndex = 174
        Me.Label63.Text = "VL. CBS"
        '
        'ed_ValorCbs
        '
        Me.ed_ValorCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorCbs.Location = New System.Drawing.Point(609, 77)
        Me.ed_ValorCbs.Name = "ed_ValorCbs"
        Me.ed_ValorCbs.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorCbs.TabIndex = 173
        Me.ed_ValorCbs.Text = "0,00"
        Me.ed_ValorCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(406, 61)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(87, 13)
        Me.Label64.TabIndex = 172
        Me.Label64.Text = "VL. IBS Municipal"
        '
        'ed_ValorIbsMunicipal
        '
        Me.ed_ValorIbsMunicipal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsMunicipal.Location = New System.Drawing.Point(383, 77)
        Me.ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
        Me.ed_ValorIbsMunicipal.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorIbsMunicipal.TabIndex = 171
        Me.ed_ValorIbsMunicipal.Text = "0,00"
        Me.ed_ValorIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(284, 61)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(96, 13)
        Me.Label39.TabIndex = 170
        Me.Label39.Text = "VL. Base IBS / CBS"
        '
        'ed_ValorBaseIbsCbs
        '
        Me.ed_ValorBaseIbsCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseIbsCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseIbsCbs.Location = New System.Drawing.Point(270, 77)
        Me.ed_ValorBaseIbsCbs.Name = "ed_ValorBaseIbsCbs"
        Me.ed_ValorBaseIbsCbs.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorBaseIbsCbs.TabIndex = 169
        Me.ed_ValorBaseIbsCbs.Text = "0,00"
        Me.ed_ValorBaseIbsCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_ValorBaseImpostoSeletivo
        '
        Me.ed_ValorBaseImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
