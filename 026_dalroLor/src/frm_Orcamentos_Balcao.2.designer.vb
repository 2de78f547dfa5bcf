Partial Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Orcamentos_Balcao))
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
        Me.btn_ImprimirPedido_Modelo4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_DAV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir_Romaneio = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_PreVisualizar_Comissoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Detalhamento_Parcelas = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Solicitacao_Transferencia_Produtos_Estoque = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Margem_Lucro = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAgendaCompromissos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Rastreamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnGerarContrato = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Atualizar_Observacoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Atualizar_Observacoes_Item = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Solicitacao_Transferencia_Produtos_Sem_Estoque = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Solicitacao_Transferencia_Produtos_Diferenca_Estoque = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Abrir_Ordem_Servico = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Importar_Lancamentos_Anteriores = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Consulta_Estoque_Produtos = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nota = New System.Windows.Forms.ToolStripButton()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Finalizar = New System.Windows.Forms.ToolStripButton()
        Me.btn_CancelaNF = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pedidos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Voltar_Status = New System.Windows.Forms.ToolStripButton()
        Me.btn_Atualiza_Status = New System.Windows.Forms.ToolStripButton()
        Me.btn_Consulta_Estoque = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico = New System.Windows.Forms.ToolStripButton()
        Me.btn_Gerar_Ordem_Servico = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ed_ValorIbsMunicipal = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ed_ValorImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ed_ValorIbsEstadual = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.ed_ValorBaseIbsCbs = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.ed_ValorBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.ed_ValorCbs = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.edVlFcpSt = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ed_VlICMS = New System.Windows.Forms.TextBox()
        Me.pnl_Media_Valores = New System.Windows.Forms.Panel()
        Me.ed_PrTotal_Media_Margem = New System.Windows.Forms.TextBox()
        Me.lab_VlTotal_Media_Margem = New System.Windows.Forms.Label()
        Me.lab_PrTotal_Media_Margem = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Media_Margem = New System.Windows.Forms.TextBox()
        Me.ed_VlTotal_Media_Lucro = New System.Windows.Forms.TextBox()
        Me.lab_VlTotal_Media_Lucro = New System.Windows.Forms.Label()
        Me.ed_VlTotalNF = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Qtde = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ed_VlICMS_Subst = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Desconto = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ed_VlServicos = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ed_VlIPI = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ed_VlProdutos = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ed_NrItens = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnl_Dados_Direita = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txt_Atencao = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.pnl_Obs = New System.Windows.Forms.Panel()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnl_Tabela_Preco = New System.Windows.Forms.Panel()
        Me.txt_Tabela_Preco = New System.Windows.Forms.TextBox()
        Me.lab_Tabela_Preco = New System.Windows.Forms.Label()
        Me.btn_Tabela_Preco = New System.Windows.Forms.Button()
        Me.lbl_Tabela_Preco_Cabecalho = New System.Windows.Forms.Label()
        Me.pnl_Volume_PesoL_PesoB = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txt_NrPeso_Bruto = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txt_NrPeso_Liquido = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txt_NrVolumes = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.pnl_VlFrete_Impostos_Validade = New System.Windows.Forms.Panel()
        Me.pnl_Impostos = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Impostos = New System.Windows.Forms.TextBox()
        Me.pnl_VlOutros = New System.Windows.Forms.Panel()
        Me.lab_VlOutros = New System.Windows.Forms.Label()
        Me.txt_VlOutras = New System.Windows.Forms.TextBox()
        Me.pnl_VlFrete = New System.Windows.Forms.Panel()
        Me.txt_VlFrete = New System.Windows.Forms.TextBox()
        Me.lab_VlFrete = New System.Windows.Forms.Label()
        Me.pnl_VlOutros_VlDesconto_PrDesconto = New System.Windows.Forms.Panel()
        Me.pnl_Validade = New System.Windows.Forms.Panel()
        Me.txt_Validade = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnl_PrDesconto = New System.Windows.Forms.Panel()
        Me.lbl_PrDesconto_Cascata = New System.Windows.Forms.Label()
        Me.lab_PrDesconto_Cabecalho = New System.Windows.Forms.Label()
        Me.txt_PrDesconto = New System.Windows.Forms.TextBox()
        Me.pnl_VlDesconto = New System.Windows.Forms.Panel()
        Me.txt_VlDesconto = New System.Windows.Forms.TextBox()
        Me.lab_VlDesconto_Cabecalho = New System.Windows.Forms.Label()
        Me.pnl_Obra_OrdemCompra = New System.Windows.Forms.Panel()
        Me.Pnl_OrdemCompra = New System.Windows.Forms.Panel()
        Me.txt_NrOrdemCompra = New System.Windows.Forms.TextBox()
        Me.lab_NrOrdemCompra = New System.Windows.Forms.Label()
        Me.pnlObraCabecalho = New System.Windows.Forms.Panel()
        Me.label100 = New System.Windows.Forms.LinkLabel()
        Me.lblObraCabecalho = New System.Windows.Forms.Label()
        Me.txtObraCabecalho = New System.Windows.Forms.TextBox()
        Me.btnObraCabecalho = New System.Windows.Forms.Button()
        Me.pnl_Indicador_Venda = New System.Windows.Forms.Panel()
        Me.lkb_Indicador_Venda = New System.Windows.Forms.LinkLabel()
        Me.lbl_Vendedor_Indicador_Venda = New System.Windows.Forms.Label()
        Me.btn_Indicador_Venda = New System.Windows.Forms.Button()
        Me.txt_Vendedor_Indicador_Venda = New System.Windows.Forms.TextBox()
        Me.pnl_Transportador_TipoAutorizacao = New System.Windows.Forms.Panel()
        Me.pnl_TipoAutorizacao = New System.Windows.Forms.Panel()
        Me.lbl_Tipo_Autorizacao = New System.Windows.Forms.Label()
        Me.pnl_Transportador = New System.Windows.Forms.Panel()
        Me.lkb_Transportador = New System.Windows.Forms.LinkLabel()
        Me.lbl_Transportador = New System.Windows.Forms.Label()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.pnl_Situacao_Vencimento = New System.Windows.Forms.Panel()
        Me.pnl_Vencimento = New System.Windows.Forms.Panel()
        Me.lbl_Pessoa_Compradora = New System.Windows.Forms.Label()
        Me.txt_DtVencimento = New System.Windows.Forms.TextBox()
        Me.lab_Vencimento = New System.Windows.Forms.Label()
        Me.pnl_Situacao = New System.Windows.Forms.Panel()
        Me.txt_Status_Situacao = New System.Windows.Forms.TextBox()
        Me.lab_Status_Situacao = New System.Windows.Forms.Label()
        Me.lbl_Status_Situacao = New System.Windows.Forms.Label()
        Me.btn_Status_Situacao = New System.Windows.Forms.Button()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_UltimosPedidos = New System.Windows.Forms.TabPage()
        Me.dgv_Ultimos_Orcamentos = New System.Windows.Forms.DataGridView()
        Me.DS_MATERIAL_ULTIMOS_ORCAMENTOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO_ULTIMOS_ORCAMENTOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ULTIMOS_ORCAMENTOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_ULTIMOS_ORCAMENTOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tb_ContasReceber = New System.Windows.Forms.TabPage()
        Me.dgv_Contas_AReceber = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NOTA_FATURAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Credito = New System.Windows.Forms.TabPage()
        Me.ed_VlSaldo_Limite_Credito = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_VlLimite_Credito = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.dgv_Historico_Alteracoes = New System.Windows.Forms.DataGridView()
        Me.DT_CADASTRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOGIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIMITE_ANTERIOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIMITE_ATUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Observacoes = New System.Windows.Forms.TabPage()
        Me.ed_Comentarios = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ed_OBSCliente = New System.Windows.Forms.TextBox()
        Me.tab_Pedidos_Cliente = New System.Windows.Forms.TabPage()
        Me.dgv_Orcamentos_Clientes = New System.Windows.Forms.DataGridView()
        Me.CD_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pedidos_Itens = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_ITEM_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_ITEM_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ITEM_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_ITEM_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_ITEM_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Ultimas_NF = New System.Windows.Forms.TabPage()
        Me.dgv_UltimaVenda = New System.Windows.Forms.DataGridView()
        Me.DS_MATERIAL_ULTIMA_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO_ULTIMA_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ULTIMA_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_ULTIMA_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Dados_Esquerda = New System.Windows.Forms.Panel()
        Me.pnl_DtEntrega = New System.Windows.Forms.Panel()
        Me.lbl_Dav_Impresso_PDV = New System.Windows.Forms.Label()
        Me.txt_DtEntrega = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlEnderecoEntrega = New System.Windows.Forms.Panel()
        Me.txtEnderecoEntrega = New System.Windows.Forms.TextBox()
        Me.btnEnderecoEntrega = New System.Windows.Forms.Button()
        Me.lblEnderecoEntrega = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.pnl_Frete = New System.Windows.Forms.Panel()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.pnl_Carteira = New System.Windows.Forms.Panel()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.pnl_Forma_Pagamento = New System.Windows.Forms.Panel()
        Me.btnFormasMultiplasPagamento = New System.Windows.Forms.Button()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.pnl_Vendedor = New System.Windows.Forms.Panel()
        Me.lkb_Vendedor = New System.Windows.Forms.LinkLabel()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.lbkSaldoVendedor = New System.Windows.Forms.Label()
        Me.pnl_Tipo_Orcamento = New System.Windows.Forms.Panel()
        Me.lkb_Tipo_Orcamento = New System.Windows.Forms.LinkLabel()
        Me.txt_Tipo_Orcamento = New System.Windows.Forms.TextBox()
        Me.lbl_Tipo_Orcamento = New System.Windows.Forms.Label()
        Me.btn_Tipo_Orcamento = New System.Windows.Forms.Button()
        Me.pnl_Cliente = New System.Windows.Forms.Panel()
        Me.txtNomeClienteTemp = New System.Windows.Forms.TextBox()
        Me.lkb_Cliente = New System.Windows.Forms.LinkLabel()
        Me.txt_Cliente = New System.Windows.Forms.TextBox()
        Me.btn_Cliente = New System.Windows.Forms.Button()
        Me.pnl_Status = New System.Windows.Forms.Panel()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.ed_Status = New System.Windows.Forms.TextBox()
        Me.pnl_Lancamento_DtEmissao = New System.Windows.Forms.Panel()
        Me.pnl_DtEmissao = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
        Me.pnl_Lancamento = New System.Windows.Forms.Panel()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuarios_Autorizacoes = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lab_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Dimensoes = New System.Windows.Forms.Panel()
        Me.lbl_NrAltura = New System.Windows.Forms.Label()
        Me.lbl_NrLargura = New System.Windows.Forms.Label()
        Me.lbl_NrMetro_Quadrado = New System.Windows.Forms.Label()
        Me.lbl_NrMetro_Quadrado_Calculado = New System.Windows.Forms.Label()
        Me.pnl_Tabela_Preco_Item = New System.Windows.Forms.Panel()
        Me.txt_OBS_Item = New System.Windows.Forms.TextBox()
        Me.lbl_Tabela_Preco_Nome = New System.Windows.Forms.Label()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.pnl_PrComissao_Item = New System.Windows.Forms.Panel()
        Me.lab_PrComissao = New System.Windows.Forms.Label()
        Me.txt_PrComissao = New System.Windows.Forms.TextBox()
        Me.pnl_VlCusto_Item = New System.Windows.Forms.Panel()
        Me.lab_VlCusto = New System.Windows.Forms.Label()
        Me.txt_VlCusto = New System.Windows.Forms.TextBox()
        Me.pnl_VlDesconto_PrDesconto_Item = New System.Windows.Forms.Panel()
        Me.pnl_VlDesconto_Item = New System.Windows.Forms.Panel()
        Me.lab_VlDesconto_Item = New System.Windows.Forms.Label()
        Me.txt_VlDesconto_Item = New System.Windows.Forms.TextBox()
        Me.pnl_PrDesconto_Item = New System.Windows.Forms.Panel()
        Me.lab_PrDesconto_Item = New System.Windows.Forms.Label()
        Me.txt_PrDesconto_Item = New System.Windows.Forms.TextBox()
        Me.pnlLocalRetirada = New System.Windows.Forms.Panel()
        Me.txt_PontoRetirada = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lbl_PontoRetirada = New System.Windows.Forms.Label()
        Me.btn_PontoRetirada = New System.Windows.Forms.Button()
        Me.pnlObra = New System.Windows.Forms.Panel()
        Me.txt_obra_item = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbl_obra_item = New System.Windows.Forms.Label()
        Me.btn_obra_item = New System.Windows.Forms.Button()
        Me.pnlLote = New System.Windows.Forms.Panel()
        Me.lblLote = New System.Windows.Forms.Label()
        Me.btnLote = New System.Windows.Forms.Button()
        Me.txtLote = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.pnl_Item = New System.Windows.Forms.Panel()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnl_VlTotal_Item = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ed_VlTotal = New System.Windows.Forms.TextBox()
        Me.pnl_Un_Estoque_Motivo_Preco = New System.Windows.Forms.Panel()
        Me.pnl_Motivo = New System.Windows.Forms.Panel()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.txt_Motivo_VlUnitario = New System.Windows.Forms.TextBox()
        Me.lab_Motivo_VlUnitario = New System.Windows.Forms.Label()
        Me.pnl_Unidade_Estoque_DescontoCascata = New System.Windows.Forms.Panel()
        Me.lbl_Desconto_especial = New System.Windows.Forms.Label()
        Me.lbl_PrDesconto_Cascata_Item = New System.Windows.Forms.Label()
        Me.lbl_Estoque = New System.Windows.Forms.Label()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.pnl_Dados_Esquerda_Itens = New System.Windows.Forms.Panel()
        Me.pnl_TipoEmbalagem_Item = New System.Windows.Forms.Panel()
        Me.txt_Tipo_Embalagem = New System.Windows.Forms.TextBox()
        Me.btn_Tipo_Embalagem = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Embalagem = New System.Windows.Forms.Label()
        Me.lab_Tipo_Embalagem = New System.Windows.Forms.Label()
        Me.pnl_Quantidade_VlUnitario_Item = New System.Windows.Forms.Panel()
        Me.pnl_VlUnitario = New System.Windows.Forms.Panel()
        Me.btnPesquisaItensTabelaPreco = New System.Windows.Forms.Button()
        Me.txt_VlUnitario = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnl_Quantidade_Item = New System.Windows.Forms.Panel()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnl_Produto_Item = New System.Windows.Forms.Panel()
        Me.lkb_Produto = New System.Windows.Forms.LinkLabel()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnl_Principal_Item = New System.Windows.Forms.Panel()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_REAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_RATEADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_LUCRO_CALCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_FINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_EFETIVA_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_REDUCAO_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_REDUCAO_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_EFETIVA_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_REDUCAO_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_EFETIVA_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CST_IBS_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MARGEM_CALCULADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_MARGEM_CALCULADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOGIN_AUTORIZOU_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_PROMOCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_INDICADOR_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_PONTO_RETIRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_PONTO_RETIRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_EXCLUIR_PRODUTO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_Media_Valores.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_Dados_Direita.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnl_Obs.SuspendLayout()
        Me.pnl_Tabela_Preco.SuspendLayout()
        Me.pnl_Volume_PesoL_PesoB.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnl_VlFrete_Impostos_Validade.SuspendLayout()
        Me.pnl_Impostos.SuspendLayout()
        Me.pnl_VlOutros.SuspendLayout()
        Me.pnl_VlFrete.SuspendLayout()
        Me.pnl_VlOutros_VlDesconto_PrDesconto.SuspendLayout()
        Me.pnl_Validade.SuspendLayout()
        Me.pnl_PrDesconto.SuspendLayout()
        Me.pnl_VlDesconto.SuspendLayout()
        Me.pnl_Obra_OrdemCompra.SuspendLayout()
        Me.Pnl_OrdemCompra.SuspendLayout()
        Me.pnlObraCabecalho.SuspendLayout()
        Me.pnl_Indicador_Venda.SuspendLayout()
        Me.pnl_Transportador_TipoAutorizacao.SuspendLayout()
        Me.pnl_TipoAutorizacao.SuspendLayout()
        Me.pnl_Transportador.SuspendLayout()
        Me.pnl_Situacao_Vencimento.SuspendLayout()
        Me.pnl_Vencimento.SuspendLayout()
        Me.pnl_Situacao.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_UltimosPedidos.SuspendLayout()
        CType(Me.dgv_Ultimos_Orcamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb_ContasReceber.SuspendLayout()
        CType(Me.dgv_Contas_AReceber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Credito.SuspendLayout()
        CType(Me.dgv_Historico_Alteracoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Observacoes.SuspendLayout()
        Me.tab_Pedidos_Cliente.SuspendLayout()
        CType(Me.dgv_Orcamentos_Clientes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pedidos_Itens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Ultimas_NF.SuspendLayout()
        CType(Me.dgv_UltimaVenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Dados_Esquerda.SuspendLayout()
        Me.pnl_DtEntrega.SuspendLayout()
        Me.pnlEnderecoEntrega.SuspendLayout()
        Me.pnl_Frete.SuspendLayout()
        Me.pnl_Carteira.SuspendLayout()
        Me.pnl_Forma_Pagamento.SuspendLayout()
        Me.pnl_Vendedor.SuspendLayout()
        Me.pnl_Tipo_Orcamento.SuspendLayout()
        Me.pnl_Cliente.SuspendLayout()
        Me.pnl_Status.SuspendLayout()
        Me.pnl_Lancamento_DtEmissao.SuspendLayout()
        Me.pnl_DtEmissao.SuspendLayout()
        Me.pnl_Lancamento.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Dimensoes.SuspendLayout()
        Me.pnl_Tabela_Preco_Item.SuspendLayout()
        Me.pnl_PrComissao_Item.SuspendLayout()
        Me.pnl_VlCusto_Item.SuspendLayout()
        Me.pnl_VlDesconto_PrDesconto_Item.SuspendLayout()
        Me.pnl_VlDesconto_Item.SuspendLayout()
        Me.pnl_PrDesconto_Item.SuspendLayout()
        Me.pnlLocalRetirada.SuspendLayout()
        Me.pnlObra.SuspendLayout()
        Me.pnlLote.SuspendLayout()
        Me.pnl_Item.SuspendLayout()
        Me.pnl_VlTotal_Item.SuspendLayout()
        Me.pnl_Un_Estoque_Motivo_Preco.SuspendLayout()
        Me.pnl_Motivo.SuspendLayout()
        Me.pnl_Unidade_Estoque_DescontoCascata.SuspendLayout()
        Me.pnl_Dados_Esquerda_Itens.SuspendLayout()
        Me.pnl_TipoEmbalagem_Item.SuspendLayout()
        Me.pnl_Quantidade_VlUnitario_Item.SuspendLayout()
        Me.pnl_VlUnitario.SuspendLayout()
        Me.pnl_Quantidade_Item.SuspendLayout()
        Me.pnl_Produto_Item.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.pnl_Principal_Item.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator3, Me.btn_Detalhamento, Me.ToolStripSeparator1, Me.btn_Importar_Doc, Me.btn_Nota, Me.btn_Copiar, Me.btn_Finalizar, Me.btn_CancelaNF, Me.btn_Historico_Alteracoes, Me.ToolStripSeparator2, Me.btn_Pedidos, Me.btn_Voltar_Status, Me.btn_Atualiza_Status, Me.btn_Consulta_Estoque, Me.btn_Historico, Me.btn_Gerar_Ordem_Servico})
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
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ImprimirPedido, Me.btn_ImprimirPedido_Modelo2, Me.btn_ImprimirPedido_Modelo3, Me.btn_ImprimirPedido_Modelo4, Me.btn_Imprimir_DAV, Me.ToolStripMenuItem5, Me.btn_Imprimir_Romaneio, Me.btn_Imprimir_PreVisualizar_Comissoes})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        Me.btn_Imprimir.Text = "Imprimir Romaneio"
        '
        'btn_ImprimirPedido
        '
        Me.btn_ImprimirPedido.Name = "btn_ImprimirPedido"
        Me.btn_ImprimirPedido.Size = New System.Drawing.Size(313, 22)
        Me.btn_ImprimirPedido.Text = "Imprimir Orçamento"
        '
        'btn_ImprimirPedido_Modelo2
        '
        Me.btn_ImprimirPedido_Modelo2.Name = "btn_ImprimirPedido_Modelo2"
        Me.btn_ImprimirPedido_Modelo2.Size = New System.Drawing.Size(313, 22)
        Me.btn_ImprimirPedido_Modelo2.Text = "Imprimir Orçamento - Modelo 2"
        '
        'btn_ImprimirPedido_Modelo3
        '
        Me.btn_ImprimirPedido_Modelo3.Name = "btn_ImprimirPedido_Modelo3"
        Me.btn_ImprimirPedido_Modelo3.Size = New System.Drawing.Size(313, 22)
        Me.btn_ImprimirPedido_Modelo3.Text = "Imprimir Orçamento - Modelo 3"
        '
        'btn_ImprimirPedido_Modelo4
        '
        Me.btn_ImprimirPedido_Modelo4.Name = "btn_ImprimirPedido_Modelo4"
        Me.btn_ImprimirPedido_Modelo4.Size = New System.Drawing.Size(313, 22)
        Me.btn_ImprimirPedido_Modelo4.Text = "Imprimir Orçamento - Modelo 4"
        '
        'btn_Imprimir_DAV
        '
        Me.btn_Imprimir_DAV.Name = "btn_Imprimir_DAV"
        Me.btn_Imprimir_DAV.Size = New System.Drawing.Size(313, 22)
        Me.btn_Imprimir_DAV.Text = "Imprimir Documento Auxiliar de Venda - DAV"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(310, 6)
        '
        'btn_Imprimir_Romaneio
        '
        Me.btn_Imprimir_Romaneio.Name = "btn_Imprimir_Romaneio"
        Me.btn_Imprimir_Romaneio.Size = New System.Drawing.Size(313, 22)
        Me.btn_Imprimir_Romaneio.Text = "Imprimir Romaneio"
        '
        'btn_Imprimir_PreVisualizar_Comissoes
        '
        Me.btn_Imprimir_PreVisualizar_Comissoes.Name = "btn_Imprimir_PreVisualizar_Comissoes"
        Me.btn_Imprimir_PreVisualizar_Comissoes.Size = New System.Drawing.Size(313, 22)
        Me.btn_Imprimir_PreVisualizar_Comissoes.Text = "Imprimir Comissões - Pré-Visualizar"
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Parcelas, Me.ToolStripMenuItem1, Me.btn_Solicitacao_Transferencia_Produtos_Estoque, Me.ToolStripMenuItem2, Me.btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio, Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto, Me.btn_Detalhamento_Atualizar_Valor_Unitario_Margem_Lucro, Me.btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado, Me.ToolStripMenuItem3, Me.btnAgendaCompromissos, Me.btn_Rastreamento, Me.btnGerarContrato, Me.ToolStripSeparator5, Me.btn_Atualizar_Observacoes, Me.btn_Atualizar_Observacoes_Item, Me.ToolStripMenuItem4, Me.btn_Solicitacao_Transferencia_Produtos_Sem_Estoque, Me.btn_Solicitacao_Transferencia_Produtos_Diferenca_Estoque, Me.ToolStripMenuItem7, Me.btn_Abrir_Ordem_Servico, Me.btn_Importar_Lancamentos_Anteriores, Me.ToolStripSeparator4, Me.btn_Consulta_Estoque_Produtos})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btn_Detalhamento.Text = "Detalhamento"
        '
        'btn_Detalhamento_Parcelas
        '
        Me.btn_Detalhamento_Parcelas.Name = "btn_Detalhamento_Parcelas"
        Me.btn_Detalhamento_Parcelas.Size = New System.Drawing.Size(441, 22)
        Me.btn_Detalhamento_Parcelas.Text = "Detalhamento de Parcelas"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(438, 6)
        '
        'btn_Solicitacao_Transferencia_Produtos_Estoque
        '
        Me.btn_Solicitacao_Transferencia_Produtos_Estoque.Name = "btn_Solicitacao_Transferencia_Produtos_Estoque"
        Me.btn_Solicitacao_Transferencia_Produtos_Estoque.Size = New System.Drawing.Size(441, 22)
        Me.btn_Solicitacao_Transferencia_Produtos_Estoque.Text = "Solicitação de Transferência - Produtos Estoque"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(438, 6)
        '
        'btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio
        '
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Name = "btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio"
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Size = New System.Drawing.Size(441, 22)
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Text = "Atualizar Valor Unitário com Base no Custo Médio do Produto"
        '
        'btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto
        '
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Name = "btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto"
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Size = New System.Drawing.Size(441, 22)
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Text = "Atualizar Valor Unitário com Base no Valor de Venda Cadastro Produto"
        '
        'btn_Detalhamento_Atualizar_Valor_Unitario_Margem_Lucro
        '
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Margem_Lucro.Name = "btn_Detalhamento_Atualizar_Valor_Unitario_Margem_Lucro"
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Margem_Lucro.Size = New System.Drawing.Size(441, 22)
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Margem_Lucro.Text = "Atualizar Valor Unitário e Margem de Lucro"
        '
        'btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado
        '
        Me.btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado.Name = "btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado"
        Me.btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado.Size = New System.Drawing.Size(441, 22)
        Me.btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado.Text = "Atualizar Valor do Custo do Item Selecionado"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(438, 6)
        '
        'btnAgendaCompromissos
        '
        Me.btnAgendaCompromissos.Name = "btnAgendaCompromissos"
        Me.btnAgendaCompromissos.Size = New System.Drawing.Size(441, 22)
        Me.btnAgendaCompromissos.Text = "Abrir Agenda de Compromissos"
        '
        'btn_Rastreamento
        '
        Me.btn_Rastreamento.Name = "btn_Rastreamento"
        Me.btn_Rastreamento.Size = New System.Drawing.Size(441, 22)
        Me.btn_Rastreamento.Text = "Rastreamento"
        '
        'btnGerarContrato
        '
        Me.btnGerarContrato.Name = "btnGerarContrato"
        Me.btnGerarContrato.Size = New System.Drawing.Size(441, 22)
        Me.btnGerarContrato.Text = "Gerar Contrato"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(438, 6)
        '
        'btn_Atualizar_Observacoes
        '
        Me.btn_Atualizar_Observacoes.Name = "btn_Atualizar_Observacoes"
        Me.btn_Atualizar_Observacoes.Size = New System.Drawing.Size(441, 22)
        Me.btn_Atualizar_Observacoes.Text = "Atualizar Observações"
        '
        'btn_Atualizar_Observacoes_Item
        '
        Me.btn_Atualizar_Observacoes_Item.Name = "btn_Atualizar_Observacoes_Item"
        Me.btn_Atualizar_Observacoes_Item.Size = New System.Drawing.Size(441, 22)
        Me.btn_Atualizar_Observacoes_Item.Text = "Atualizar Observações - Item Selecionado"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(438, 6)
        '
        'btn_Solicitacao_Transferencia_Produtos_Sem_Estoque
        '
        Me.btn_Solicitacao_Transferencia_Produtos_Sem_Estoque.Name = "btn_Solicitacao_Transferencia_Produtos_Sem_Estoque"
        Me.btn_Solicitacao_Transferencia_Produtos_Sem_Estoque.Size = New System.Drawing.Size(441, 22)
        Me.btn_Solicitacao_Transferencia_Produtos_Sem_Estoque.Text = "Solicitação de Transferência - Produtos Sem Estoque"
        '
        'btn_Solicitacao_Transferencia_Produtos_Diferenca_Estoque
        '
        Me.btn_Solicitacao_Transferencia_Produtos_Diferenca_Estoque.Name = "btn_Solicitacao_Transferencia_Produtos_Diferenca_Estoque"
        Me.btn_Solicitacao_Transferencia_Produtos_Diferenca_Estoque.Size = New System.Drawing.Size(441, 22)
        Me.btn_Solicitacao_Transferencia_Produtos_Diferenca_Estoque.Text = "Solicitação de Transferência  - Diferença Estoque"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(438, 6)
        '
        'btn_Abrir_Ordem_Servico
        '
        Me.btn_Abrir_Ordem_Servico.Name = "btn_Abrir_Ordem_Servico"
        Me.btn_Abrir_Ordem_Servico.Size = New System.Drawing.Size(441, 22)
        Me.btn_Abrir_Ordem_Servico.Text = "Abrir Ordem de Serviço - Vinculada"
        '
        'btn_Importar_Lancamentos_Anteriores
        '
        Me.btn_Importar_Lancamentos_Anteriores.Name = "btn_Importar_Lancamentos_Anteriores"
        Me.btn_Importar_Lancamentos_Anteriores.Size = New System.Drawing.Size(441, 22)
        Me.btn_Importar_Lancamentos_Anteriores.Text = "Importar Lançamentos Anteriores"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(438, 6)
        '
        'btn_Consulta_Estoque_Produtos
        '
        Me.btn_Consulta_Estoque_Produtos.Name = "btn_Consulta_Estoque_Produtos"
        Me.btn_Consulta_Estoque_Produtos.Size = New System.Drawing.Size(441, 22)
        Me.btn_Consulta_Estoque_Produtos.Text = "Consulta Estoque Produtos"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'btn_Nota
        '
        Me.btn_Nota.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nota.Image = CType(resources.GetObject("btn_Nota.Image"), System.Drawing.Image)
        Me.btn_Nota.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nota.Name = "btn_Nota"
        Me.btn_Nota.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nota.ToolTipText = "Gerar Nota Fiscal"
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
        'btn_Finalizar
        '
        Me.btn_Finalizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Finalizar.Image = CType(resources.GetObject("btn_Finalizar.Image"), System.Drawing.Image)
        Me.btn_Finalizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Finalizar.Name = "btn_Finalizar"
        Me.btn_Finalizar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Finalizar.ToolTipText = "Finalizar Orçamento"
        '
        'btn_CancelaNF
        '
        Me.btn_CancelaNF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_CancelaNF.Image = CType(resources.GetObject("btn_CancelaNF.Image"), System.Drawing.Image)
        Me.btn_CancelaNF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_CancelaNF.Name = "btn_CancelaNF"
        Me.btn_CancelaNF.Size = New System.Drawing.Size(23, 22)
        Me.btn_CancelaNF.ToolTipText = "Cancelar Orçamento"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Pedidos
        '
        Me.btn_Pedidos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pedidos.Image = CType(resources.GetObject("btn_Pedidos.Image"), System.Drawing.Image)
        Me.btn_Pedidos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pedidos.Name = "btn_Pedidos"
        Me.btn_Pedidos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pedidos.ToolTipText = "Gerar Pedido"
        '
        'btn_Voltar_Status
        '
        Me.btn_Voltar_Status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Voltar_Status.Image = CType(resources.GetObject("btn_Voltar_Status.Image"), System.Drawing.Image)
        Me.btn_Voltar_Status.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Voltar_Status.Name = "btn_Voltar_Status"
        Me.btn_Voltar_Status.Size = New System.Drawing.Size(23, 22)
        Me.btn_Voltar_Status.Text = "Voltar Status do Orçamento"
        '
        'btn_Atualiza_Status
        '
        Me.btn_Atualiza_Status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Atualiza_Status.Image = CType(resources.GetObject("btn_Atualiza_Status.Image"), System.Drawing.Image)
        Me.btn_Atualiza_Status.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Atualiza_Status.Name = "btn_Atualiza_Status"
        Me.btn_Atualiza_Status.Size = New System.Drawing.Size(23, 22)
        Me.btn_Atualiza_Status.ToolTipText = "Atualiza Status do Orçamento - Encaminha para Próxima Etapa"
        '
        'btn_Consulta_Estoque
        '
        Me.btn_Consulta_Estoque.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Consulta_Estoque.Image = CType(resources.GetObject("btn_Consulta_Estoque.Image"), System.Drawing.Image)
        Me.btn_Consulta_Estoque.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Consulta_Estoque.Name = "btn_Consulta_Estoque"
        Me.btn_Consulta_Estoque.Size = New System.Drawing.Size(23, 22)
        Me.btn_Consulta_Estoque.ToolTipText = "Consulta Estoque Produtos"
        '
        'btn_Historico
        '
        Me.btn_Historico.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico.Image = CType(resources.GetObject("btn_Historico.Image"), System.Drawing.Image)
        Me.btn_Historico.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico.ToolTipText = "Consulta Histórico dos Orçamentos do Cliente"
        '
        'btn_Gerar_Ordem_Servico
        '
        Me.btn_Gerar_Ordem_Servico.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Ordem_Servico.Image = CType(resources.GetObject("btn_Gerar_Ordem_Servico.Image"), System.Drawing.Image)
        Me.btn_Gerar_Ordem_Servico.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Ordem_Servico.Name = "btn_Gerar_Ordem_Servico"
        Me.btn_Gerar_Ordem_Servico.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Ordem_Servico.Text = "Gerar Ordem de Serviço"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.ed_ValorIbsMunicipal)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.ed_ValorImpostoSeletivo)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.ed_ValorIbsEstadual)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.ed_ValorBaseIbsCbs)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.ed_ValorBaseImpostoSeletivo)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.ed_ValorCbs)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.edVlFcpSt)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.ed_VlICMS)
        Me.GroupBox1.Controls.Add(Me.pnl_Media_Valores)
        Me.GroupBox1.Controls.Add(Me.ed_VlTotalNF)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Call InitializeComponentPart2()
        Call InitializeComponentPart3()
        Call InitializeComponentPart4()
        Call InitializeComponentPart5()

    End Sub

End Class
