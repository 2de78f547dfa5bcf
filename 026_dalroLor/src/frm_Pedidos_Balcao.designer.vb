Partial Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Pedidos_Balcao))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        bar_Menu = New ToolStrip()
        btn_Novo = New ToolStripButton()
        btn_Editar = New ToolStripButton()
        btn_Excluir = New ToolStripDropDownButton()
        btn_Excluir_Item = New ToolStripMenuItem()
        btn_Excluir_Multiplos = New ToolStripMenuItem()
        separador1 = New ToolStripSeparator()
        btn_Pesquisar = New ToolStripButton()
        btn_Imprimir = New ToolStripDropDownButton()
        btn_ImprimirPedido = New ToolStripMenuItem()
        btn_ImprimirPedido_Modelo2 = New ToolStripMenuItem()
        btn_ImprimirPedido_Modelo3 = New ToolStripMenuItem()
        separador2 = New ToolStripSeparator()
        btn_Salvar = New ToolStripButton()
        btn_Cancelar = New ToolStripButton()
        separador3 = New ToolStripSeparator()
        btn_Ajuda = New ToolStripButton()
        btn_Informacao = New ToolStripButton()
        separador4 = New ToolStripSeparator()
        btn_Sair = New ToolStripButton()
        ToolStripSeparator3 = New ToolStripSeparator()
        btn_Detalhamento = New ToolStripDropDownButton()
        btn_GerarAdiantamentoDeCliente = New ToolStripMenuItem()
        btn_Detalhamento_Parcelas = New ToolStripMenuItem()
        ToolStripMenuItem1 = New ToolStripSeparator()
        btn_Rastramento = New ToolStripMenuItem()
        ToolStripSeparator4 = New ToolStripSeparator()
        btn_Importar_Lancamentos_Anteriores = New ToolStripMenuItem()
        btn_Reprocessar_Impostos_Grade_Tributaria = New ToolStripMenuItem()
        ToolStripSeparator5 = New ToolStripSeparator()
        InformacoesAgropecuariaToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator1 = New ToolStripSeparator()
        btn_Importar_Doc = New ToolStripButton()
        btn_Nota = New ToolStripButton()
        btn_Copiar = New ToolStripButton()
        btn_Historico_Alteracoes = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        btn_Orcamento = New ToolStripButton()
        btn_Status_Perdido = New ToolStripButton()
        btnClassificarLotes = New ToolStripButton()
        Label10 = New Label()
        Label14 = New Label()
        lbl_Carteira = New Label()
        btn_Carteira = New Button()
        txt_Carteira = New TextBox()
        lbl_FrPagto = New Label()
        btn_FrPagto = New Button()
        txt_FrPagto = New TextBox()
        Label2 = New Label()
        GroupBox1 = New GroupBox()
        Label61 = New Label()
        ed_ValorIbsEstadual = New TextBox()
        Label63 = New Label()
        ed_ValorCbs = New TextBox()
        Label64 = New Label()
        ed_ValorIbsMunicipal = New TextBox()
        Label39 = New Label()
        ed_ValorBaseIbsCbs = New TextBox()
        ed_ValorBaseImpostoSeletivo = New TextBox()
        Label55 = New Label()
        ed_ValorImpostoSeletivo = New TextBox()
        Label57 = New Label()
        Label29 = New Label()
        Label9 = New Label()
        ed_VlFcpSt = New TextBox()
        Label31 = New Label()
        ed_Vl_Desconto_Servico = New TextBox()
        Label8 = New Label()
        ed_VlICMS_Subst = New TextBox()
        Label26 = New Label()
        ed_VlBase_ICMS_Subst = New TextBox()
        ed_Vl_Desconto_Produtos = New TextBox()
        Label20 = New Label()
        ed_VlServicos = New TextBox()
        Label18 = New Label()
        ed_VlIPI = New TextBox()
        Label28 = New Label()
        ed_VlProdutos = New TextBox()
        Label25 = New Label()
        ed_VlTotalNF = New TextBox()
        Label27 = New Label()
        ed_NrItens = New TextBox()
        txt_OBS = New TextBox()
        Label35 = New Label()
        txt_VlFrete = New TextBox()
        txt_DtEntrega = New TextBox()
        Label30 = New Label()
        txt_VlDesconto = New TextBox()
        txt_VlOutras = New TextBox()
        Label34 = New Label()
        Label42 = New Label()
        txt_NrVolumes = New TextBox()
        txt_Transportador = New TextBox()
        btn_Transportador = New Button()
        lbl_Transportador = New Label()
        lbl_Frete = New Label()
        txt_Vendedor = New TextBox()
        btn_Frete = New Button()
        txt_Frete = New TextBox()
        btn_Vendedor = New Button()
        lbl_Vendedor = New Label()
        txt_Moeda = New TextBox()
        lbl_Status = New Label()
        btn_Moeda = New Button()
        txt_Status = New TextBox()
        lbl_Moeda = New Label()
        pnl_Cabecalho = New Panel()
        lblEnderecoEntrega = New Label()
        txtEnderecoEntrega = New TextBox()
        btnEnderecoEntrega = New Button()
        Label12 = New Label()
        lbl_Nota_Fiscal = New LinkLabel()
        lkb_Cliente = New LinkLabel()
        stb_Usuarios = New StatusStrip()
        ed_DtCadastro = New ToolStripStatusLabel()
        lbl_DtCadastro = New ToolStripStatusLabel()
        ed_Usuario_Cadastro = New ToolStripStatusLabel()
        lbl_Usuario = New ToolStripStatusLabel()
        ed_DtAtualizacao = New ToolStripStatusLabel()
        lbl_DtAtualizacao = New ToolStripStatusLabel()
        ed_Usuario_Atualizou = New ToolStripStatusLabel()
        lbl_UsuarioAt = New ToolStripStatusLabel()
        ToolStripStatusLabel1 = New ToolStripStatusLabel()
        lbl_Usuarios_Autorizacoes = New ToolStripStatusLabel()
        txt_Codigo = New TextBox()
        txt_Cliente = New TextBox()
        Label15 = New Label()
        txt_DtEmissao = New TextBox()
        lbl_Cod = New Label()
        Label1 = New Label()
        lbl_Cliente = New Label()
        btn_Cliente = New Button()
        pnl_Produtos = New Panel()
        Label36 = New Label()
        txt_NroItemOrdemCompra = New TextBox()
        Label32 = New Label()
        txt_NroPedidoCompra = New TextBox()
        lbl_valorUnitarioSt = New Label()
        txt_PrDescontoItem = New TextBox()
        txt_ValorUnitarioSt = New TextBox()
        lab_Valor_Unitario_St = New Label()
        lbl_Desconto_especial = New Label()
        lab_VlTotal_Moeda = New Label()
        ed_VlTotal_Moeda = New TextBox()
        txt_VlUnitario_Moeda = New TextBox()
        lab_VlUnitario_Moeda = New Label()
        lkb_Tipo_Embalagem = New LinkLabel()
        lkb_Almoxarifado = New LinkLabel()
        lkb_Lote = New LinkLabel()
        txt_Almoxarifado = New TextBox()
        btn_Almoxarifado = New Button()
        lbl_Almoxarifado = New Label()
        txt_Lote = New TextBox()
        btn_Lote = New Button()
        lbl_Lote = New Label()
        lkb_Produto = New LinkLabel()
        lbl_Tabela_Preco = New Label()
        txt_Motivo_VlUnitario = New TextBox()
        lab_Motivo_VlUnitario = New Label()
        lbl_Estoque = New Label()
        Label21 = New Label()
        txt_PrReducao = New TextBox()
        lbl_Tipo_Embalagem = New Label()
        btn_Tipo_Embalagem = New Button()
        txt_Tipo_Embalagem = New TextBox()
        lbl_ID = New Label()
        Label33 = New Label()
        ed_Item = New TextBox()
        Label3 = New Label()
        txt_Produto = New TextBox()
        btn_Produto = New Button()
        lbl_Produto = New Label()
        Label17 = New Label()
        txt_VlDescontoItem = New TextBox()
        txt_NrQuantidade = New TextBox()
        Label4 = New Label()
        txt_VlUnitario = New TextBox()
        Label5 = New Label()
        Label24 = New Label()
        Label6 = New Label()
        ed_VlTotal_Liquido_Item = New TextBox()
        ed_VlTotal = New TextBox()
        lbl_Unidade = New Label()
        Label23 = New Label()
        Label13 = New Label()
        dgv_Detalhamento = New DataGridView()
        CD_ITEM = New DataGridViewTextBoxColumn()
        CD_ITEM_REAL = New DataGridViewTextBoxColumn()
        CD_MATERIAL = New DataGridViewTextBoxColumn()
        CD_IDENTIFICACAO = New DataGridViewTextBoxColumn()
        DS_MATERIAL = New DataGridViewTextBoxColumn()
        NR_QUANTIDADE = New DataGridViewTextBoxColumn()
        VL_UNITARIO = New DataGridViewTextBoxColumn()
        VL_UNITARIO_MOEDA = New DataGridViewTextBoxColumn()
        VL_LIQUIDO = New DataGridViewTextBoxColumn()
        VL_TOTAL = New DataGridViewTextBoxColumn()
        VL_TOTAL_MOEDA = New DataGridViewTextBoxColumn()
        VL_BASE_IMPOSTO_SELETIVO = New DataGridViewTextBoxColumn()
        VL_IMPOSTO_SELETIVO = New DataGridViewTextBoxColumn()
        AL_IMPOSTO_SELETIVO = New DataGridViewTextBoxColumn()
        VL_BASE_CBS = New DataGridViewTextBoxColumn()
        VL_CBS = New DataGridViewTextBoxColumn()
        AL_CBS = New DataGridViewTextBoxColumn()
        AL_REDUCAO_CBS = New DataGridViewTextBoxColumn()
        AL_EFETIVA_CBS = New DataGridViewTextBoxColumn()
        VL_IBS_ESTADUAL = New DataGridViewTextBoxColumn()
        AL_IBS_ESTADUAL = New DataGridViewTextBoxColumn()
        AL_REDUCAO_IBS_ESTADUAL = New DataGridViewTextBoxColumn()
        VL_BASE_IBS_ESTADUAL = New DataGridViewTextBoxColumn()
        AL_EFETIVA_IBS_ESTADUAL = New DataGridViewTextBoxColumn()
        VL_IBS_MUNICIPAL = New DataGridViewTextBoxColumn()
        AL_IBS_MUNICIPAL = New DataGridViewTextBoxColumn()
        AL_REDUCAO_IBS_MUNICIPAL = New DataGridViewTextBoxColumn()
        VL_BASE_IBS_MUNICIPAL = New DataGridViewTextBoxColumn()
        AL_EFETIVA_IBS_MUNICIPAL = New DataGridViewTextBoxColumn()
        CD_CST_IBS_CBS = New DataGridViewTextBoxColumn()
        CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS = New DataGridViewTextBoxColumn()
        NR_PESO_BRUTO_TOTAL_MATERIAL = New DataGridViewTextBoxColumn()
        BTN_EXCLUIR_PRODUTO = New DataGridViewButtonColumn()
        CD_ID = New DataGridViewTextBoxColumn()
        CD_ALMOXARIFADO = New DataGridViewTextBoxColumn()
        CD_LOTE = New DataGridViewTextBoxColumn()
        pnl_Fechamento = New Panel()
        btnFormasMultiplasPagamento = New Button()
        lbkSaldoVendedor = New Label()
        txtValorFreteFOB = New TextBox()
        Label11 = New Label()
        txt_NrPeso_Liquido = New TextBox()
        Label40 = New Label()
        txt_NrPeso_Bruto = New TextBox()
        Label41 = New Label()
        Label7 = New Label()
        txt_VlCotacao = New TextBox()
        lkb_Indicador_Venda = New LinkLabel()
        lkb_Transportador = New LinkLabel()
        lkb_Obra = New LinkLabel()
        lkb_Tipo_Pedido = New LinkLabel()
        lkb_Tabela_Preco = New LinkLabel()
        lkb_Moeda = New LinkLabel()
        lkb_Vendedor = New LinkLabel()
        lkb_Forma_Pagamento = New LinkLabel()
        lkb_Carteira = New LinkLabel()
        txt_Tabela_Preco = New TextBox()
        btn_Tabela_Preco = New Button()
        lbl_Tabela_Preco_Cabecalho = New Label()
        txt_Tipo_Pedido = New TextBox()
        btn_Tipo_Pedido = New Button()
        lbl_Tipo_Pedido = New Label()
        txt_Obra = New TextBox()
        btn_Obra = New Button()
        lbl_Obra = New Label()
        lab_NrOrdemCompra = New Label()
        txt_NrOrdemCompra = New TextBox()
        btn_Status = New Button()
        lbl_Vendedor_Indicador_Venda = New Label()
        btn_Indicador_Venda = New Button()
        txt_Vendedor_Indicador_Venda = New TextBox()
        Label22 = New Label()
        txt_PrDesconto = New TextBox()
        tab_Principal = New TabControl()
        tab_UltimosPedidos = New TabPage()
        dgv_UltimaVenda = New DataGridView()
        DS_MATERIAL_ULTIMOS_PEDIDOS = New DataGridViewTextBoxColumn()
        DT_EMISSAO_ULTIMOS_PEDIDOS = New DataGridViewTextBoxColumn()
        NR_QUANTIDADE_ULTIMOS_PEDIDOS = New DataGridViewTextBoxColumn()
        VL_UNITARIO_ULTIMOS_PEDIDOS = New DataGridViewTextBoxColumn()
        tb_ContasReceber = New TabPage()
        dgv_Contas_AReceber = New DataGridView()
        CD_LANCAMENTO = New DataGridViewTextBoxColumn()
        DT_EMISSAO = New DataGridViewTextBoxColumn()
        DT_VENCIMENTO = New DataGridViewTextBoxColumn()
        NR_PARCELA = New DataGridViewTextBoxColumn()
        NR_DOCUMENTO = New DataGridViewTextBoxColumn()
        VL_PARCELA = New DataGridViewTextBoxColumn()
        VL_SALDO = New DataGridViewTextBoxColumn()
        CD_NOTA_FATURAMENTO = New DataGridViewTextBoxColumn()
        tab_Credito = New TabPage()
        ed_VlSaldo_Limite_Credito = New TextBox()
        Label19 = New Label()
        ed_VlLimite_Credito = New TextBox()
        Label75 = New Label()
        dgv_Historico_Alteracoes = New DataGridView()
        DT_CADASTRO = New DataGridViewTextBoxColumn()
        DS_LOGIN = New DataGridViewTextBoxColumn()
        VL_LIMITE_ANTERIOR = New DataGridViewTextBoxColumn()
        VL_LIMITE_ATUAL = New DataGridViewTextBoxColumn()
        tab_Observacoes = New TabPage()
        ed_Comentarios = New TextBox()
        Label62 = New Label()
        Label16 = New Label()
        ed_OBSCliente = New TextBox()
        tab_Pedidos_Cliente = New TabPage()
        dgv_Pedidos = New DataGridView()
        CD_PEDIDO = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn1 = New DataGridViewTextBoxColumn()
        DS_STATUS = New DataGridViewTextBoxColumn()
        VL_TOTAL_PEDIDO = New DataGridViewTextBoxColumn()
        dgv_Pedidos_Itens = New DataGridView()
        DataGridViewTextBoxColumn2 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn3 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn4 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn5 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn6 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn7 = New DataGridViewTextBoxColumn()
        pnlPrincipal = New Panel()
        bar_Menu.SuspendLayout()
        GroupBox1.SuspendLayout()
        pnl_Cabecalho.SuspendLayout()
        stb_Usuarios.SuspendLayout()
        pnl_Produtos.SuspendLayout()
        CType(dgv_Detalhamento, ComponentModel.ISupportInitialize).BeginInit()
        pnl_Fechamento.SuspendLayout()
        tab_Principal.SuspendLayout()
        tab_UltimosPedidos.SuspendLayout()
        CType(dgv_UltimaVenda, ComponentModel.ISupportInitialize).BeginInit()
        tb_ContasReceber.SuspendLayout()
        CType(dgv_Contas_AReceber, ComponentModel.ISupportInitialize).BeginInit()
        tab_Credito.SuspendLayout()
        CType(dgv_Historico_Alteracoes, ComponentModel.ISupportInitialize).BeginInit()
        tab_Observacoes.SuspendLayout()
        tab_Pedidos_Cliente.SuspendLayout()
        CType(dgv_Pedidos, ComponentModel.ISupportInitialize).BeginInit()
        CType(dgv_Pedidos_Itens, ComponentModel.ISupportInitialize).BeginInit()
        pnlPrincipal.SuspendLayout()
        SuspendLayout()
        ' 
        ' bar_Menu
        ' 
        bar_Menu.BackColor = SystemColors.ButtonFace
        bar_Menu.Items.AddRange(New ToolStripItem() {btn_Novo, btn_Editar, btn_Excluir, separador1, btn_Pesquisar, btn_Imprimir, separador2, btn_Salvar, btn_Cancelar, separador3, btn_Ajuda, btn_Informacao, separador4, btn_Sair, ToolStripSeparator3, btn_Detalhamento, ToolStripSeparator1, btn_Importar_Doc, btn_Nota, btn_Copiar, btn_Historico_Alteracoes, ToolStripSeparator2, btn_Orcamento, btn_Status_Perdido, btnClassificarLotes})
        bar_Menu.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
        bar_Menu.Location = New Point(0, 0)
        bar_Menu.Name = "bar_Menu"
        bar_Menu.RenderMode = ToolStripRenderMode.System
        bar_Menu.Size = New Size(1407, 25)
        bar_Menu.TabIndex = 0
        ' 
        ' btn_Novo
        ' 
        btn_Novo.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), Image)
        btn_Novo.ImageTransparentColor = Color.Magenta
        btn_Novo.Name = "btn_Novo"
        btn_Novo.Size = New Size(23, 22)
        ' 
        ' btn_Editar
        ' 
        btn_Editar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), Image)
        btn_Editar.ImageTransparentColor = Color.Magenta
        btn_Editar.Name = "btn_Editar"
        btn_Editar.Size = New Size(23, 22)
        ' 
        ' btn_Excluir
        ' 
        btn_Excluir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Excluir.DropDownItems.AddRange(New ToolStripItem() {btn_Excluir_Item, btn_Excluir_Multiplos})
        btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), Image)
        btn_Excluir.ImageTransparentColor = Color.Magenta
        btn_Excluir.Name = "btn_Excluir"
        btn_Excluir.Size = New Size(29, 22)
        ' 
        ' btn_Excluir_Item
        ' 
        btn_Excluir_Item.Name = "btn_Excluir_Item"
        btn_Excluir_Item.Size = New Size(190, 22)
        btn_Excluir_Item.Text = "Excluir Registro"
        ' 
        ' btn_Excluir_Multiplos
        ' 
        btn_Excluir_Multiplos.Name = "btn_Excluir_Multiplos"
        btn_Excluir_Multiplos.Size = New Size(190, 22)
        btn_Excluir_Multiplos.Text = "Excluir Múltiplos Itens"
        ' 
        ' separador1
        ' 
        separador1.Name = "separador1"
        separador1.Size = New Size(6, 25)
        ' 
        ' btn_Pesquisar
        ' 
        btn_Pesquisar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), Image)
        btn_Pesquisar.ImageTransparentColor = Color.Magenta
        btn_Pesquisar.Name = "btn_Pesquisar"
        btn_Pesquisar.Size = New Size(23, 22)
        ' 
        ' btn_Imprimir
        ' 
        btn_Imprimir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Imprimir.DropDownItems.AddRange(New ToolStripItem() {btn_ImprimirPedido, btn_ImprimirPedido_Modelo2, btn_ImprimirPedido_Modelo3})
        btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), Image)
        btn_Imprimir.ImageTransparentColor = Color.Magenta
        btn_Imprimir.Name = "btn_Imprimir"
        btn_Imprimir.Size = New Size(29, 22)
        btn_Imprimir.Text = "Imprimir Romaneio"
        ' 
        ' btn_ImprimirPedido
        ' 
        btn_ImprimirPedido.Name = "btn_ImprimirPedido"
        btn_ImprimirPedido.Size = New Size(221, 22)
        btn_ImprimirPedido.Text = "Imprimir Pedido"
        ' 
        ' btn_ImprimirPedido_Modelo2
        ' 
        btn_ImprimirPedido_Modelo2.Name = "btn_ImprimirPedido_Modelo2"
        btn_ImprimirPedido_Modelo2.Size = New Size(221, 22)
        btn_ImprimirPedido_Modelo2.Text = "Imprimir Pedido - Modelo 2"
        ' 
        ' btn_ImprimirPedido_Modelo3
        ' 
        btn_ImprimirPedido_Modelo3.Name = "btn_ImprimirPedido_Modelo3"
        btn_ImprimirPedido_Modelo3.Size = New Size(221, 22)
        btn_ImprimirPedido_Modelo3.Text = "Imprimir Pedido - Modelo 3"
        ' 
        ' separador2
        ' 
        separador2.Name = "separador2"
        separador2.Size = New Size(6, 25)
        ' 
        ' btn_Salvar
        ' 
        btn_Salvar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), Image)
        btn_Salvar.ImageTransparentColor = Color.Magenta
        btn_Salvar.Name = "btn_Salvar"
        btn_Salvar.Size = New Size(23, 22)
        ' 
        ' btn_Cancelar
        ' 
        btn_Cancelar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), Image)
        btn_Cancelar.ImageTransparentColor = Color.Magenta
        btn_Cancelar.Name = "btn_Cancelar"
        btn_Cancelar.Size = New Size(23, 22)
        ' 
        ' separador3
        ' 
        separador3.Name = "separador3"
        separador3.Size = New Size(6, 25)
        ' 
        ' btn_Ajuda
        ' 
        btn_Ajuda.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), Image)
        btn_Ajuda.ImageTransparentColor = Color.Magenta
        btn_Ajuda.Name = "btn_Ajuda"
        btn_Ajuda.Size = New Size(23, 22)
        ' 
        ' btn_Informacao
        ' 
        btn_Informacao.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), Image)
        btn_Informacao.ImageTransparentColor = Color.Magenta
        btn_Informacao.Name = "btn_Informacao"
        btn_Informacao.Size = New Size(23, 22)
        btn_Informacao.Text = "ToolStripButton4"
        ' 
        ' separador4
        ' 
        separador4.Name = "separador4"
        separador4.Size = New Size(6, 25)
        ' 
        ' btn_Sair
        ' 
        btn_Sair.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), Image)
        btn_Sair.ImageTransparentColor = Color.Magenta
        btn_Sair.Name = "btn_Sair"
        btn_Sair.Size = New Size(23, 22)
        ' 
        ' ToolStripSeparator3
        ' 
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New Size(6, 25)
        ' 
        ' btn_Detalhamento
        ' 
        btn_Detalhamento.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Detalhamento.DropDownItems.AddRange(New ToolStripItem() {btn_GerarAdiantamentoDeCliente, btn_Detalhamento_Parcelas, ToolStripMenuItem1, btn_Rastramento, ToolStripSeparator4, btn_Importar_Lancamentos_Anteriores, btn_Reprocessar_Impostos_Grade_Tributaria, ToolStripSeparator5, InformacoesAgropecuariaToolStripMenuItem})
        btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), Image)
        btn_Detalhamento.ImageTransparentColor = Color.Magenta
        btn_Detalhamento.Name = "btn_Detalhamento"
        btn_Detalhamento.Size = New Size(29, 22)
        btn_Detalhamento.Text = "Detalhamento"
        ' 
        ' btn_GerarAdiantamentoDeCliente
        ' 
        btn_GerarAdiantamentoDeCliente.Name = "btn_GerarAdiantamentoDeCliente"
        btn_GerarAdiantamentoDeCliente.Size = New Size(283, 22)
        btn_GerarAdiantamentoDeCliente.Text = "Gerar Adiantamento de Cliente"
        ' 
        ' btn_Detalhamento_Parcelas
        ' 
        btn_Detalhamento_Parcelas.Name = "btn_Detalhamento_Parcelas"
        btn_Detalhamento_Parcelas.Size = New Size(283, 22)
        btn_Detalhamento_Parcelas.Text = "Detalhamento de Parcelas"
        ' 
        ' ToolStripMenuItem1
        ' 
        ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        ToolStripMenuItem1.Size = New Size(280, 6)
        ' 
        ' btn_Rastramento
        ' 
        btn_Rastramento.Name = "btn_Rastramento"
        btn_Rastramento.Size = New Size(283, 22)
        btn_Rastramento.Text = "Rastreamento"
        ' 
        ' ToolStripSeparator4
        ' 
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New Size(280, 6)
        ' 
        ' btn_Importar_Lancamentos_Anteriores
        ' 
        btn_Importar_Lancamentos_Anteriores.Name = "btn_Importar_Lancamentos_Anteriores"
        btn_Importar_Lancamentos_Anteriores.Size = New Size(283, 22)
        btn_Importar_Lancamentos_Anteriores.Text = "Importar Lançamentos Anteriores"
        ' 
        ' btn_Reprocessar_Impostos_Grade_Tributaria
        ' 
        btn_Reprocessar_Impostos_Grade_Tributaria.Name = "btn_Reprocessar_Impostos_Grade_Tributaria"
        btn_Reprocessar_Impostos_Grade_Tributaria.Size = New Size(283, 22)
        btn_Reprocessar_Impostos_Grade_Tributaria.Text = "Reprocessar Impostos - Grade Tributária"
        ' 
        ' ToolStripSeparator5
        ' 
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New Size(280, 6)
        ' 
        ' InformacoesAgropecuariaToolStripMenuItem
        ' 
        InformacoesAgropecuariaToolStripMenuItem.Name = "InformacoesAgropecuariaToolStripMenuItem"
        InformacoesAgropecuariaToolStripMenuItem.Size = New Size(283, 22)
        InformacoesAgropecuariaToolStripMenuItem.Text = "Informações Agropecuária"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 25)
        ' 
        ' btn_Importar_Doc
        ' 
        btn_Importar_Doc.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Importar_Doc.Image = CType(resources.GetObject("btn_Importar_Doc.Image"), Image)
        btn_Importar_Doc.ImageTransparentColor = Color.Magenta
        btn_Importar_Doc.Name = "btn_Importar_Doc"
        btn_Importar_Doc.Size = New Size(23, 22)
        btn_Importar_Doc.ToolTipText = "Importar / Scanear Documentos"
        ' 
        ' btn_Nota
        ' 
        btn_Nota.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Nota.Image = CType(resources.GetObject("btn_Nota.Image"), Image)
        btn_Nota.ImageTransparentColor = Color.Magenta
        btn_Nota.Name = "btn_Nota"
        btn_Nota.Size = New Size(23, 22)
        btn_Nota.ToolTipText = "Gerar Nota Fiscal"
        ' 
        ' btn_Copiar
        ' 
        btn_Copiar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), Image)
        btn_Copiar.ImageTransparentColor = Color.Magenta
        btn_Copiar.Name = "btn_Copiar"
        btn_Copiar.Size = New Size(23, 22)
        btn_Copiar.ToolTipText = "Copiar Registro Atual"
        ' 
        ' btn_Historico_Alteracoes
        ' 
        btn_Historico_Alteracoes.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), Image)
        btn_Historico_Alteracoes.ImageTransparentColor = Color.Magenta
        btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        btn_Historico_Alteracoes.Size = New Size(23, 22)
        btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ' 
        ' btn_Orcamento
        ' 
        btn_Orcamento.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Orcamento.Image = CType(resources.GetObject("btn_Orcamento.Image"), Image)
        btn_Orcamento.ImageTransparentColor = Color.Magenta
        btn_Orcamento.Name = "btn_Orcamento"
        btn_Orcamento.Size = New Size(23, 22)
        btn_Orcamento.ToolTipText = "Gerar Orçamento Dav do Pedido Atual"
        ' 
        ' btn_Status_Perdido
        ' 
        btn_Status_Perdido.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Status_Perdido.Image = CType(resources.GetObject("btn_Status_Perdido.Image"), Image)
        btn_Status_Perdido.ImageTransparentColor = Color.Magenta
        btn_Status_Perdido.Name = "btn_Status_Perdido"
        btn_Status_Perdido.Size = New Size(23, 22)
        btn_Status_Perdido.ToolTipText = "Atualizar para Status de Perdido"
        ' 
        ' btnClassificarLotes
        ' 
        btnClassificarLotes.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnClassificarLotes.Image = CType(resources.GetObject("btnClassificarLotes.Image"), Image)
        btnClassificarLotes.ImageTransparentColor = Color.Magenta
        btnClassificarLotes.Name = "btnClassificarLotes"
        btnClassificarLotes.Size = New Size(23, 22)
        btnClassificarLotes.Text = "Classificar Lotes"
        btnClassificarLotes.Visible = False
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label10.Location = New Point(82, 105)
        Label10.Name = "Label10"
        Label10.Size = New Size(37, 13)
        Label10.TabIndex = 30
        Label10.Text = "Frete"
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label14.Location = New Point(38, 129)
        Label14.Name = "Label14"
        Label14.Size = New Size(81, 13)
        Label14.TabIndex = 44
        Label14.Tag = ""
        Label14.Text = "Data Entrega"
        ' 
        ' lbl_Carteira
        ' 
        lbl_Carteira.AutoSize = True
        lbl_Carteira.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Carteira.Location = New Point(223, 57)
        lbl_Carteira.Name = "lbl_Carteira"
        lbl_Carteira.Size = New Size(64, 13)
        lbl_Carteira.TabIndex = 8
        lbl_Carteira.Tag = ""
        lbl_Carteira.Text = "CARTEIRA"
        ' 
        ' btn_Carteira
        ' 
        btn_Carteira.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Carteira.Location = New Point(197, 52)
        btn_Carteira.Name = "btn_Carteira"
        btn_Carteira.Size = New Size(25, 23)
        btn_Carteira.TabIndex = 7
        btn_Carteira.TabStop = False
        btn_Carteira.Tag = ""
        btn_Carteira.Text = "..."
        btn_Carteira.TextAlign = ContentAlignment.BottomCenter
        btn_Carteira.UseVisualStyleBackColor = True
        ' 
        ' txt_Carteira
        ' 
        txt_Carteira.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Carteira.Location = New Point(137, 53)
        txt_Carteira.Name = "txt_Carteira"
        txt_Carteira.Size = New Size(60, 21)
        txt_Carteira.TabIndex = 6
        txt_Carteira.Tag = ""
        txt_Carteira.TextAlign = HorizontalAlignment.Center
        ' 
        ' lbl_FrPagto
        ' 
        lbl_FrPagto.AutoSize = True
        lbl_FrPagto.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_FrPagto.Location = New Point(247, 81)
        lbl_FrPagto.Name = "lbl_FrPagto"
        lbl_FrPagto.Size = New Size(136, 13)
        lbl_FrPagto.TabIndex = 11
        lbl_FrPagto.Tag = ""
        lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        ' 
        ' btn_FrPagto
        ' 
        btn_FrPagto.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_FrPagto.Location = New Point(197, 76)
        btn_FrPagto.Name = "btn_FrPagto"
        btn_FrPagto.Size = New Size(25, 23)
        btn_FrPagto.TabIndex = 10
        btn_FrPagto.TabStop = False
        btn_FrPagto.Tag = ""
        btn_FrPagto.Text = "..."
        btn_FrPagto.TextAlign = ContentAlignment.BottomCenter
        btn_FrPagto.UseVisualStyleBackColor = True
        ' 
        ' txt_FrPagto
        ' 
        txt_FrPagto.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_FrPagto.Location = New Point(137, 77)
        txt_FrPagto.Name = "txt_FrPagto"
        txt_FrPagto.Size = New Size(60, 21)
        txt_FrPagto.TabIndex = 9
        txt_FrPagto.Tag = ""
        txt_FrPagto.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label2.Location = New Point(49, 394)
        Label2.Name = "Label2"
        Label2.Size = New Size(70, 13)
        Label2.TabIndex = 65
        Label2.Tag = "tag_OBS"
        Label2.Text = "Observações"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.BackColor = SystemColors.ButtonFace
        GroupBox1.Controls.Add(Label61)
        GroupBox1.Controls.Add(ed_ValorIbsEstadual)
        GroupBox1.Controls.Add(Label63)
        GroupBox1.Controls.Add(ed_ValorCbs)
        GroupBox1.Controls.Add(Label64)
        GroupBox1.Controls.Add(ed_ValorIbsMunicipal)
        GroupBox1.Controls.Add(Label39)
        GroupBox1.Controls.Add(ed_ValorBaseIbsCbs)
        GroupBox1.Controls.Add(ed_ValorBaseImpostoSeletivo)
        GroupBox1.Controls.Add(Label55)
        GroupBox1.Controls.Add(ed_ValorImpostoSeletivo)
        GroupBox1.Controls.Add(Label57)
        GroupBox1.Controls.Add(Label29)
        GroupBox1.Controls.Add(Label9)
        GroupBox1.Controls.Add(ed_VlFcpSt)
        GroupBox1.Controls.Add(Label31)
        GroupBox1.Controls.Add(ed_Vl_Desconto_Servico)
        GroupBox1.Controls.Add(Label8)
        GroupBox1.Controls.Add(ed_VlICMS_Subst)
        GroupBox1.Controls.Add(Label26)
        GroupBox1.Controls.Add(ed_VlBase_ICMS_Subst)
        GroupBox1.Controls.Add(ed_Vl_Desconto_Produtos)
        GroupBox1.Controls.Add(Label20)
        GroupBox1.Controls.Add(ed_VlServicos)
        GroupBox1.Controls.Add(Label18)
        GroupBox1.Controls.Add(ed_VlIPI)
        GroupBox1.Controls.Add(Label28)
        GroupBox1.Controls.Add(ed_VlProdutos)
        GroupBox1.Controls.Add(Label25)
        GroupBox1.Controls.Add(ed_VlTotalNF)
        GroupBox1.Controls.Add(Label27)
        GroupBox1.Controls.Add(ed_NrItens)
        GroupBox1.Dock = DockStyle.Bottom
        GroupBox1.Location = New Point(0, 1016)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(1390, 110)
        GroupBox1.TabIndex = 4
        GroupBox1.TabStop = False
        GroupBox1.Text = "Valores Totais do Lançamento"
        ' 
        ' Label61
        ' 
        Label61.AutoSize = True
        Label61.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label61.Location = New Point(512, 61)
        Label61.Name = "Label61"
        Label61.Size = New Size(85, 13)
        Label61.TabIndex = 188
        Label61.Text = "VL. IBS Estadual"
        ' 
        ' ed_ValorIbsEstadual
        ' 
        ed_ValorIbsEstadual.BackColor = SystemColors.Window
        ed_ValorIbsEstadual.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_ValorIbsEstadual.Location = New Point(488, 77)
        ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
        ed_ValorIbsEstadual.Size = New Size(110, 21)
        ed_ValorIbsEstadual.TabIndex = 187
        ed_ValorIbsEstadual.Text = "0,00"
        ed_ValorIbsEstadual.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label63
        ' 
        Label63.AutoSize = True
        Label63.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label63.Location = New Point(666, 61)
        Label63.Name = "Label63"
        Label63.Size = New Size(44, 13)
        Label63.TabIndex = 186
        Label63.Text = "VL. CBS"
        ' 
        ' ed_ValorCbs
        ' 
        ed_ValorCbs.BackColor = SystemColors.Window
        ed_ValorCbs.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_ValorCbs.Location = New Point(601, 77)
        ed_ValorCbs.Name = "ed_ValorCbs"
        ed_ValorCbs.Size = New Size(110, 21)
        ed_ValorCbs.TabIndex = 185
        ed_ValorCbs.Text = "0,00"
        ed_ValorCbs.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label64
        ' 
        Label64.AutoSize = True
        Label64.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label64.Location = New Point(397, 61)
        Label64.Name = "Label64"
        Label64.Size = New Size(87, 13)
        Label64.TabIndex = 184
        Label64.Text = "VL. IBS Municipal"
        ' 
        ' ed_ValorIbsMunicipal
        ' 
        ed_ValorIbsMunicipal.BackColor = SystemColors.Window
        ed_ValorIbsMunicipal.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_ValorIbsMunicipal.Location = New Point(375, 77)
        ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
        ed_ValorIbsMunicipal.Size = New Size(110, 21)
        ed_ValorIbsMunicipal.TabIndex = 183
        ed_ValorIbsMunicipal.Text = "0,00"
        ed_ValorIbsMunicipal.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label39
        ' 
        Label39.AutoSize = True
        Label39.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label39.Location = New Point(275, 61)
        Label39.Name = "Label39"
        Label39.Size = New Size(96, 13)
        Label39.TabIndex = 182
        Label39.Text = "VL. Base IBS / CBS"
        ' 
        ' ed_ValorBaseIbsCbs
        ' 
        ed_ValorBaseIbsCbs.BackColor = SystemColors.Window
        ed_ValorBaseIbsCbs.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_ValorBaseIbsCbs.Location = New Point(262, 77)
        ed_ValorBaseIbsCbs.Name = "ed_ValorBaseIbsCbs"
        ed_ValorBaseIbsCbs.Size = New Size(110, 21)
        ed_ValorBaseIbsCbs.TabIndex = 181
        ed_ValorBaseIbsCbs.Text = "0,00"
        ed_ValorBaseIbsCbs.TextAlign = HorizontalAlignment.Right
        ' 
        ' ed_ValorBaseImpostoSeletivo
        ' 
        ed_ValorBaseImpostoSeletivo.BackColor = SystemColors.Window
        ed_ValorBaseImpostoSeletivo.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_ValorBaseImpostoSeletivo.Location = New Point(36, 77)
        ed_ValorBaseImpostoSeletivo.Name = "ed_ValorBaseImpostoSeletivo"
        ed_ValorBaseImpostoSeletivo.Size = New Size(110, 21)
        ed_ValorBaseImpostoSeletivo.TabIndex = 180
        ed_ValorBaseImpostoSeletivo.Text = "0,00"
        ed_ValorBaseImpostoSeletivo.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label55
        ' 
        Label55.AutoSize = True
        Label55.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label55.Location = New Point(153, 61)
        Label55.Name = "Label55"
        Label55.Size = New Size(105, 13)
        Label55.TabIndex = 179
        Label55.Text = "VL. Imposto Seletivo"
        ' 
        ' ed_ValorImpostoSeletivo
        ' 
        ed_ValorImpostoSeletivo.BackColor = SystemColors.Window
        ed_ValorImpostoSeletivo.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_ValorImpostoSeletivo.Location = New Point(149, 77)
        ed_ValorImpostoSeletivo.Name = "ed_ValorImpostoSeletivo"
        ed_ValorImpostoSeletivo.Size = New Size(110, 21)
        ed_ValorImpostoSeletivo.TabIndex = 178
        ed_ValorImpostoSeletivo.Text = "0,00"
        ed_ValorImpostoSeletivo.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label57
        ' 
        Label57.AutoSize = True
        Label57.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label57.Location = New Point(41, 61)
        Label57.Name = "Label57"
        Label57.Size = New Size(104, 13)
        Label57.TabIndex = 177
        Label57.Text = "VL. Base Imp. Selet."
        ' 
        ' Label29
        ' 
        Label29.AutoSize = True
        Label29.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label29.Location = New Point(830, 16)
        Label29.Name = "Label29"
        Label29.Size = New Size(110, 13)
        Label29.TabIndex = 127
        Label29.Text = "Vl. Desconto Serviços"
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label9.Location = New Point(426, 16)
        Label9.Name = "Label9"
        Label9.Size = New Size(59, 13)
        Label9.TabIndex = 124
        Label9.Text = "VL. FCP ST"
        ' 
        ' ed_VlFcpSt
        ' 
        ed_VlFcpSt.BackColor = SystemColors.Window
        ed_VlFcpSt.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlFcpSt.Location = New Point(375, 33)
        ed_VlFcpSt.Name = "ed_VlFcpSt"
        ed_VlFcpSt.Size = New Size(110, 21)
        ed_VlFcpSt.TabIndex = 123
        ed_VlFcpSt.Text = "0,00"
        ed_VlFcpSt.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label31
        ' 
        Label31.AutoSize = True
        Label31.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label31.Location = New Point(598, 16)
        Label31.Name = "Label31"
        Label31.Size = New Size(113, 13)
        Label31.TabIndex = 128
        Label31.Text = "Vl. Desconto Produtos"
        ' 
        ' ed_Vl_Desconto_Servico
        ' 
        ed_Vl_Desconto_Servico.BackColor = SystemColors.Window
        ed_Vl_Desconto_Servico.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_Vl_Desconto_Servico.Location = New Point(827, 33)
        ed_Vl_Desconto_Servico.Name = "ed_Vl_Desconto_Servico"
        ed_Vl_Desconto_Servico.Size = New Size(110, 21)
        ed_Vl_Desconto_Servico.TabIndex = 125
        ed_Vl_Desconto_Servico.Text = "0,00"
        ed_Vl_Desconto_Servico.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label8.Location = New Point(294, 16)
        Label8.Name = "Label8"
        Label8.Size = New Size(76, 13)
        Label8.TabIndex = 122
        Label8.Text = "VL. ICMS Subs"
        ' 
        ' ed_VlICMS_Subst
        ' 
        ed_VlICMS_Subst.BackColor = SystemColors.Window
        ed_VlICMS_Subst.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlICMS_Subst.Location = New Point(262, 33)
        ed_VlICMS_Subst.Name = "ed_VlICMS_Subst"
        ed_VlICMS_Subst.Size = New Size(110, 21)
        ed_VlICMS_Subst.TabIndex = 121
        ed_VlICMS_Subst.Text = "0,00"
        ed_VlICMS_Subst.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label26
        ' 
        Label26.AutoSize = True
        Label26.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label26.Location = New Point(175, 16)
        Label26.Name = "Label26"
        Label26.Size = New Size(84, 13)
        Label26.TabIndex = 120
        Label26.Text = "VL. B. ICMS Sub"
        ' 
        ' ed_VlBase_ICMS_Subst
        ' 
        ed_VlBase_ICMS_Subst.BackColor = SystemColors.Window
        ed_VlBase_ICMS_Subst.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlBase_ICMS_Subst.Location = New Point(149, 33)
        ed_VlBase_ICMS_Subst.Name = "ed_VlBase_ICMS_Subst"
        ed_VlBase_ICMS_Subst.Size = New Size(110, 21)
        ed_VlBase_ICMS_Subst.TabIndex = 119
        ed_VlBase_ICMS_Subst.Text = "0,00"
        ed_VlBase_ICMS_Subst.TextAlign = HorizontalAlignment.Right
        ' 
        ' ed_Vl_Desconto_Produtos
        ' 
        ed_Vl_Desconto_Produtos.BackColor = SystemColors.Window
        ed_Vl_Desconto_Produtos.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_Vl_Desconto_Produtos.Location = New Point(601, 33)
        ed_Vl_Desconto_Produtos.Name = "ed_Vl_Desconto_Produtos"
        ed_Vl_Desconto_Produtos.Size = New Size(110, 21)
        ed_Vl_Desconto_Produtos.TabIndex = 126
        ed_Vl_Desconto_Produtos.Text = "0,00"
        ed_Vl_Desconto_Produtos.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label20.Location = New Point(760, 16)
        Label20.Name = "Label20"
        Label20.Size = New Size(62, 13)
        Label20.TabIndex = 118
        Label20.Text = "Vl. Serviços"
        ' 
        ' ed_VlServicos
        ' 
        ed_VlServicos.BackColor = SystemColors.Window
        ed_VlServicos.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlServicos.Location = New Point(714, 33)
        ed_VlServicos.Name = "ed_VlServicos"
        ed_VlServicos.Size = New Size(110, 21)
        ed_VlServicos.TabIndex = 2
        ed_VlServicos.Text = "0,00"
        ed_VlServicos.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label18.Location = New Point(105, 16)
        Label18.Name = "Label18"
        Label18.Size = New Size(39, 13)
        Label18.TabIndex = 116
        Label18.Text = "VL. IPI"
        ' 
        ' ed_VlIPI
        ' 
        ed_VlIPI.BackColor = SystemColors.Window
        ed_VlIPI.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlIPI.Location = New Point(36, 33)
        ed_VlIPI.Name = "ed_VlIPI"
        ed_VlIPI.Size = New Size(110, 21)
        ed_VlIPI.TabIndex = 0
        ed_VlIPI.Text = "0,00"
        ed_VlIPI.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label28
        ' 
        Label28.AutoSize = True
        Label28.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label28.Location = New Point(533, 16)
        Label28.Name = "Label28"
        Label28.Size = New Size(65, 13)
        Label28.TabIndex = 114
        Label28.Text = "Vl. Produtos"
        ' 
        ' ed_VlProdutos
        ' 
        ed_VlProdutos.BackColor = SystemColors.Window
        ed_VlProdutos.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlProdutos.Location = New Point(488, 33)
        ed_VlProdutos.Name = "ed_VlProdutos"
        ed_VlProdutos.Size = New Size(110, 21)
        ed_VlProdutos.TabIndex = 1
        ed_VlProdutos.Text = "0,00"
        ed_VlProdutos.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label25
        ' 
        Label25.AutoSize = True
        Label25.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label25.Location = New Point(1006, 16)
        Label25.Name = "Label25"
        Label25.Size = New Size(46, 13)
        Label25.TabIndex = 98
        Label25.Text = "Vl. Total"
        ' 
        ' ed_VlTotalNF
        ' 
        ed_VlTotalNF.BackColor = SystemColors.Window
        ed_VlTotalNF.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlTotalNF.Location = New Point(940, 33)
        ed_VlTotalNF.Name = "ed_VlTotalNF"
        ed_VlTotalNF.Size = New Size(110, 21)
        ed_VlTotalNF.TabIndex = 3
        ed_VlTotalNF.Text = "0,00"
        ed_VlTotalNF.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label27
        ' 
        Label27.AutoSize = True
        Label27.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label27.Location = New Point(16, 17)
        Label27.Name = "Label27"
        Label27.Size = New Size(17, 13)
        Label27.TabIndex = 86
        Label27.Text = "IT"
        ' 
        ' ed_NrItens
        ' 
        ed_NrItens.BackColor = SystemColors.Window
        ed_NrItens.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_NrItens.Location = New Point(4, 33)
        ed_NrItens.Name = "ed_NrItens"
        ed_NrItens.Size = New Size(29, 21)
        ed_NrItens.TabIndex = 83
        ed_NrItens.Text = "0"
        ed_NrItens.TextAlign = HorizontalAlignment.Center
        ' 
        ' txt_OBS
        ' 
        txt_OBS.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_OBS.Location = New Point(137, 390)
        txt_OBS.MaxLength = 1500
        txt_OBS.Multiline = True
        txt_OBS.Name = "txt_OBS"
        txt_OBS.ScrollBars = ScrollBars.Vertical
        txt_OBS.Size = New Size(446, 63)
        txt_OBS.TabIndex = 37
        txt_OBS.Tag = "tag_OBS"
        ' 
        ' Label35
        ' 
        Label35.AutoSize = True
        Label35.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label35.Location = New Point(427, 345)
        Label35.Name = "Label35"
        Label35.Size = New Size(60, 13)
        Label35.TabIndex = 31
        Label35.Tag = "tag_VlFrete"
        Label35.Text = "Valor Frete"
        ' 
        ' txt_VlFrete
        ' 
        txt_VlFrete.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_VlFrete.Location = New Point(497, 341)
        txt_VlFrete.Name = "txt_VlFrete"
        txt_VlFrete.Size = New Size(86, 21)
        txt_VlFrete.TabIndex = 35
        txt_VlFrete.Tag = "tag_VlFrete"
        txt_VlFrete.Text = "0,00"
        txt_VlFrete.TextAlign = HorizontalAlignment.Right
        ' 
        ' txt_DtEntrega
        ' 
        txt_DtEntrega.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_DtEntrega.Location = New Point(137, 125)
        txt_DtEntrega.Name = "txt_DtEntrega"
        txt_DtEntrega.Size = New Size(85, 21)
        txt_DtEntrega.TabIndex = 15
        txt_DtEntrega.Tag = ""
        txt_DtEntrega.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label30
        ' 
        Label30.AutoSize = True
        Label30.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label30.Location = New Point(420, 297)
        Label30.Name = "Label30"
        Label30.Size = New Size(67, 13)
        Label30.TabIndex = 26
        Label30.Tag = "tag_VlDesconto"
        Label30.Text = "Vl. Desconto"
        ' 
        ' txt_VlDesconto
        ' 
        txt_VlDesconto.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_VlDesconto.Location = New Point(497, 293)
        txt_VlDesconto.Name = "txt_VlDesconto"
        txt_VlDesconto.Size = New Size(86, 21)
        txt_VlDesconto.TabIndex = 32
        txt_VlDesconto.Tag = "tag_VlDesconto"
        txt_VlDesconto.Text = "0,00"
        txt_VlDesconto.TextAlign = HorizontalAlignment.Right
        ' 
        ' txt_VlOutras
        ' 
        txt_VlOutras.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_VlOutras.Location = New Point(137, 317)
        txt_VlOutras.Name = "txt_VlOutras"
        txt_VlOutras.Size = New Size(86, 21)
        txt_VlOutras.TabIndex = 33
        txt_VlOutras.Tag = "tag_VlOutros"
        txt_VlOutras.Text = "0,00"
        txt_VlOutras.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label34
        ' 
        Label34.AutoSize = True
        Label34.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label34.Location = New Point(41, 321)
        Label34.Name = "Label34"
        Label34.Size = New Size(78, 13)
        Label34.TabIndex = 221
        Label34.Tag = "tag_VlOutros"
        Label34.Text = "Outros Valores"
        ' 
        ' Label42
        ' 
        Label42.AutoSize = True
        Label42.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label42.Location = New Point(410, 321)
        Label42.Name = "Label42"
        Label42.Size = New Size(77, 13)
        Label42.TabIndex = 29
        Label42.Tag = "tag_QtdeVolumes"
        Label42.Text = "Qtde. Volumes"
        ' 
        ' txt_NrVolumes
        ' 
        txt_NrVolumes.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrVolumes.Location = New Point(497, 317)
        txt_NrVolumes.Name = "txt_NrVolumes"
        txt_NrVolumes.Size = New Size(86, 21)
        txt_NrVolumes.TabIndex = 34
        txt_NrVolumes.Tag = "tag_QtdeVolumes"
        txt_NrVolumes.Text = "0,00"
        txt_NrVolumes.TextAlign = HorizontalAlignment.Right
        ' 
        ' txt_Transportador
        ' 
        txt_Transportador.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Transportador.Location = New Point(137, 197)
        txt_Transportador.Name = "txt_Transportador"
        txt_Transportador.Size = New Size(60, 21)
        txt_Transportador.TabIndex = 22
        txt_Transportador.Tag = "tag_Transportador"
        txt_Transportador.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Transportador
        ' 
        btn_Transportador.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Transportador.Location = New Point(197, 196)
        btn_Transportador.Name = "btn_Transportador"
        btn_Transportador.Size = New Size(25, 23)
        btn_Transportador.TabIndex = 23
        btn_Transportador.TabStop = False
        btn_Transportador.Tag = "tag_Transportador"
        btn_Transportador.Text = "..."
        btn_Transportador.TextAlign = ContentAlignment.BottomCenter
        btn_Transportador.UseVisualStyleBackColor = True
        ' 
        ' lbl_Transportador
        ' 
        lbl_Transportador.AutoSize = True
        lbl_Transportador.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Transportador.Location = New Point(222, 200)
        lbl_Transportador.Name = "lbl_Transportador"
        lbl_Transportador.Size = New Size(106, 13)
        lbl_Transportador.TabIndex = 24
        lbl_Transportador.Text = "TRANSPORTADOR"
        ' 
        ' lbl_Frete
        ' 
        lbl_Frete.AutoSize = True
        lbl_Frete.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Frete.Location = New Point(222, 105)
        lbl_Frete.Name = "lbl_Frete"
        lbl_Frete.Size = New Size(40, 13)
        lbl_Frete.TabIndex = 14
        lbl_Frete.Text = "FRETE"
        ' 
        ' txt_Vendedor
        ' 
        txt_Vendedor.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Vendedor.Location = New Point(137, 29)
        txt_Vendedor.Name = "txt_Vendedor"
        txt_Vendedor.Size = New Size(60, 21)
        txt_Vendedor.TabIndex = 3
        txt_Vendedor.Tag = ""
        txt_Vendedor.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Frete
        ' 
        btn_Frete.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Frete.Location = New Point(197, 100)
        btn_Frete.Name = "btn_Frete"
        btn_Frete.Size = New Size(25, 23)
        btn_Frete.TabIndex = 13
        btn_Frete.TabStop = False
        btn_Frete.Text = "..."
        btn_Frete.TextAlign = ContentAlignment.BottomCenter
        btn_Frete.UseVisualStyleBackColor = True
        ' 
        ' txt_Frete
        ' 
        txt_Frete.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Frete.Location = New Point(137, 101)
        txt_Frete.Name = "txt_Frete"
        txt_Frete.Size = New Size(60, 21)
        txt_Frete.TabIndex = 12
        txt_Frete.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Vendedor
        ' 
        btn_Vendedor.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Vendedor.Location = New Point(197, 28)
        btn_Vendedor.Name = "btn_Vendedor"
        btn_Vendedor.Size = New Size(25, 23)
        btn_Vendedor.TabIndex = 4
        btn_Vendedor.Text = "..."
        btn_Vendedor.TextAlign = ContentAlignment.BottomCenter
        btn_Vendedor.UseVisualStyleBackColor = True
        ' 
        ' lbl_Vendedor
        ' 
        lbl_Vendedor.AutoSize = True
        lbl_Vendedor.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Vendedor.Location = New Point(223, 33)
        lbl_Vendedor.Name = "lbl_Vendedor"
        lbl_Vendedor.Size = New Size(65, 13)
        lbl_Vendedor.TabIndex = 5
        lbl_Vendedor.Text = "VENDEDOR"
        ' 
        ' txt_Moeda
        ' 
        txt_Moeda.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Moeda.Location = New Point(137, 149)
        txt_Moeda.Name = "txt_Moeda"
        txt_Moeda.Size = New Size(60, 21)
        txt_Moeda.TabIndex = 16
        txt_Moeda.Tag = "tag_Moeda"
        txt_Moeda.TextAlign = HorizontalAlignment.Center
        ' 
        ' lbl_Status
        ' 
        lbl_Status.AutoSize = True
        lbl_Status.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Status.Location = New Point(223, 9)
        lbl_Status.Name = "lbl_Status"
        lbl_Status.Size = New Size(51, 13)
        lbl_Status.TabIndex = 2
        lbl_Status.Text = "STATUS"
        ' 
        ' btn_Moeda
        ' 
        btn_Moeda.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Moeda.Location = New Point(197, 148)
        btn_Moeda.Name = "btn_Moeda"
        btn_Moeda.Size = New Size(25, 23)
        btn_Moeda.TabIndex = 17
        btn_Moeda.Tag = "tag_Moeda"
        btn_Moeda.Text = "..."
        btn_Moeda.TextAlign = ContentAlignment.BottomCenter
        btn_Moeda.UseVisualStyleBackColor = True
        ' 
        ' txt_Status
        ' 
        txt_Status.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Status.Location = New Point(137, 5)
        txt_Status.Name = "txt_Status"
        txt_Status.Size = New Size(60, 21)
        txt_Status.TabIndex = 0
        txt_Status.TextAlign = HorizontalAlignment.Center
        ' 
        ' lbl_Moeda
        ' 
        lbl_Moeda.AutoSize = True
        lbl_Moeda.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Moeda.Location = New Point(223, 153)
        lbl_Moeda.Name = "lbl_Moeda"
        lbl_Moeda.Size = New Size(47, 13)
        lbl_Moeda.TabIndex = 18
        lbl_Moeda.Tag = ""
        lbl_Moeda.Text = "MOEDA"
        ' 
        ' pnl_Cabecalho
        ' 
        pnl_Cabecalho.BorderStyle = BorderStyle.FixedSingle
        pnl_Cabecalho.Controls.Add(lblEnderecoEntrega)
        pnl_Cabecalho.Controls.Add(txtEnderecoEntrega)
        pnl_Cabecalho.Controls.Add(btnEnderecoEntrega)
        pnl_Cabecalho.Controls.Add(Label12)
        pnl_Cabecalho.Controls.Add(lbl_Nota_Fiscal)
        pnl_Cabecalho.Controls.Add(lkb_Cliente)
        pnl_Cabecalho.Controls.Add(stb_Usuarios)
        pnl_Cabecalho.Controls.Add(txt_Codigo)
        pnl_Cabecalho.Controls.Add(txt_Cliente)
        pnl_Cabecalho.Controls.Add(Label15)
        pnl_Cabecalho.Controls.Add(txt_DtEmissao)
        pnl_Cabecalho.Controls.Add(lbl_Cod)
        pnl_Cabecalho.Controls.Add(Label1)
        pnl_Cabecalho.Controls.Add(lbl_Cliente)
        pnl_Cabecalho.Controls.Add(btn_Cliente)
        pnl_Cabecalho.Dock = DockStyle.Top
        pnl_Cabecalho.Location = New Point(0, 0)
        pnl_Cabecalho.Name = "pnl_Cabecalho"
        pnl_Cabecalho.Size = New Size(1390, 100)
        pnl_Cabecalho.TabIndex = 1
        ' 
        ' lblEnderecoEntrega
        ' 
        lblEnderecoEntrega.AutoSize = True
        lblEnderecoEntrega.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblEnderecoEntrega.Location = New Point(223, 77)
        lblEnderecoEntrega.Name = "lblEnderecoEntrega"
        lblEnderecoEntrega.Size = New Size(133, 13)
        lblEnderecoEntrega.TabIndex = 277
        lblEnderecoEntrega.Text = "ENDEREÇO DE ENTREGA"
        ' 
        ' txtEnderecoEntrega
        ' 
        txtEnderecoEntrega.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtEnderecoEntrega.Location = New Point(136, 73)
        txtEnderecoEntrega.Name = "txtEnderecoEntrega"
        txtEnderecoEntrega.Size = New Size(60, 21)
        txtEnderecoEntrega.TabIndex = 275
        txtEnderecoEntrega.TextAlign = HorizontalAlignment.Center
        ' 
        ' btnEnderecoEntrega
        ' 
        btnEnderecoEntrega.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnEnderecoEntrega.Location = New Point(196, 72)
        btnEnderecoEntrega.Name = "btnEnderecoEntrega"
        btnEnderecoEntrega.Size = New Size(25, 23)
        btnEnderecoEntrega.TabIndex = 276
        btnEnderecoEntrega.TabStop = False
        btnEnderecoEntrega.Text = "..."
        btnEnderecoEntrega.TextAlign = ContentAlignment.BottomCenter
        btnEnderecoEntrega.UseVisualStyleBackColor = True
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label12.Location = New Point(-2, 78)
        Label12.Name = "Label12"
        Label12.Size = New Size(123, 13)
        Label12.TabIndex = 274
        Label12.Text = "Endereço de Entrega"
        ' 
        ' lbl_Nota_Fiscal
        ' 
        lbl_Nota_Fiscal.AutoSize = True
        lbl_Nota_Fiscal.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Nota_Fiscal.LinkColor = Color.RoyalBlue
        lbl_Nota_Fiscal.Location = New Point(401, 30)
        lbl_Nota_Fiscal.Name = "lbl_Nota_Fiscal"
        lbl_Nota_Fiscal.Size = New Size(79, 13)
        lbl_Nota_Fiscal.TabIndex = 273
        lbl_Nota_Fiscal.TabStop = True
        lbl_Nota_Fiscal.Text = "NOTA FISCAL"
        ' 
        ' lkb_Cliente
        ' 
        lkb_Cliente.AutoSize = True
        lkb_Cliente.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lkb_Cliente.LinkColor = Color.Black
        lkb_Cliente.Location = New Point(72, 54)
        lkb_Cliente.Name = "lkb_Cliente"
        lkb_Cliente.Size = New Size(46, 13)
        lkb_Cliente.TabIndex = 222
        lkb_Cliente.TabStop = True
        lkb_Cliente.Text = "Cliente"
        ' 
        ' stb_Usuarios
        ' 
        stb_Usuarios.Dock = DockStyle.Top
        stb_Usuarios.Items.AddRange(New ToolStripItem() {ed_DtCadastro, lbl_DtCadastro, ed_Usuario_Cadastro, lbl_Usuario, ed_DtAtualizacao, lbl_DtAtualizacao, ed_Usuario_Atualizou, lbl_UsuarioAt, ToolStripStatusLabel1, lbl_Usuarios_Autorizacoes})
        stb_Usuarios.Location = New Point(0, 0)
        stb_Usuarios.Name = "stb_Usuarios"
        stb_Usuarios.Size = New Size(1388, 22)
        stb_Usuarios.TabIndex = 0
        stb_Usuarios.Text = "StatusStrip1"
        ' 
        ' ed_DtCadastro
        ' 
        ed_DtCadastro.Name = "ed_DtCadastro"
        ed_DtCadastro.Size = New Size(93, 17)
        ed_DtCadastro.Text = "Cadastrado em: "
        ' 
        ' lbl_DtCadastro
        ' 
        lbl_DtCadastro.BorderSides = ToolStripStatusLabelBorderSides.Right
        lbl_DtCadastro.BorderStyle = Border3DStyle.Adjust
        lbl_DtCadastro.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_DtCadastro.Name = "lbl_DtCadastro"
        lbl_DtCadastro.Size = New Size(130, 17)
        lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        lbl_DtCadastro.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' ed_Usuario_Cadastro
        ' 
        ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        ed_Usuario_Cadastro.Size = New Size(31, 17)
        ed_Usuario_Cadastro.Text = " por "
        ' 
        ' lbl_Usuario
        ' 
        lbl_Usuario.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Usuario.Name = "lbl_Usuario"
        lbl_Usuario.Size = New Size(111, 17)
        lbl_Usuario.Text = "Usuário Cadastrou"
        ' 
        ' ed_DtAtualizacao
        ' 
        ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        ed_DtAtualizacao.Size = New Size(92, 17)
        ed_DtAtualizacao.Text = " Atualizado em: "
        ' 
        ' lbl_DtAtualizacao
        ' 
        lbl_DtAtualizacao.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        lbl_DtAtualizacao.Size = New Size(140, 17)
        lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        ' 
        ' ed_Usuario_Atualizou
        ' 
        ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        ed_Usuario_Atualizou.Size = New Size(31, 17)
        ed_Usuario_Atualizou.Text = " por "
        ' 
        ' lbl_UsuarioAt
        ' 
        lbl_UsuarioAt.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        lbl_UsuarioAt.Size = New Size(106, 17)
        lbl_UsuarioAt.Text = "Usuário Atualizou"
        ' 
        ' ToolStripStatusLabel1
        ' 
        ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        ToolStripStatusLabel1.Size = New Size(16, 17)
        ToolStripStatusLabel1.Text = " | "
        ' 
        ' lbl_Usuarios_Autorizacoes
        ' 
        lbl_Usuarios_Autorizacoes.AutoSize = False
        lbl_Usuarios_Autorizacoes.Name = "lbl_Usuarios_Autorizacoes"
        lbl_Usuarios_Autorizacoes.Size = New Size(111, 17)
        ' 
        ' txt_Codigo
        ' 
        txt_Codigo.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        txt_Codigo.Location = New Point(136, 26)
        txt_Codigo.MaxLength = 9
        txt_Codigo.Name = "txt_Codigo"
        txt_Codigo.Size = New Size(60, 21)
        txt_Codigo.TabIndex = 0
        ' 
        ' txt_Cliente
        ' 
        txt_Cliente.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Cliente.Location = New Point(136, 50)
        txt_Cliente.Name = "txt_Cliente"
        txt_Cliente.Size = New Size(60, 21)
        txt_Cliente.TabIndex = 2
        txt_Cliente.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label15.Location = New Point(209, 30)
        Label15.Name = "Label15"
        Label15.Size = New Size(83, 13)
        Label15.TabIndex = 46
        Label15.Text = "Data Emissão"
        ' 
        ' txt_DtEmissao
        ' 
        txt_DtEmissao.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_DtEmissao.Location = New Point(310, 26)
        txt_DtEmissao.Name = "txt_DtEmissao"
        txt_DtEmissao.Size = New Size(85, 21)
        txt_DtEmissao.TabIndex = 1
        txt_DtEmissao.TextAlign = HorizontalAlignment.Center
        ' 
        ' lbl_Cod
        ' 
        lbl_Cod.AutoSize = True
        lbl_Cod.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Cod.Location = New Point(401, 30)
        lbl_Cod.Name = "lbl_Cod"
        lbl_Cod.Size = New Size(42, 13)
        lbl_Cod.TabIndex = 1
        lbl_Cod.Text = "00000"
        lbl_Cod.Visible = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(41, 29)
        Label1.Name = "Label1"
        Label1.Size = New Size(77, 13)
        Label1.TabIndex = 4
        Label1.Text = "Lançamento"
        ' 
        ' lbl_Cliente
        ' 
        lbl_Cliente.AutoSize = True
        lbl_Cliente.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Cliente.Location = New Point(222, 54)
        lbl_Cliente.Name = "lbl_Cliente"
        lbl_Cliente.Size = New Size(51, 13)
        lbl_Cliente.TabIndex = 4
        lbl_Cliente.Text = "CLIENTE"
        ' 
        ' btn_Cliente
        ' 
        btn_Cliente.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Cliente.Location = New Point(196, 49)
        btn_Cliente.Name = "btn_Cliente"
        btn_Cliente.Size = New Size(25, 23)
        btn_Cliente.TabIndex = 3
        btn_Cliente.TabStop = False
        btn_Cliente.Text = "..."
        btn_Cliente.TextAlign = ContentAlignment.BottomCenter
        btn_Cliente.UseVisualStyleBackColor = True
        ' 
        ' pnl_Produtos
        ' 
        pnl_Produtos.Controls.Add(Label36)
        pnl_Produtos.Controls.Add(txt_NroItemOrdemCompra)
        pnl_Produtos.Controls.Add(Label32)
        pnl_Produtos.Controls.Add(txt_NroPedidoCompra)
        pnl_Produtos.Controls.Add(lbl_valorUnitarioSt)
        pnl_Produtos.Controls.Add(txt_PrDescontoItem)
        pnl_Produtos.Controls.Add(txt_ValorUnitarioSt)
        pnl_Produtos.Controls.Add(lab_Valor_Unitario_St)
        pnl_Produtos.Controls.Add(lbl_Desconto_especial)
        pnl_Produtos.Controls.Add(lab_VlTotal_Moeda)
        pnl_Produtos.Controls.Add(ed_VlTotal_Moeda)
        pnl_Produtos.Controls.Add(txt_VlUnitario_Moeda)
        pnl_Produtos.Controls.Add(lab_VlUnitario_Moeda)
        pnl_Produtos.Controls.Add(lkb_Tipo_Embalagem)
        pnl_Produtos.Controls.Add(lkb_Almoxarifado)
        pnl_Produtos.Controls.Add(lkb_Lote)
        pnl_Produtos.Controls.Add(txt_Almoxarifado)
        pnl_Produtos.Controls.Add(btn_Almoxarifado)
        pnl_Produtos.Controls.Add(lbl_Almoxarifado)
        pnl_Produtos.Controls.Add(txt_Lote)
        pnl_Produtos.Controls.Add(btn_Lote)
        pnl_Produtos.Controls.Add(lbl_Lote)
        pnl_Produtos.Controls.Add(lkb_Produto)
        pnl_Produtos.Controls.Add(lbl_Tabela_Preco)
        pnl_Produtos.Controls.Add(txt_Motivo_VlUnitario)
        pnl_Produtos.Controls.Add(lab_Motivo_VlUnitario)
        pnl_Produtos.Controls.Add(lbl_Estoque)
        pnl_Produtos.Controls.Add(Label21)
        pnl_Produtos.Controls.Add(txt_PrReducao)
        pnl_Produtos.Controls.Add(lbl_Tipo_Embalagem)
        pnl_Produtos.Controls.Add(btn_Tipo_Embalagem)
        pnl_Produtos.Controls.Add(txt_Tipo_Embalagem)
        pnl_Produtos.Controls.Add(lbl_ID)
        pnl_Produtos.Controls.Add(Label33)
        pnl_Produtos.Controls.Add(ed_Item)
        pnl_Produtos.Controls.Add(Label3)
        pnl_Produtos.Controls.Add(txt_Produto)
        pnl_Produtos.Controls.Add(btn_Produto)
        pnl_Produtos.Controls.Add(lbl_Produto)
        pnl_Produtos.Controls.Add(Label17)
        pnl_Produtos.Controls.Add(txt_VlDescontoItem)
        pnl_Produtos.Controls.Add(txt_NrQuantidade)
        pnl_Produtos.Controls.Add(Label4)
        pnl_Produtos.Controls.Add(txt_VlUnitario)
        pnl_Produtos.Controls.Add(Label5)
        pnl_Produtos.Controls.Add(Label24)
        pnl_Produtos.Controls.Add(Label6)
        pnl_Produtos.Controls.Add(ed_VlTotal_Liquido_Item)
        pnl_Produtos.Controls.Add(ed_VlTotal)
        pnl_Produtos.Controls.Add(lbl_Unidade)
        pnl_Produtos.Controls.Add(Label23)
        pnl_Produtos.Dock = DockStyle.Top
        pnl_Produtos.Location = New Point(0, 100)
        pnl_Produtos.Name = "pnl_Produtos"
        pnl_Produtos.Size = New Size(1390, 255)
        pnl_Produtos.TabIndex = 2
        ' 
        ' Label36
        ' 
        Label36.AutoSize = True
        Label36.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label36.Location = New Point(239, 219)
        Label36.Name = "Label36"
        Label36.Size = New Size(130, 13)
        Label36.TabIndex = 1018
        Label36.Tag = "tag_codigoitemordemcompra"
        Label36.Text = "Cod. Item Ordem Compra"
        ' 
        ' txt_NroItemOrdemCompra
        ' 
        txt_NroItemOrdemCompra.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NroItemOrdemCompra.Location = New Point(375, 216)
        txt_NroItemOrdemCompra.Name = "txt_NroItemOrdemCompra"
        txt_NroItemOrdemCompra.Size = New Size(86, 21)
        txt_NroItemOrdemCompra.TabIndex = 1019
        txt_NroItemOrdemCompra.Tag = "tag_codigoitemordemcompra"
        txt_NroItemOrdemCompra.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label32
        ' 
        Label32.AutoSize = True
        Label32.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label32.Location = New Point(10, 219)
        Label32.Name = "Label32"
        Label32.Size = New Size(118, 13)
        Label32.TabIndex = 1016
        Label32.Tag = "tag_nrpedidocompra"
        Label32.Text = "Nro. Pedido de Compra"
        ' 
        ' txt_NroPedidoCompra
        ' 
        txt_NroPedidoCompra.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NroPedidoCompra.Location = New Point(137, 214)
        txt_NroPedidoCompra.Name = "txt_NroPedidoCompra"
        txt_NroPedidoCompra.Size = New Size(86, 21)
        txt_NroPedidoCompra.TabIndex = 1017
        txt_NroPedidoCompra.Tag = "tag_nrpedidocompra"
        txt_NroPedidoCompra.TextAlign = HorizontalAlignment.Right
        ' 
        ' lbl_valorUnitarioSt
        ' 
        lbl_valorUnitarioSt.AutoSize = True
        lbl_valorUnitarioSt.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_valorUnitarioSt.Location = New Point(654, 141)
        lbl_valorUnitarioSt.Name = "lbl_valorUnitarioSt"
        lbl_valorUnitarioSt.Size = New Size(244, 13)
        lbl_valorUnitarioSt.TabIndex = 1015
        lbl_valorUnitarioSt.Tag = ""
        lbl_valorUnitarioSt.Text = "Valor Unitário: R$: 0,00 + ICMS ST R$: 0,00"
        ' 
        ' txt_PrDescontoItem
        ' 
        txt_PrDescontoItem.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_PrDescontoItem.Location = New Point(137, 188)
        txt_PrDescontoItem.Name = "txt_PrDescontoItem"
        txt_PrDescontoItem.Size = New Size(86, 21)
        txt_PrDescontoItem.TabIndex = 16
        txt_PrDescontoItem.Tag = "tag_prdescontoitem"
        txt_PrDescontoItem.Text = "0,00"
        txt_PrDescontoItem.TextAlign = HorizontalAlignment.Right
        ' 
        ' txt_ValorUnitarioSt
        ' 
        txt_ValorUnitarioSt.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_ValorUnitarioSt.Location = New Point(551, 137)
        txt_ValorUnitarioSt.Name = "txt_ValorUnitarioSt"
        txt_ValorUnitarioSt.Size = New Size(86, 21)
        txt_ValorUnitarioSt.TabIndex = 12
        txt_ValorUnitarioSt.Tag = "tag_valor_unitario_st"
        txt_ValorUnitarioSt.Text = "0,00"
        txt_ValorUnitarioSt.TextAlign = HorizontalAlignment.Right
        txt_ValorUnitarioSt.Visible = False
        ' 
        ' lab_Valor_Unitario_St
        ' 
        lab_Valor_Unitario_St.AutoSize = True
        lab_Valor_Unitario_St.Font = New Font("Tahoma", 8.25F)
        lab_Valor_Unitario_St.Location = New Point(435, 139)
        lab_Valor_Unitario_St.Name = "lab_Valor_Unitario_St"
        lab_Valor_Unitario_St.Size = New Size(96, 13)
        lab_Valor_Unitario_St.TabIndex = 1014
        lab_Valor_Unitario_St.Tag = "tag_valor_unitario_st"
        lab_Valor_Unitario_St.Text = "Vl. Unitário com ST"
        lab_Valor_Unitario_St.Visible = False
        ' 
        ' lbl_Desconto_especial
        ' 
        lbl_Desconto_especial.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Desconto_especial.Location = New Point(361, 92)
        lbl_Desconto_especial.Name = "lbl_Desconto_especial"
        lbl_Desconto_especial.Size = New Size(141, 13)
        lbl_Desconto_especial.TabIndex = 1012
        lbl_Desconto_especial.Text = "DESCONTO ESPECIAL"
        lbl_Desconto_especial.Visible = False
        ' 
        ' lab_VlTotal_Moeda
        ' 
        lab_VlTotal_Moeda.AutoSize = True
        lab_VlTotal_Moeda.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lab_VlTotal_Moeda.Location = New Point(450, 163)
        lab_VlTotal_Moeda.Name = "lab_VlTotal_Moeda"
        lab_VlTotal_Moeda.Size = New Size(81, 13)
        lab_VlTotal_Moeda.TabIndex = 1011
        lab_VlTotal_Moeda.Text = "Vl. Total Moeda"
        ' 
        ' ed_VlTotal_Moeda
        ' 
        ed_VlTotal_Moeda.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ed_VlTotal_Moeda.Location = New Point(551, 162)
        ed_VlTotal_Moeda.Name = "ed_VlTotal_Moeda"
        ed_VlTotal_Moeda.Size = New Size(86, 21)
        ed_VlTotal_Moeda.TabIndex = 14
        ed_VlTotal_Moeda.Text = "0,00"
        ed_VlTotal_Moeda.TextAlign = HorizontalAlignment.Right
        ' 
        ' txt_VlUnitario_Moeda
        ' 
        txt_VlUnitario_Moeda.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_VlUnitario_Moeda.Location = New Point(336, 162)
        txt_VlUnitario_Moeda.Name = "txt_VlUnitario_Moeda"
        txt_VlUnitario_Moeda.Size = New Size(86, 21)
        txt_VlUnitario_Moeda.TabIndex = 14
        txt_VlUnitario_Moeda.Tag = "tag_VlUnitario_Moeda"
        txt_VlUnitario_Moeda.Text = "0,00"
        txt_VlUnitario_Moeda.TextAlign = HorizontalAlignment.Right
        ' 
        ' lab_VlUnitario_Moeda
        ' 
        lab_VlUnitario_Moeda.AutoSize = True
        lab_VlUnitario_Moeda.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lab_VlUnitario_Moeda.Location = New Point(231, 170)
        lab_VlUnitario_Moeda.Name = "lab_VlUnitario_Moeda"
        lab_VlUnitario_Moeda.Size = New Size(94, 13)
        lab_VlUnitario_Moeda.TabIndex = 1010
        lab_VlUnitario_Moeda.Tag = "tag_VlUnitario_Moeda"
        lab_VlUnitario_Moeda.Text = "Vl. Unitário Moeda"
        ' 
        ' lkb_Tipo_Embalagem
        ' 
        lkb_Tipo_Embalagem.AutoSize = True
        lkb_Tipo_Embalagem.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lkb_Tipo_Embalagem.LinkColor = Color.Black
        lkb_Tipo_Embalagem.Location = New Point(20, 117)
        lkb_Tipo_Embalagem.Name = "lkb_Tipo_Embalagem"
        lkb_Tipo_Embalagem.Size = New Size(99, 13)
        lkb_Tipo_Embalagem.TabIndex = 1007
        lkb_Tipo_Embalagem.TabStop = True
        lkb_Tipo_Embalagem.Tag = "tag_Tipo_Embalagem"
        lkb_Tipo_Embalagem.Text = "Tipo de Embalagem"
        ' 
        ' lkb_Almoxarifado
        ' 
        lkb_Almoxarifado.AutoSize = True
        lkb_Almoxarifado.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lkb_Almoxarifado.LinkColor = Color.Black
        lkb_Almoxarifado.Location = New Point(49, 93)
        lkb_Almoxarifado.Name = "lkb_Almoxarifado"
        lkb_Almoxarifado.Size = New Size(70, 13)
        lkb_Almoxarifado.TabIndex = 1006
        lkb_Almoxarifado.TabStop = True
        lkb_Almoxarifado.Tag = "tag_Almoxarifado"
        lkb_Almoxarifado.Text = "Almoxarifado"
        ' 
        ' lkb_Lote
        ' 
        lkb_Lote.AutoSize = True
        lkb_Lote.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lkb_Lote.LinkColor = Color.Black
        lkb_Lote.Location = New Point(91, 69)
        lkb_Lote.Name = "lkb_Lote"
        lkb_Lote.Size = New Size(28, 13)
        lkb_Lote.TabIndex = 1005
        lkb_Lote.TabStop = True
        lkb_Lote.Tag = "tag_Lote"
        lkb_Lote.Text = "Lote"
        ' 
        ' txt_Almoxarifado
        ' 
        txt_Almoxarifado.Enabled = False
        txt_Almoxarifado.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Almoxarifado.Location = New Point(137, 89)
        txt_Almoxarifado.Name = "txt_Almoxarifado"
        txt_Almoxarifado.Size = New Size(60, 21)
        txt_Almoxarifado.TabIndex = 6
        txt_Almoxarifado.Tag = "tag_Almoxarifado"
        txt_Almoxarifado.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Almoxarifado
        ' 
        btn_Almoxarifado.Enabled = False
        btn_Almoxarifado.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Almoxarifado.Location = New Point(197, 88)
        btn_Almoxarifado.Name = "btn_Almoxarifado"
        btn_Almoxarifado.Size = New Size(25, 23)
        btn_Almoxarifado.TabIndex = 7
        btn_Almoxarifado.Tag = "tag_Almoxarifado"
        btn_Almoxarifado.Text = "..."
        btn_Almoxarifado.TextAlign = ContentAlignment.BottomCenter
        btn_Almoxarifado.UseVisualStyleBackColor = True
        ' 
        ' lbl_Almoxarifado
        ' 
        lbl_Almoxarifado.AutoSize = True
        lbl_Almoxarifado.Enabled = False
        lbl_Almoxarifado.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Almoxarifado.Location = New Point(223, 93)
        lbl_Almoxarifado.Name = "lbl_Almoxarifado"
        lbl_Almoxarifado.Size = New Size(97, 13)
        lbl_Almoxarifado.TabIndex = 290
        lbl_Almoxarifado.Tag = ""
        lbl_Almoxarifado.Text = "ALMOXARIFADO"
        ' 
        ' txt_Lote
        ' 
        txt_Lote.Enabled = False
        txt_Lote.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Lote.Location = New Point(137, 65)
        txt_Lote.Name = "txt_Lote"
        txt_Lote.Size = New Size(60, 21)
        txt_Lote.TabIndex = 4
        txt_Lote.Tag = "tag_Lote"
        txt_Lote.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Lote
        ' 
        btn_Lote.Enabled = False
        btn_Lote.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Lote.Location = New Point(197, 64)
        btn_Lote.Name = "btn_Lote"
        btn_Lote.Size = New Size(25, 23)
        btn_Lote.TabIndex = 5
        btn_Lote.TabStop = False
        btn_Lote.Tag = "tag_Lote"
        btn_Lote.Text = "..."
        btn_Lote.TextAlign = ContentAlignment.BottomCenter
        btn_Lote.UseVisualStyleBackColor = True
        ' 
        ' lbl_Lote
        ' 
        lbl_Lote.AutoSize = True
        lbl_Lote.Enabled = False
        lbl_Lote.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Lote.Location = New Point(223, 69)
        lbl_Lote.Name = "lbl_Lote"
        lbl_Lote.Size = New Size(34, 13)
        lbl_Lote.TabIndex = 287
        lbl_Lote.Text = "LOTE"
        ' 
        ' lkb_Produto
        ' 
        lkb_Produto.AutoSize = True
        lkb_Produto.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lkb_Produto.LinkColor = Color.Black
        lkb_Produto.Location = New Point(67, 45)
        lkb_Produto.Name = "lkb_Produto"
        lkb_Produto.Size = New Size(52, 13)
        lkb_Produto.TabIndex = 271
        lkb_Produto.TabStop = True
        lkb_Produto.Text = "Produto"
        ' 
        ' lbl_Tabela_Preco
        ' 
        lbl_Tabela_Preco.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Tabela_Preco.Location = New Point(334, 46)
        lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        lbl_Tabela_Preco.Size = New Size(141, 13)
        lbl_Tabela_Preco.TabIndex = 270
        lbl_Tabela_Preco.Text = "CODIGO TABELA PRECO"
        lbl_Tabela_Preco.Visible = False
        ' 
        ' txt_Motivo_VlUnitario
        ' 
        txt_Motivo_VlUnitario.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Motivo_VlUnitario.Location = New Point(930, 188)
        txt_Motivo_VlUnitario.Name = "txt_Motivo_VlUnitario"
        txt_Motivo_VlUnitario.Size = New Size(334, 21)
        txt_Motivo_VlUnitario.TabIndex = 25
        txt_Motivo_VlUnitario.Visible = False
        ' 
        ' lab_Motivo_VlUnitario
        ' 
        lab_Motivo_VlUnitario.AutoSize = True
        lab_Motivo_VlUnitario.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lab_Motivo_VlUnitario.Location = New Point(875, 192)
        lab_Motivo_VlUnitario.Name = "lab_Motivo_VlUnitario"
        lab_Motivo_VlUnitario.Size = New Size(49, 13)
        lab_Motivo_VlUnitario.TabIndex = 17
        lab_Motivo_VlUnitario.Text = "Motivo "
        lab_Motivo_VlUnitario.Visible = False
        ' 
        ' lbl_Estoque
        ' 
        lbl_Estoque.AutoSize = True
        lbl_Estoque.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Estoque.Location = New Point(322, 21)
        lbl_Estoque.Name = "lbl_Estoque"
        lbl_Estoque.Size = New Size(57, 13)
        lbl_Estoque.TabIndex = 3
        lbl_Estoque.Text = "ESTOQUE"
        ' 
        ' Label21
        ' 
        Label21.AutoSize = True
        Label21.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label21.Location = New Point(68, 167)
        Label21.Name = "Label21"
        Label21.Size = New Size(63, 13)
        Label21.TabIndex = 13
        Label21.Tag = "tag_prreducao"
        Label21.Text = "% Redução"
        ' 
        ' txt_PrReducao
        ' 
        txt_PrReducao.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_PrReducao.Location = New Point(137, 162)
        txt_PrReducao.Name = "txt_PrReducao"
        txt_PrReducao.Size = New Size(86, 21)
        txt_PrReducao.TabIndex = 13
        txt_PrReducao.Tag = "tag_prreducao"
        txt_PrReducao.TextAlign = HorizontalAlignment.Right
        ' 
        ' lbl_Tipo_Embalagem
        ' 
        lbl_Tipo_Embalagem.AutoSize = True
        lbl_Tipo_Embalagem.Enabled = False
        lbl_Tipo_Embalagem.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Tipo_Embalagem.Location = New Point(224, 117)
        lbl_Tipo_Embalagem.Name = "lbl_Tipo_Embalagem"
        lbl_Tipo_Embalagem.Size = New Size(106, 13)
        lbl_Tipo_Embalagem.TabIndex = 9
        lbl_Tipo_Embalagem.Tag = ""
        lbl_Tipo_Embalagem.Text = "TIPO EMBALAGEM"
        ' 
        ' btn_Tipo_Embalagem
        ' 
        btn_Tipo_Embalagem.Enabled = False
        btn_Tipo_Embalagem.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Tipo_Embalagem.Location = New Point(197, 112)
        btn_Tipo_Embalagem.Name = "btn_Tipo_Embalagem"
        btn_Tipo_Embalagem.Size = New Size(25, 23)
        btn_Tipo_Embalagem.TabIndex = 9
        btn_Tipo_Embalagem.TabStop = False
        btn_Tipo_Embalagem.Tag = "tag_Tipo_Embalagem"
        btn_Tipo_Embalagem.Text = "..."
        btn_Tipo_Embalagem.TextAlign = ContentAlignment.BottomCenter
        btn_Tipo_Embalagem.UseVisualStyleBackColor = True
        ' 
        ' txt_Tipo_Embalagem
        ' 
        txt_Tipo_Embalagem.Enabled = False
        txt_Tipo_Embalagem.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Tipo_Embalagem.Location = New Point(137, 113)
        txt_Tipo_Embalagem.Name = "txt_Tipo_Embalagem"
        txt_Tipo_Embalagem.Size = New Size(60, 21)
        txt_Tipo_Embalagem.TabIndex = 8
        txt_Tipo_Embalagem.Tag = "tag_Tipo_Embalagem"
        txt_Tipo_Embalagem.TextAlign = HorizontalAlignment.Center
        ' 
        ' lbl_ID
        ' 
        lbl_ID.AutoSize = True
        lbl_ID.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_ID.Location = New Point(201, 21)
        lbl_ID.Name = "lbl_ID"
        lbl_ID.Size = New Size(42, 13)
        lbl_ID.TabIndex = 1
        lbl_ID.Text = "00000"
        ' 
        ' Label33
        ' 
        Label33.AutoSize = True
        Label33.Dock = DockStyle.Left
        Label33.ForeColor = SystemColors.ActiveCaption
        Label33.Location = New Point(0, 0)
        Label33.Name = "Label33"
        Label33.Size = New Size(116, 13)
        Label33.TabIndex = 201
        Label33.Text = "Lançamento dos Itens "
        ' 
        ' ed_Item
        ' 
        ed_Item.BackColor = SystemColors.Window
        ed_Item.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_Item.Location = New Point(137, 17)
        ed_Item.Name = "ed_Item"
        ed_Item.Size = New Size(60, 21)
        ed_Item.TabIndex = 0
        ed_Item.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label3.Location = New Point(84, 20)
        Label3.Name = "Label3"
        Label3.Size = New Size(35, 13)
        Label3.TabIndex = 194
        Label3.Text = "Item"
        ' 
        ' txt_Produto
        ' 
        txt_Produto.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Produto.Location = New Point(137, 41)
        txt_Produto.Name = "txt_Produto"
        txt_Produto.Size = New Size(60, 21)
        txt_Produto.TabIndex = 2
        txt_Produto.Tag = ""
        txt_Produto.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Produto
        ' 
        btn_Produto.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Produto.Location = New Point(197, 40)
        btn_Produto.Name = "btn_Produto"
        btn_Produto.Size = New Size(25, 23)
        btn_Produto.TabIndex = 3
        btn_Produto.Tag = ""
        btn_Produto.Text = "..."
        btn_Produto.TextAlign = ContentAlignment.BottomCenter
        btn_Produto.UseVisualStyleBackColor = True
        ' 
        ' lbl_Produto
        ' 
        lbl_Produto.AutoSize = True
        lbl_Produto.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Produto.Location = New Point(224, 45)
        lbl_Produto.Name = "lbl_Produto"
        lbl_Produto.Size = New Size(61, 13)
        lbl_Produto.TabIndex = 6
        lbl_Produto.Tag = ""
        lbl_Produto.Text = "PRODUTO"
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label17.Location = New Point(64, 192)
        Label17.Name = "Label17"
        Label17.Size = New Size(66, 13)
        Label17.TabIndex = 228
        Label17.Tag = "tag_prdesconto"
        Label17.Text = "% Desconto"
        ' 
        ' txt_VlDescontoItem
        ' 
        txt_VlDescontoItem.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_VlDescontoItem.Location = New Point(336, 188)
        txt_VlDescontoItem.Name = "txt_VlDescontoItem"
        txt_VlDescontoItem.Size = New Size(86, 21)
        txt_VlDescontoItem.TabIndex = 17
        txt_VlDescontoItem.Tag = "tag_vldescontoitem"
        txt_VlDescontoItem.Text = "0,00"
        txt_VlDescontoItem.TextAlign = HorizontalAlignment.Right
        ' 
        ' txt_NrQuantidade
        ' 
        txt_NrQuantidade.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrQuantidade.Location = New Point(137, 137)
        txt_NrQuantidade.Name = "txt_NrQuantidade"
        txt_NrQuantidade.Size = New Size(86, 21)
        txt_NrQuantidade.TabIndex = 10
        txt_NrQuantidade.Tag = ""
        txt_NrQuantidade.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label4.Location = New Point(47, 141)
        Label4.Name = "Label4"
        Label4.Size = New Size(72, 13)
        Label4.TabIndex = 196
        Label4.Tag = ""
        Label4.Text = "Quantidade"
        ' 
        ' txt_VlUnitario
        ' 
        txt_VlUnitario.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_VlUnitario.Location = New Point(336, 137)
        txt_VlUnitario.Name = "txt_VlUnitario"
        txt_VlUnitario.Size = New Size(86, 21)
        txt_VlUnitario.TabIndex = 11
        txt_VlUnitario.Tag = ""
        txt_VlUnitario.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label5.Location = New Point(262, 140)
        Label5.Name = "Label5"
        Label5.Size = New Size(68, 13)
        Label5.TabIndex = 11
        Label5.Tag = ""
        Label5.Text = "Vl. Unitário"
        ' 
        ' Label24
        ' 
        Label24.AutoSize = True
        Label24.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label24.Location = New Point(468, 192)
        Label24.Name = "Label24"
        Label24.Size = New Size(63, 13)
        Label24.TabIndex = 15
        Label24.Text = "Vl. Liquido"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label6.Location = New Point(659, 192)
        Label6.Name = "Label6"
        Label6.Size = New Size(83, 13)
        Label6.TabIndex = 15
        Label6.Text = "Vl. Total Item"
        ' 
        ' ed_VlTotal_Liquido_Item
        ' 
        ed_VlTotal_Liquido_Item.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ed_VlTotal_Liquido_Item.Location = New Point(551, 188)
        ed_VlTotal_Liquido_Item.Name = "ed_VlTotal_Liquido_Item"
        ed_VlTotal_Liquido_Item.Size = New Size(86, 21)
        ed_VlTotal_Liquido_Item.TabIndex = 18
        ed_VlTotal_Liquido_Item.TabStop = False
        ed_VlTotal_Liquido_Item.TextAlign = HorizontalAlignment.Right
        ' 
        ' ed_VlTotal
        ' 
        ed_VlTotal.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ed_VlTotal.Location = New Point(757, 188)
        ed_VlTotal.Name = "ed_VlTotal"
        ed_VlTotal.Size = New Size(86, 21)
        ed_VlTotal.TabIndex = 20
        ed_VlTotal.TabStop = False
        ed_VlTotal.TextAlign = HorizontalAlignment.Right
        ' 
        ' lbl_Unidade
        ' 
        lbl_Unidade.AutoSize = True
        lbl_Unidade.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Unidade.Location = New Point(259, 21)
        lbl_Unidade.Name = "lbl_Unidade"
        lbl_Unidade.Size = New Size(57, 13)
        lbl_Unidade.TabIndex = 2
        lbl_Unidade.Text = "UNIDADE"
        lbl_Unidade.Visible = False
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label23.Location = New Point(259, 192)
        Label23.Name = "Label23"
        Label23.Size = New Size(67, 13)
        Label23.TabIndex = 26
        Label23.Tag = "tag_VlDesconto"
        Label23.Text = "Vl. Desconto"
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label13.Location = New Point(75, 9)
        Label13.Name = "Label13"
        Label13.Size = New Size(44, 13)
        Label13.TabIndex = 225
        Label13.Text = "Status"
        ' 
        ' dgv_Detalhamento
        ' 
        dgv_Detalhamento.AllowUserToAddRows = False
        dgv_Detalhamento.AllowUserToDeleteRows = False
        dgv_Detalhamento.AllowUserToOrderColumns = True
        dgv_Detalhamento.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
        dgv_Detalhamento.BackgroundColor = Color.White
        dgv_Detalhamento.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        dgv_Detalhamento.Columns.AddRange(New DataGridViewColumn() {CD_ITEM, CD_ITEM_REAL, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_UNITARIO_MOEDA, VL_LIQUIDO, VL_TOTAL, VL_TOTAL_MOEDA, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_BASE_CBS, VL_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, VL_BASE_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, VL_BASE_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, NR_PESO_BRUTO_TOTAL_MATERIAL, BTN_EXCLUIR_PRODUTO, CD_ID, CD_ALMOXARIFADO, CD_LOTE})
        dgv_Detalhamento.Dock = DockStyle.Top
        dgv_Detalhamento.EditMode = DataGridViewEditMode.EditProgrammatically
        dgv_Detalhamento.Location = New Point(0, 355)
        dgv_Detalhamento.MultiSelect = False
        dgv_Detalhamento.Name = "dgv_Detalhamento"
        dgv_Detalhamento.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        dgv_Detalhamento.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle3
        dgv_Detalhamento.RowTemplate.Height = 20
        dgv_Detalhamento.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgv_Detalhamento.Size = New Size(1390, 201)
        dgv_Detalhamento.TabIndex = 218
        ' 
        ' CD_ITEM
        ' 
        CD_ITEM.DataPropertyName = "CD_ITEM"
        CD_ITEM.HeaderText = ""
        CD_ITEM.Name = "CD_ITEM"
        CD_ITEM.Visible = False
        CD_ITEM.Width = 19
        ' 
        ' CD_ITEM_REAL
        ' 
        CD_ITEM_REAL.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        CD_ITEM_REAL.DataPropertyName = "CD_ITEM_REAL"
        DataGridViewCellStyle5.Alignment = DataGridViewContentAlignment.MiddleCenter
        CD_ITEM_REAL.DefaultCellStyle = DataGridViewCellStyle5
        CD_ITEM_REAL.FillWeight = 47.70442F
        CD_ITEM_REAL.HeaderText = "Item"
        CD_ITEM_REAL.Name = "CD_ITEM_REAL"
        CD_ITEM_REAL.Width = 40
        ' 
        ' CD_MATERIAL
        ' 
        CD_MATERIAL.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleCenter
        CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle2
        CD_MATERIAL.HeaderText = "Cód."
        CD_MATERIAL.Name = "CD_MATERIAL"
        CD_MATERIAL.Width = 40
        ' 
        ' CD_IDENTIFICACAO
        ' 
        CD_IDENTIFICACAO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        CD_IDENTIFICACAO.HeaderText = "Cód. Identific."
        CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        CD_IDENTIFICACAO.Width = 115
        ' 
        ' DS_MATERIAL
        ' 
        DS_MATERIAL.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle4.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle4
        DS_MATERIAL.FillWeight = 129.813F
        DS_MATERIAL.HeaderText = "Produto"
        DS_MATERIAL.Name = "DS_MATERIAL"
        ' 
        ' NR_QUANTIDADE
        ' 
        NR_QUANTIDADE.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle6.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle6
        NR_QUANTIDADE.FillWeight = 77.7769F
        NR_QUANTIDADE.HeaderText = "Quantidade"
        NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        ' 
        ' VL_UNITARIO
        ' 
        VL_UNITARIO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle7.Alignment = DataGridViewContentAlignment.MiddleRight
        VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle7
        VL_UNITARIO.HeaderText = "Vl. Unitário"
        VL_UNITARIO.Name = "VL_UNITARIO"
        ' 
        ' VL_UNITARIO_MOEDA
        ' 
        VL_UNITARIO_MOEDA.DataPropertyName = "VL_UNITARIO_MOEDA"
        DataGridViewCellStyle8.Alignment = DataGridViewContentAlignment.MiddleRight
        VL_UNITARIO_MOEDA.DefaultCellStyle = DataGridViewCellStyle8
        VL_UNITARIO_MOEDA.HeaderText = "Vl. Unit. Moeda"
        VL_UNITARIO_MOEDA.Name = "VL_UNITARIO_MOEDA"
        VL_UNITARIO_MOEDA.Width = 105
        ' 
        ' VL_LIQUIDO
        ' 
        VL_LIQUIDO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_LIQUIDO.DataPropertyName = "VL_LIQUIDO"
        DataGridViewCellStyle31.Alignment = DataGridViewContentAlignment.MiddleRight
        VL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle31
        VL_LIQUIDO.HeaderText = "Vl. Liquido"
        VL_LIQUIDO.Name = "VL_LIQUIDO"
        ' 
        ' VL_TOTAL
        ' 
        VL_TOTAL.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle32.Alignment = DataGridViewContentAlignment.MiddleRight
        VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle32
        VL_TOTAL.HeaderText = "Vl. Total"
        VL_TOTAL.Name = "VL_TOTAL"
        ' 
        ' VL_TOTAL_MOEDA
        ' 
        VL_TOTAL_MOEDA.DataPropertyName = "VL_TOTAL_MOEDA"
        DataGridViewCellStyle33.Alignment = DataGridViewContentAlignment.MiddleRight
        VL_TOTAL_MOEDA.DefaultCellStyle = DataGridViewCellStyle33
        VL_TOTAL_MOEDA.HeaderText = "Vl. Total Moeda"
        VL_TOTAL_MOEDA.Name = "VL_TOTAL_MOEDA"
        VL_TOTAL_MOEDA.Width = 106
        ' 
        ' VL_BASE_IMPOSTO_SELETIVO
        ' 
        VL_BASE_IMPOSTO_SELETIVO.DataPropertyName = "VL_BASE_IMPOSTO_SELETIVO"
        VL_BASE_IMPOSTO_SELETIVO.HeaderText = "Vl. Base Imp. Seletivo"
        VL_BASE_IMPOSTO_SELETIVO.Name = "VL_BASE_IMPOSTO_SELETIVO"
        VL_BASE_IMPOSTO_SELETIVO.Width = 136
        ' 
        ' VL_IMPOSTO_SELETIVO
        ' 
        VL_IMPOSTO_SELETIVO.DataPropertyName = "VL_IMPOSTO_SELETIVO"
        VL_IMPOSTO_SELETIVO.HeaderText = "Vl. Imp. Seletivo"
        VL_IMPOSTO_SELETIVO.Name = "VL_IMPOSTO_SELETIVO"
        VL_IMPOSTO_SELETIVO.Width = 110
        ' 
        ' AL_IMPOSTO_SELETIVO
        ' 
        AL_IMPOSTO_SELETIVO.DataPropertyName = "AL_IMPOSTO_SELETIVO"
        AL_IMPOSTO_SELETIVO.HeaderText = "AL. Imp. Seletivo"
        AL_IMPOSTO_SELETIVO.Name = "AL_IMPOSTO_SELETIVO"
        AL_IMPOSTO_SELETIVO.Width = 114
        ' 
        ' VL_BASE_CBS
        ' 
        VL_BASE_CBS.DataPropertyName = "VL_BASE_CBS"
        VL_BASE_CBS.HeaderText = "Vl. Base CBS"
        VL_BASE_CBS.Name = "VL_BASE_CBS"
        VL_BASE_CBS.Width = 92
        ' 
        ' VL_CBS
        ' 
        VL_CBS.DataPropertyName = "VL_CBS"
        VL_CBS.HeaderText = "Vl. CBS"
        VL_CBS.Name = "VL_CBS"
        VL_CBS.Width = 66
        ' 
        ' AL_CBS
        ' 
        AL_CBS.DataPropertyName = "AL_CBS"
        AL_CBS.HeaderText = "Al. CBS"
        AL_CBS.Name = "AL_CBS"
        AL_CBS.Width = 67
        ' 
        ' AL_REDUCAO_CBS
        ' 
        AL_REDUCAO_CBS.DataPropertyName = "AL_REDUCAO_CBS"
        AL_REDUCAO_CBS.HeaderText = "AL. Redução CBS"
        AL_REDUCAO_CBS.Name = "AL_REDUCAO_CBS"
        AL_REDUCAO_CBS.Width = 115
        ' 
        ' AL_EFETIVA_CBS
        ' 
        AL_EFETIVA_CBS.DataPropertyName = "AL_EFETIVA_CBS"
        AL_EFETIVA_CBS.HeaderText = "AL. Efetiva CBS"
        AL_EFETIVA_CBS.Name = "AL_EFETIVA_CBS"
        AL_EFETIVA_CBS.Width = 107
        ' 
        ' VL_IBS_ESTADUAL
        ' 
        VL_IBS_ESTADUAL.DataPropertyName = "VL_IBS_ESTADUAL"
        VL_IBS_ESTADUAL.HeaderText = "Vl. IBS Estadual"
        VL_IBS_ESTADUAL.Name = "VL_IBS_ESTADUAL"
        VL_IBS_ESTADUAL.Width = 107
        ' 
        ' AL_IBS_ESTADUAL
        ' 
        AL_IBS_ESTADUAL.DataPropertyName = "AL_IBS_ESTADUAL"
        AL_IBS_ESTADUAL.HeaderText = "AL. IBS Estadual"
        AL_IBS_ESTADUAL.Name = "AL_IBS_ESTADUAL"
        AL_IBS_ESTADUAL.Width = 111
        ' 
        ' AL_REDUCAO_IBS_ESTADUAL
        ' 
        AL_REDUCAO_IBS_ESTADUAL.DataPropertyName = "AL_REDUCAO_IBS_ESTADUAL"
        AL_REDUCAO_IBS_ESTADUAL.HeaderText = "AL. Red. IBS Estadual"
        AL_REDUCAO_IBS_ESTADUAL.Name = "AL_REDUCAO_IBS_ESTADUAL"
        AL_REDUCAO_IBS_ESTADUAL.Width = 137
        ' 
        ' VL_BASE_IBS_ESTADUAL
        ' 
        VL_BASE_IBS_ESTADUAL.DataPropertyName = "VL_BASE_IBS_ESTADUAL"
        VL_BASE_IBS_ESTADUAL.HeaderText = "Vl. Base IBS Estadual"
        VL_BASE_IBS_ESTADUAL.Name = "VL_BASE_IBS_ESTADUAL"
        VL_BASE_IBS_ESTADUAL.Width = 133
        ' 
        ' AL_EFETIVA_IBS_ESTADUAL
        ' 
        AL_EFETIVA_IBS_ESTADUAL.DataPropertyName = "AL_EFETIVA_IBS_ESTADUAL"
        AL_EFETIVA_IBS_ESTADUAL.HeaderText = "AL. Efetiva IBS Estadual"
        AL_EFETIVA_IBS_ESTADUAL.Name = "AL_EFETIVA_IBS_ESTADUAL"
        AL_EFETIVA_IBS_ESTADUAL.Width = 148
        ' 
        ' VL_IBS_MUNICIPAL
        ' 
        VL_IBS_MUNICIPAL.DataPropertyName = "VL_IBS_MUNICIPAL"
        VL_IBS_MUNICIPAL.HeaderText = "Vl. IBS Municipal"
        VL_IBS_MUNICIPAL.Name = "VL_IBS_MUNICIPAL"
        VL_IBS_MUNICIPAL.Width = 109
        ' 
        ' AL_IBS_MUNICIPAL
        ' 
        AL_IBS_MUNICIPAL.DataPropertyName = "AL_IBS_MUNICIPAL"
        AL_IBS_MUNICIPAL.HeaderText = "AL. IBS Municipal"
        AL_IBS_MUNICIPAL.Name = "AL_IBS_MUNICIPAL"
        AL_IBS_MUNICIPAL.Width = 113
        ' 
        ' AL_REDUCAO_IBS_MUNICIPAL
        ' 
        AL_REDUCAO_IBS_MUNICIPAL.DataPropertyName = "AL_REDUCAO_IBS_MUNICIPAL"
        AL_REDUCAO_IBS_MUNICIPAL.HeaderText = "AL. Red. IBS Municipal"
        AL_REDUCAO_IBS_MUNICIPAL.Name = "AL_REDUCAO_IBS_MUNICIPAL"
        AL_REDUCAO_IBS_MUNICIPAL.Width = 139
        ' 
        ' VL_BASE_IBS_MUNICIPAL
        ' 
        VL_BASE_IBS_MUNICIPAL.DataPropertyName = "VL_BASE_IBS_MUNICIPAL"
        VL_BASE_IBS_MUNICIPAL.HeaderText = "Vl. Base IBS Municipal"
        VL_BASE_IBS_MUNICIPAL.Name = "VL_BASE_IBS_MUNICIPAL"
        VL_BASE_IBS_MUNICIPAL.Width = 135
        ' 
        ' AL_EFETIVA_IBS_MUNICIPAL
        ' 
        AL_EFETIVA_IBS_MUNICIPAL.DataPropertyName = "AL_EFETIVA_IBS_MUNICIPAL"
        AL_EFETIVA_IBS_MUNICIPAL.HeaderText = "AL. Efetiva IBS Municipal"
        AL_EFETIVA_IBS_MUNICIPAL.Name = "AL_EFETIVA_IBS_MUNICIPAL"
        AL_EFETIVA_IBS_MUNICIPAL.Width = 150
        ' 
        ' CD_CST_IBS_CBS
        ' 
        CD_CST_IBS_CBS.DataPropertyName = "CD_CST_IBS_CBS"
        CD_CST_IBS_CBS.HeaderText = "Cód. CST IBS CBS"
        CD_CST_IBS_CBS.Name = "CD_CST_IBS_CBS"
        CD_CST_IBS_CBS.Width = 118
        ' 
        ' CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS
        ' 
        CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.DataPropertyName = "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS"
        CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.HeaderText = "Cód. Classificação Trib. IBS CBS"
        CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.Name = "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS"
        CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.Width = 185
        ' 
        ' NR_PESO_BRUTO_TOTAL_MATERIAL
        ' 
        NR_PESO_BRUTO_TOTAL_MATERIAL.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        NR_PESO_BRUTO_TOTAL_MATERIAL.DataPropertyName = "NR_PESO_BRUTO_TOTAL_MATERIAL"
        DataGridViewCellStyle34.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle34.Format = "N4"
        DataGridViewCellStyle34.NullValue = "0"
        NR_PESO_BRUTO_TOTAL_MATERIAL.DefaultCellStyle = DataGridViewCellStyle34
        NR_PESO_BRUTO_TOTAL_MATERIAL.HeaderText = "PBT Material"
        NR_PESO_BRUTO_TOTAL_MATERIAL.Name = "NR_PESO_BRUTO_TOTAL_MATERIAL"
        NR_PESO_BRUTO_TOTAL_MATERIAL.ReadOnly = True
        NR_PESO_BRUTO_TOTAL_MATERIAL.ToolTipText = "Peso Bruto Total Material"
        ' 
        ' BTN_EXCLUIR_PRODUTO
        ' 
        BTN_EXCLUIR_PRODUTO.DataPropertyName = "X_EXCLUIR_PRODUTO"
        BTN_EXCLUIR_PRODUTO.HeaderText = "                               "
        BTN_EXCLUIR_PRODUTO.Name = "BTN_EXCLUIR_PRODUTO"
        BTN_EXCLUIR_PRODUTO.Width = 106
        ' 
        ' CD_ID
        ' 
        CD_ID.DataPropertyName = "CD_ID"
        CD_ID.HeaderText = "ID"
        CD_ID.Name = "CD_ID"
        CD_ID.Visible = False
        CD_ID.Width = 43
        ' 
        ' CD_ALMOXARIFADO
        ' 
        CD_ALMOXARIFADO.DataPropertyName = "CD_ALMOXARIFADO"
        CD_ALMOXARIFADO.HeaderText = "Almoxarifado"
        CD_ALMOXARIFADO.Name = "CD_ALMOXARIFADO"
        CD_ALMOXARIFADO.Visible = False
        CD_ALMOXARIFADO.Width = 95
        ' 
        ' CD_LOTE
        ' 
        CD_LOTE.HeaderText = "Lote"
        CD_LOTE.Name = "CD_LOTE"
        CD_LOTE.Visible = False
        CD_LOTE.Width = 53
        ' 
        ' pnl_Fechamento
        ' 
        pnl_Fechamento.AutoScroll = True
        pnl_Fechamento.Controls.Add(btnFormasMultiplasPagamento)
        pnl_Fechamento.Controls.Add(lbkSaldoVendedor)
        pnl_Fechamento.Controls.Add(txtValorFreteFOB)
        pnl_Fechamento.Controls.Add(Label11)
        pnl_Fechamento.Controls.Add(txt_NrPeso_Liquido)
        pnl_Fechamento.Controls.Add(Label40)
        pnl_Fechamento.Controls.Add(txt_NrPeso_Bruto)
        pnl_Fechamento.Controls.Add(Label41)
        pnl_Fechamento.Controls.Add(Label7)
        pnl_Fechamento.Controls.Add(txt_VlCotacao)
        pnl_Fechamento.Controls.Add(lkb_Indicador_Venda)
        pnl_Fechamento.Controls.Add(lkb_Transportador)
        pnl_Fechamento.Controls.Add(lkb_Obra)
        pnl_Fechamento.Controls.Add(lkb_Tipo_Pedido)
        pnl_Fechamento.Controls.Add(lkb_Tabela_Preco)
        pnl_Fechamento.Controls.Add(lkb_Moeda)
        pnl_Fechamento.Controls.Add(lkb_Vendedor)
        pnl_Fechamento.Controls.Add(lkb_Forma_Pagamento)
        pnl_Fechamento.Controls.Add(lkb_Carteira)
        pnl_Fechamento.Controls.Add(txt_Tabela_Preco)
        pnl_Fechamento.Controls.Add(btn_Tabela_Preco)
        pnl_Fechamento.Controls.Add(lbl_Tabela_Preco_Cabecalho)
        pnl_Fechamento.Controls.Add(txt_Tipo_Pedido)
        pnl_Fechamento.Controls.Add(btn_Tipo_Pedido)
        pnl_Fechamento.Controls.Add(lbl_Tipo_Pedido)
        pnl_Fechamento.Controls.Add(txt_Obra)
        pnl_Fechamento.Controls.Add(btn_Obra)
        pnl_Fechamento.Controls.Add(lbl_Obra)
        pnl_Fechamento.Controls.Add(lab_NrOrdemCompra)
        pnl_Fechamento.Controls.Add(txt_NrOrdemCompra)
        pnl_Fechamento.Controls.Add(btn_Status)
        pnl_Fechamento.Controls.Add(lbl_Vendedor_Indicador_Venda)
        pnl_Fechamento.Controls.Add(btn_Indicador_Venda)
        pnl_Fechamento.Controls.Add(txt_Vendedor_Indicador_Venda)
        pnl_Fechamento.Controls.Add(Label22)
        pnl_Fechamento.Controls.Add(txt_PrDesconto)
        pnl_Fechamento.Controls.Add(tab_Principal)
        pnl_Fechamento.Controls.Add(txt_DtEntrega)
        pnl_Fechamento.Controls.Add(txt_OBS)
        pnl_Fechamento.Controls.Add(txt_Vendedor)
        pnl_Fechamento.Controls.Add(Label13)
        pnl_Fechamento.Controls.Add(lbl_Vendedor)
        pnl_Fechamento.Controls.Add(lbl_Status)
        pnl_Fechamento.Controls.Add(txt_Transportador)
        pnl_Fechamento.Controls.Add(btn_FrPagto)
        pnl_Fechamento.Controls.Add(Label2)
        pnl_Fechamento.Controls.Add(btn_Moeda)
        pnl_Fechamento.Controls.Add(Label34)
        pnl_Fechamento.Controls.Add(txt_VlDesconto)
        pnl_Fechamento.Controls.Add(btn_Transportador)
        pnl_Fechamento.Controls.Add(lbl_Frete)
        pnl_Fechamento.Controls.Add(Label42)
        pnl_Fechamento.Controls.Add(btn_Frete)
        pnl_Fechamento.Controls.Add(txt_VlFrete)
        pnl_Fechamento.Controls.Add(Label30)
        pnl_Fechamento.Controls.Add(Label14)
        pnl_Fechamento.Controls.Add(Label10)
        pnl_Fechamento.Controls.Add(btn_Vendedor)
        pnl_Fechamento.Controls.Add(lbl_FrPagto)
        pnl_Fechamento.Controls.Add(txt_Carteira)
        pnl_Fechamento.Controls.Add(txt_Status)
        pnl_Fechamento.Controls.Add(btn_Carteira)
        pnl_Fechamento.Controls.Add(txt_FrPagto)
        pnl_Fechamento.Controls.Add(txt_Frete)
        pnl_Fechamento.Controls.Add(Label35)
        pnl_Fechamento.Controls.Add(lbl_Transportador)
        pnl_Fechamento.Controls.Add(txt_Moeda)
        pnl_Fechamento.Controls.Add(lbl_Carteira)
        pnl_Fechamento.Controls.Add(lbl_Moeda)
        pnl_Fechamento.Controls.Add(txt_VlOutras)
        pnl_Fechamento.Controls.Add(txt_NrVolumes)
        pnl_Fechamento.Dock = DockStyle.Top
        pnl_Fechamento.Location = New Point(0, 556)
        pnl_Fechamento.MinimumSize = New Size(700, 460)
        pnl_Fechamento.Name = "pnl_Fechamento"
        pnl_Fechamento.Size = New Size(1390, 460)
        pnl_Fechamento.TabIndex = 22
        ' 
        ' btnFormasMultiplasPagamento
        ' 
        btnFormasMultiplasPagamento.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnFormasMultiplasPagamento.Location = New Point(221, 76)
        btnFormasMultiplasPagamento.Name = "btnFormasMultiplasPagamento"
        btnFormasMultiplasPagamento.Size = New Size(25, 23)
        btnFormasMultiplasPagamento.TabIndex = 310
        btnFormasMultiplasPagamento.TabStop = False
        btnFormasMultiplasPagamento.Tag = ""
        btnFormasMultiplasPagamento.Text = "..."
        btnFormasMultiplasPagamento.TextAlign = ContentAlignment.BottomCenter
        btnFormasMultiplasPagamento.UseVisualStyleBackColor = True
        ' 
        ' lbkSaldoVendedor
        ' 
        lbkSaldoVendedor.AutoSize = True
        lbkSaldoVendedor.Font = New Font("Tahoma", 11F, FontStyle.Bold)
        lbkSaldoVendedor.ForeColor = Color.Green
        lbkSaldoVendedor.Location = New Point(117, 31)
        lbkSaldoVendedor.Name = "lbkSaldoVendedor"
        lbkSaldoVendedor.Size = New Size(27, 18)
        lbkSaldoVendedor.TabIndex = 300
        lbkSaldoVendedor.Text = "🔴"
        lbkSaldoVendedor.Visible = False
        ' 
        ' txtValorFreteFOB
        ' 
        txtValorFreteFOB.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtValorFreteFOB.Location = New Point(137, 365)
        txtValorFreteFOB.Name = "txtValorFreteFOB"
        txtValorFreteFOB.Size = New Size(86, 21)
        txtValorFreteFOB.TabIndex = 36
        txtValorFreteFOB.Tag = "tag_vlfretefob"
        txtValorFreteFOB.Text = "0,00"
        txtValorFreteFOB.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label11.Location = New Point(36, 369)
        Label11.Name = "Label11"
        Label11.Size = New Size(83, 13)
        Label11.TabIndex = 309
        Label11.Tag = "tag_vlfretefob"
        Label11.Text = "Valor Frete FOB"
        ' 
        ' txt_NrPeso_Liquido
        ' 
        txt_NrPeso_Liquido.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrPeso_Liquido.Location = New Point(317, 341)
        txt_NrPeso_Liquido.Name = "txt_NrPeso_Liquido"
        txt_NrPeso_Liquido.Size = New Size(86, 21)
        txt_NrPeso_Liquido.TabIndex = 304
        txt_NrPeso_Liquido.Tag = "tag_nrpeso_liquido"
        txt_NrPeso_Liquido.Text = "0,00"
        txt_NrPeso_Liquido.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label40
        ' 
        Label40.AutoSize = True
        Label40.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label40.Location = New Point(239, 345)
        Label40.Name = "Label40"
        Label40.Size = New Size(66, 13)
        Label40.TabIndex = 307
        Label40.Tag = "tag_nrpeso_liquido"
        Label40.Text = "Peso Liquido"
        ' 
        ' txt_NrPeso_Bruto
        ' 
        txt_NrPeso_Bruto.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrPeso_Bruto.Location = New Point(137, 341)
        txt_NrPeso_Bruto.Name = "txt_NrPeso_Bruto"
        txt_NrPeso_Bruto.Size = New Size(86, 21)
        txt_NrPeso_Bruto.TabIndex = 305
        txt_NrPeso_Bruto.Tag = "tag_nrpeso_bruto"
        txt_NrPeso_Bruto.Text = "0,00"
        txt_NrPeso_Bruto.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label41
        ' 
        Label41.AutoSize = True
        Label41.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label41.Location = New Point(60, 345)
        Label41.Name = "Label41"
        Label41.Size = New Size(59, 13)
        Label41.TabIndex = 306
        Label41.Tag = "tag_nrpeso_bruto"
        Label41.Text = "Peso Bruto"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label7.Location = New Point(258, 321)
        Label7.Name = "Label7"
        Label7.Size = New Size(47, 13)
        Label7.TabIndex = 303
        Label7.Tag = "tag_VlCotacao"
        Label7.Text = "Cotação"
        ' 
        ' txt_VlCotacao
        ' 
        txt_VlCotacao.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_VlCotacao.Location = New Point(317, 317)
        txt_VlCotacao.Name = "txt_VlCotacao"
        txt_VlCotacao.Size = New Size(86, 21)
        txt_VlCotacao.TabIndex = 302
        txt_VlCotacao.Tag = "tag_VlCotacao"
        txt_VlCotacao.Text = "0,00"
        txt_VlCotacao.TextAlign = HorizontalAlignment.Right
        ' 
        ' lkb_Indicador_Venda
        ' 
        lkb_Indicador_Venda.AutoSize = True
        lkb_Indicador_Venda.Font = New Font("Tahoma", 8.25F)
        lkb_Indicador_Venda.LinkColor = Color.Black
        lkb_Indicador_Venda.Location = New Point(34, 177)
        lkb_Indicador_Venda.Name = "lkb_Indicador_Venda"
        lkb_Indicador_Venda.Size = New Size(85, 13)
        lkb_Indicador_Venda.TabIndex = 301
        lkb_Indicador_Venda.TabStop = True
        lkb_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        lkb_Indicador_Venda.Text = "Indicador Venda"
        ' 
        ' lkb_Transportador
        ' 
        lkb_Transportador.AutoSize = True
        lkb_Transportador.Font = New Font("Tahoma", 8.25F)
        lkb_Transportador.LinkColor = Color.Black
        lkb_Transportador.Location = New Point(43, 200)
        lkb_Transportador.Name = "lkb_Transportador"
        lkb_Transportador.Size = New Size(76, 13)
        lkb_Transportador.TabIndex = 297
        lkb_Transportador.TabStop = True
        lkb_Transportador.Tag = "tag_Transportador"
        lkb_Transportador.Text = "Transportador"
        ' 
        ' lkb_Obra
        ' 
        lkb_Obra.AutoSize = True
        lkb_Obra.Font = New Font("Tahoma", 8.25F)
        lkb_Obra.LinkColor = Color.Black
        lkb_Obra.Location = New Point(88, 225)
        lkb_Obra.Name = "lkb_Obra"
        lkb_Obra.Size = New Size(31, 13)
        lkb_Obra.TabIndex = 298
        lkb_Obra.TabStop = True
        lkb_Obra.Tag = "tag_Obra"
        lkb_Obra.Text = "Obra"
        ' 
        ' lkb_Tipo_Pedido
        ' 
        lkb_Tipo_Pedido.AutoSize = True
        lkb_Tipo_Pedido.Font = New Font("Tahoma", 8.25F)
        lkb_Tipo_Pedido.LinkColor = Color.Black
        lkb_Tipo_Pedido.Location = New Point(42, 249)
        lkb_Tipo_Pedido.Name = "lkb_Tipo_Pedido"
        lkb_Tipo_Pedido.Size = New Size(77, 13)
        lkb_Tipo_Pedido.TabIndex = 299
        lkb_Tipo_Pedido.TabStop = True
        lkb_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        lkb_Tipo_Pedido.Text = "Tipo de Pedido"
        ' 
        ' lkb_Tabela_Preco
        ' 
        lkb_Tabela_Preco.AutoSize = True
        lkb_Tabela_Preco.Font = New Font("Tahoma", 8.25F)
        lkb_Tabela_Preco.LinkColor = Color.Black
        lkb_Tabela_Preco.Location = New Point(50, 273)
        lkb_Tabela_Preco.Name = "lkb_Tabela_Preco"
        lkb_Tabela_Preco.Size = New Size(69, 13)
        lkb_Tabela_Preco.TabIndex = 300
        lkb_Tabela_Preco.TabStop = True
        lkb_Tabela_Preco.Tag = "tag_Tabela_Preco"
        lkb_Tabela_Preco.Text = "Tabela Preço"
        ' 
        ' lkb_Moeda
        ' 
        lkb_Moeda.AutoSize = True
        lkb_Moeda.Font = New Font("Tahoma", 8.25F)
        lkb_Moeda.LinkColor = Color.Black
        lkb_Moeda.Location = New Point(80, 153)
        lkb_Moeda.Name = "lkb_Moeda"
        lkb_Moeda.Size = New Size(39, 13)
        lkb_Moeda.TabIndex = 296
        lkb_Moeda.TabStop = True
        lkb_Moeda.Tag = "tag_Moeda"
        lkb_Moeda.Text = "Moeda"
        ' 
        ' lkb_Vendedor
        ' 
        lkb_Vendedor.AutoSize = True
        lkb_Vendedor.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lkb_Vendedor.LinkColor = Color.Black
        lkb_Vendedor.Location = New Point(58, 33)
        lkb_Vendedor.Name = "lkb_Vendedor"
        lkb_Vendedor.Size = New Size(61, 13)
        lkb_Vendedor.TabIndex = 295
        lkb_Vendedor.TabStop = True
        lkb_Vendedor.Tag = ""
        lkb_Vendedor.Text = "Vendedor"
        ' 
        ' lkb_Forma_Pagamento
        ' 
        lkb_Forma_Pagamento.AutoSize = True
        lkb_Forma_Pagamento.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lkb_Forma_Pagamento.LinkColor = Color.Black
        lkb_Forma_Pagamento.Location = New Point(8, 81)
        lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        lkb_Forma_Pagamento.Size = New Size(111, 13)
        lkb_Forma_Pagamento.TabIndex = 294
        lkb_Forma_Pagamento.TabStop = True
        lkb_Forma_Pagamento.Text = "Forma Pagamento"
        ' 
        ' lkb_Carteira
        ' 
        lkb_Carteira.AutoSize = True
        lkb_Carteira.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lkb_Carteira.LinkColor = Color.Black
        lkb_Carteira.Location = New Point(66, 57)
        lkb_Carteira.Name = "lkb_Carteira"
        lkb_Carteira.Size = New Size(53, 13)
        lkb_Carteira.TabIndex = 293
        lkb_Carteira.TabStop = True
        lkb_Carteira.Text = "Carteira"
        ' 
        ' txt_Tabela_Preco
        ' 
        txt_Tabela_Preco.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Tabela_Preco.Location = New Point(137, 269)
        txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        txt_Tabela_Preco.Size = New Size(60, 21)
        txt_Tabela_Preco.TabIndex = 28
        txt_Tabela_Preco.Tag = "tag_Tabela_Preco"
        txt_Tabela_Preco.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Tabela_Preco
        ' 
        btn_Tabela_Preco.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Tabela_Preco.Location = New Point(197, 268)
        btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        btn_Tabela_Preco.Size = New Size(25, 23)
        btn_Tabela_Preco.TabIndex = 29
        btn_Tabela_Preco.TabStop = False
        btn_Tabela_Preco.Tag = "tag_Tabela_Preco"
        btn_Tabela_Preco.Text = "..."
        btn_Tabela_Preco.TextAlign = ContentAlignment.BottomCenter
        btn_Tabela_Preco.UseVisualStyleBackColor = True
        ' 
        ' lbl_Tabela_Preco_Cabecalho
        ' 
        lbl_Tabela_Preco_Cabecalho.AutoSize = True
        lbl_Tabela_Preco_Cabecalho.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Tabela_Preco_Cabecalho.Location = New Point(224, 273)
        lbl_Tabela_Preco_Cabecalho.Name = "lbl_Tabela_Preco_Cabecalho"
        lbl_Tabela_Preco_Cabecalho.Size = New Size(88, 13)
        lbl_Tabela_Preco_Cabecalho.TabIndex = 280
        lbl_Tabela_Preco_Cabecalho.Text = "TABELA PRECO"
        ' 
        ' txt_Tipo_Pedido
        ' 
        txt_Tipo_Pedido.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Tipo_Pedido.Location = New Point(137, 245)
        txt_Tipo_Pedido.Name = "txt_Tipo_Pedido"
        txt_Tipo_Pedido.Size = New Size(60, 21)
        txt_Tipo_Pedido.TabIndex = 26
        txt_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        txt_Tipo_Pedido.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Tipo_Pedido
        ' 
        btn_Tipo_Pedido.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Tipo_Pedido.Location = New Point(197, 244)
        btn_Tipo_Pedido.Name = "btn_Tipo_Pedido"
        btn_Tipo_Pedido.Size = New Size(25, 23)
        btn_Tipo_Pedido.TabIndex = 27
        btn_Tipo_Pedido.TabStop = False
        btn_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        btn_Tipo_Pedido.Text = "..."
        btn_Tipo_Pedido.TextAlign = ContentAlignment.BottomCenter
        btn_Tipo_Pedido.UseVisualStyleBackColor = True
        ' 
        ' lbl_Tipo_Pedido
        ' 
        lbl_Tipo_Pedido.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Tipo_Pedido.Location = New Point(223, 249)
        lbl_Tipo_Pedido.Name = "lbl_Tipo_Pedido"
        lbl_Tipo_Pedido.Size = New Size(200, 13)
        lbl_Tipo_Pedido.TabIndex = 275
        lbl_Tipo_Pedido.Text = "TIPO DE PEDIDO"
        ' 
        ' txt_Obra
        ' 
        txt_Obra.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Obra.Location = New Point(137, 221)
        txt_Obra.Name = "txt_Obra"
        txt_Obra.Size = New Size(60, 21)
        txt_Obra.TabIndex = 24
        txt_Obra.Tag = "tag_Obra"
        txt_Obra.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Obra
        ' 
        btn_Obra.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Obra.Location = New Point(197, 220)
        btn_Obra.Name = "btn_Obra"
        btn_Obra.Size = New Size(25, 23)
        btn_Obra.TabIndex = 25
        btn_Obra.TabStop = False
        btn_Obra.Tag = "tag_Obra"
        btn_Obra.Text = "..."
        btn_Obra.TextAlign = ContentAlignment.BottomCenter
        btn_Obra.UseVisualStyleBackColor = True
        ' 
        ' lbl_Obra
        ' 
        lbl_Obra.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Obra.Location = New Point(222, 225)
        lbl_Obra.Name = "lbl_Obra"
        lbl_Obra.Size = New Size(200, 13)
        lbl_Obra.TabIndex = 271
        lbl_Obra.Text = "OBRA"
        ' 
        ' lab_NrOrdemCompra
        ' 
        lab_NrOrdemCompra.AutoSize = True
        lab_NrOrdemCompra.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lab_NrOrdemCompra.Location = New Point(40, 297)
        lab_NrOrdemCompra.Name = "lab_NrOrdemCompra"
        lab_NrOrdemCompra.Size = New Size(79, 13)
        lab_NrOrdemCompra.TabIndex = 250
        lab_NrOrdemCompra.Tag = "tag_NrOrdemCompra"
        lab_NrOrdemCompra.Text = "Ordem Compra"
        ' 
        ' txt_NrOrdemCompra
        ' 
        txt_NrOrdemCompra.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrOrdemCompra.Location = New Point(137, 293)
        txt_NrOrdemCompra.MaxLength = 100
        txt_NrOrdemCompra.Name = "txt_NrOrdemCompra"
        txt_NrOrdemCompra.Size = New Size(85, 21)
        txt_NrOrdemCompra.TabIndex = 30
        txt_NrOrdemCompra.Tag = "tag_NrOrdemCompra"
        ' 
        ' btn_Status
        ' 
        btn_Status.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Status.Location = New Point(197, 4)
        btn_Status.Name = "btn_Status"
        btn_Status.Size = New Size(25, 23)
        btn_Status.TabIndex = 1
        btn_Status.Text = "..."
        btn_Status.TextAlign = ContentAlignment.BottomCenter
        btn_Status.UseVisualStyleBackColor = True
        ' 
        ' lbl_Vendedor_Indicador_Venda
        ' 
        lbl_Vendedor_Indicador_Venda.AutoSize = True
        lbl_Vendedor_Indicador_Venda.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Vendedor_Indicador_Venda.Location = New Point(223, 177)
        lbl_Vendedor_Indicador_Venda.Name = "lbl_Vendedor_Indicador_Venda"
        lbl_Vendedor_Indicador_Venda.Size = New Size(171, 13)
        lbl_Vendedor_Indicador_Venda.TabIndex = 21
        lbl_Vendedor_Indicador_Venda.Tag = ""
        lbl_Vendedor_Indicador_Venda.Text = "VENDEDOR INDICADOR VENDA"
        ' 
        ' btn_Indicador_Venda
        ' 
        btn_Indicador_Venda.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Indicador_Venda.Location = New Point(197, 172)
        btn_Indicador_Venda.Name = "btn_Indicador_Venda"
        btn_Indicador_Venda.Size = New Size(25, 23)
        btn_Indicador_Venda.TabIndex = 20
        btn_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        btn_Indicador_Venda.Text = "..."
        btn_Indicador_Venda.TextAlign = ContentAlignment.BottomCenter
        btn_Indicador_Venda.UseVisualStyleBackColor = True
        ' 
        ' txt_Vendedor_Indicador_Venda
        ' 
        txt_Vendedor_Indicador_Venda.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Vendedor_Indicador_Venda.Location = New Point(137, 173)
        txt_Vendedor_Indicador_Venda.Name = "txt_Vendedor_Indicador_Venda"
        txt_Vendedor_Indicador_Venda.Size = New Size(60, 21)
        txt_Vendedor_Indicador_Venda.TabIndex = 19
        txt_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        txt_Vendedor_Indicador_Venda.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label22.Location = New Point(239, 297)
        Label22.Name = "Label22"
        Label22.Size = New Size(66, 13)
        Label22.TabIndex = 228
        Label22.Tag = "tag_prdesconto"
        Label22.Text = "% Desconto"
        ' 
        ' txt_PrDesconto
        ' 
        txt_PrDesconto.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_PrDesconto.Location = New Point(317, 293)
        txt_PrDesconto.Name = "txt_PrDesconto"
        txt_PrDesconto.Size = New Size(86, 21)
        txt_PrDesconto.TabIndex = 31
        txt_PrDesconto.Tag = "tag_prdesconto"
        txt_PrDesconto.Text = "0,00"
        txt_PrDesconto.TextAlign = HorizontalAlignment.Right
        ' 
        ' tab_Principal
        ' 
        tab_Principal.Controls.Add(tab_UltimosPedidos)
        tab_Principal.Controls.Add(tb_ContasReceber)
        tab_Principal.Controls.Add(tab_Credito)
        tab_Principal.Controls.Add(tab_Observacoes)
        tab_Principal.Controls.Add(tab_Pedidos_Cliente)
        tab_Principal.Dock = DockStyle.Right
        tab_Principal.Location = New Point(910, 0)
        tab_Principal.Name = "tab_Principal"
        tab_Principal.SelectedIndex = 0
        tab_Principal.Size = New Size(480, 460)
        tab_Principal.TabIndex = 226
        ' 
        ' tab_UltimosPedidos
        ' 
        tab_UltimosPedidos.BackColor = SystemColors.ButtonFace
        tab_UltimosPedidos.Controls.Add(dgv_UltimaVenda)
        tab_UltimosPedidos.Location = New Point(4, 22)
        tab_UltimosPedidos.Name = "tab_UltimosPedidos"
        tab_UltimosPedidos.Padding = New Padding(3)
        tab_UltimosPedidos.Size = New Size(472, 434)
        tab_UltimosPedidos.TabIndex = 0
        tab_UltimosPedidos.Text = "Últimos Pedidos"
        ' 
        ' dgv_UltimaVenda
        ' 
        dgv_UltimaVenda.AllowUserToAddRows = False
        dgv_UltimaVenda.AllowUserToDeleteRows = False
        dgv_UltimaVenda.AllowUserToOrderColumns = True
        dgv_UltimaVenda.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
        dgv_UltimaVenda.BackgroundColor = Color.White
        dgv_UltimaVenda.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        dgv_UltimaVenda.Columns.AddRange(New DataGridViewColumn() {DS_MATERIAL_ULTIMOS_PEDIDOS, DT_EMISSAO_ULTIMOS_PEDIDOS, NR_QUANTIDADE_ULTIMOS_PEDIDOS, VL_UNITARIO_ULTIMOS_PEDIDOS})
        dgv_UltimaVenda.Dock = DockStyle.Fill
        dgv_UltimaVenda.EditMode = DataGridViewEditMode.EditProgrammatically
        dgv_UltimaVenda.Location = New Point(3, 3)
        dgv_UltimaVenda.Name = "dgv_UltimaVenda"
        dgv_UltimaVenda.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        dgv_UltimaVenda.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        dgv_UltimaVenda.RowsDefaultCellStyle = DataGridViewCellStyle1
        dgv_UltimaVenda.RowTemplate.Height = 16
        dgv_UltimaVenda.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgv_UltimaVenda.Size = New Size(466, 428)
        dgv_UltimaVenda.TabIndex = 226
        ' 
        ' DS_MATERIAL_ULTIMOS_PEDIDOS
        ' 
        DS_MATERIAL_ULTIMOS_PEDIDOS.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DS_MATERIAL_ULTIMOS_PEDIDOS.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle9.Alignment = DataGridViewContentAlignment.MiddleLeft
        DS_MATERIAL_ULTIMOS_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle9
        DS_MATERIAL_ULTIMOS_PEDIDOS.HeaderText = "Produto"
        DS_MATERIAL_ULTIMOS_PEDIDOS.Name = "DS_MATERIAL_ULTIMOS_PEDIDOS"
        ' 
        ' DT_EMISSAO_ULTIMOS_PEDIDOS
        ' 
        DT_EMISSAO_ULTIMOS_PEDIDOS.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DT_EMISSAO_ULTIMOS_PEDIDOS.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle10.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.Format = "d"
        DataGridViewCellStyle10.NullValue = Nothing
        DT_EMISSAO_ULTIMOS_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle10
        DT_EMISSAO_ULTIMOS_PEDIDOS.FillWeight = 129.813F
        DT_EMISSAO_ULTIMOS_PEDIDOS.HeaderText = "Dt. Venda"
        DT_EMISSAO_ULTIMOS_PEDIDOS.Name = "DT_EMISSAO_ULTIMOS_PEDIDOS"
        DT_EMISSAO_ULTIMOS_PEDIDOS.Width = 70
        ' 
        ' NR_QUANTIDADE_ULTIMOS_PEDIDOS
        ' 
        NR_QUANTIDADE_ULTIMOS_PEDIDOS.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        NR_QUANTIDADE_ULTIMOS_PEDIDOS.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle11.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = Nothing
        NR_QUANTIDADE_ULTIMOS_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle11
        NR_QUANTIDADE_ULTIMOS_PEDIDOS.FillWeight = 77.7769F
        NR_QUANTIDADE_ULTIMOS_PEDIDOS.HeaderText = "Quantidade"
        NR_QUANTIDADE_ULTIMOS_PEDIDOS.Name = "NR_QUANTIDADE_ULTIMOS_PEDIDOS"
        NR_QUANTIDADE_ULTIMOS_PEDIDOS.Width = 75
        ' 
        ' VL_UNITARIO_ULTIMOS_PEDIDOS
        ' 
        VL_UNITARIO_ULTIMOS_PEDIDOS.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_UNITARIO_ULTIMOS_PEDIDOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle12.Alignment = DataGridViewContentAlignment.MiddleRight
        VL_UNITARIO_ULTIMOS_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle12
        VL_UNITARIO_ULTIMOS_PEDIDOS.HeaderText = "Vl. Unitário"
        VL_UNITARIO_ULTIMOS_PEDIDOS.Name = "VL_UNITARIO_ULTIMOS_PEDIDOS"
        VL_UNITARIO_ULTIMOS_PEDIDOS.Width = 75
        ' 
        ' tb_ContasReceber
        ' 
        tb_ContasReceber.Controls.Add(dgv_Contas_AReceber)
        tb_ContasReceber.Location = New Point(4, 22)
        tb_ContasReceber.Name = "tb_ContasReceber"
        tb_ContasReceber.Padding = New Padding(3)
        tb_ContasReceber.Size = New Size(472, 434)
        tb_ContasReceber.TabIndex = 1
        tb_ContasReceber.Text = "Contas Receber"
        tb_ContasReceber.UseVisualStyleBackColor = True
        ' 
        ' dgv_Contas_AReceber
        ' 
        dgv_Contas_AReceber.AllowUserToAddRows = False
        dgv_Contas_AReceber.AllowUserToDeleteRows = False
        dgv_Contas_AReceber.AllowUserToOrderColumns = True
        dgv_Contas_AReceber.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
        dgv_Contas_AReceber.BackgroundColor = Color.White
        dgv_Contas_AReceber.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        dgv_Contas_AReceber.Columns.AddRange(New DataGridViewColumn() {CD_LANCAMENTO, DT_EMISSAO, DT_VENCIMENTO, NR_PARCELA, NR_DOCUMENTO, VL_PARCELA, VL_SALDO, CD_NOTA_FATURAMENTO})
        dgv_Contas_AReceber.Dock = DockStyle.Fill
        dgv_Contas_AReceber.EditMode = DataGridViewEditMode.EditProgrammatically
        dgv_Contas_AReceber.Location = New Point(3, 3)
        dgv_Contas_AReceber.Name = "dgv_Contas_AReceber"
        dgv_Contas_AReceber.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        dgv_Contas_AReceber.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle54.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        dgv_Contas_AReceber.RowsDefaultCellStyle = DataGridViewCellStyle54
        dgv_Contas_AReceber.RowTemplate.Height = 16
        dgv_Contas_AReceber.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgv_Contas_AReceber.Size = New Size(466, 428)
        dgv_Contas_AReceber.TabIndex = 107
        ' 
        ' CD_LANCAMENTO
        ' 
        CD_LANCAMENTO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle13.Alignment = DataGridViewContentAlignment.MiddleCenter
        CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle13
        CD_LANCAMENTO.HeaderText = "Cód."
        CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        CD_LANCAMENTO.Visible = False
        CD_LANCAMENTO.Width = 56
        ' 
        ' DT_EMISSAO
        ' 
        DT_EMISSAO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle14.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.Format = "d"
        DataGridViewCellStyle14.NullValue = Nothing
        DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle14
        DT_EMISSAO.FillWeight = 129.813F
        DT_EMISSAO.HeaderText = "Emissão"
        DT_EMISSAO.Name = "DT_EMISSAO"
        DT_EMISSAO.Width = 75
        ' 
        ' DT_VENCIMENTO
        ' 
        DT_VENCIMENTO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle15.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.Format = "d"
        DataGridViewCellStyle15.NullValue = Nothing
        DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle15
        DT_VENCIMENTO.FillWeight = 121.0039F
        DT_VENCIMENTO.HeaderText = "Vencimento"
        DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        DT_VENCIMENTO.Width = 85
        ' 
        ' NR_PARCELA
        ' 
        NR_PARCELA.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle16.Alignment = DataGridViewContentAlignment.MiddleCenter
        NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle16
        NR_PARCELA.FillWeight = 47.70442F
        NR_PARCELA.HeaderText = "PR"
        NR_PARCELA.Name = "NR_PARCELA"
        NR_PARCELA.Width = 30
        ' 
        ' NR_DOCUMENTO
        ' 
        NR_DOCUMENTO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        NR_DOCUMENTO.FillWeight = 133.8891F
        NR_DOCUMENTO.HeaderText = "Doc."
        NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        NR_DOCUMENTO.Width = 50
        ' 
        ' VL_PARCELA
        ' 
        VL_PARCELA.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle17.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "N2"
        DataGridViewCellStyle17.NullValue = Nothing
        VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle17
        VL_PARCELA.FillWeight = 150.7209F
        VL_PARCELA.HeaderText = "Parcela"
        VL_PARCELA.Name = "VL_PARCELA"
        VL_PARCELA.Width = 80
        ' 
        ' VL_SALDO
        ' 
        VL_SALDO.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle18.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "N2"
        DataGridViewCellStyle18.NullValue = Nothing
        VL_SALDO.DefaultCellStyle = DataGridViewCellStyle18
        VL_SALDO.FillWeight = 72.69415F
        VL_SALDO.HeaderText = "Vl. Saldo"
        VL_SALDO.Name = "VL_SALDO"
        ' 
        ' CD_NOTA_FATURAMENTO
        ' 
        CD_NOTA_FATURAMENTO.DataPropertyName = "CD_NOTA_FATURAMENTO"
        CD_NOTA_FATURAMENTO.HeaderText = "CD_NOTA_FATURAMENTO"
        CD_NOTA_FATURAMENTO.Name = "CD_NOTA_FATURAMENTO"
        CD_NOTA_FATURAMENTO.Visible = False
        CD_NOTA_FATURAMENTO.Width = 161
        ' 
        ' tab_Credito
        ' 
        tab_Credito.Controls.Add(ed_VlSaldo_Limite_Credito)
        tab_Credito.Controls.Add(Label19)
        tab_Credito.Controls.Add(ed_VlLimite_Credito)
        tab_Credito.Controls.Add(Label75)
        tab_Credito.Controls.Add(dgv_Historico_Alteracoes)
        tab_Credito.Location = New Point(4, 22)
        tab_Credito.Name = "tab_Credito"
        tab_Credito.Padding = New Padding(3)
        tab_Credito.Size = New Size(472, 434)
        tab_Credito.TabIndex = 2
        tab_Credito.Text = "Limite Crédito"
        tab_Credito.UseVisualStyleBackColor = True
        ' 
        ' ed_VlSaldo_Limite_Credito
        ' 
        ed_VlSaldo_Limite_Credito.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ed_VlSaldo_Limite_Credito.Location = New Point(135, 259)
        ed_VlSaldo_Limite_Credito.Name = "ed_VlSaldo_Limite_Credito"
        ed_VlSaldo_Limite_Credito.Size = New Size(86, 21)
        ed_VlSaldo_Limite_Credito.TabIndex = 217
        ed_VlSaldo_Limite_Credito.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label19.Location = New Point(9, 263)
        Label19.Name = "Label19"
        Label19.Size = New Size(101, 13)
        Label19.TabIndex = 218
        Label19.Text = "Saldo Limite Crédito"
        ' 
        ' ed_VlLimite_Credito
        ' 
        ed_VlLimite_Credito.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ed_VlLimite_Credito.Location = New Point(135, 235)
        ed_VlLimite_Credito.Name = "ed_VlLimite_Credito"
        ed_VlLimite_Credito.Size = New Size(86, 21)
        ed_VlLimite_Credito.TabIndex = 215
        ed_VlLimite_Credito.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label75
        ' 
        Label75.AutoSize = True
        Label75.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label75.Location = New Point(11, 239)
        Label75.Name = "Label75"
        Label75.Size = New Size(99, 13)
        Label75.TabIndex = 216
        Label75.Text = "Valor Limite Crédito"
        ' 
        ' dgv_Historico_Alteracoes
        ' 
        dgv_Historico_Alteracoes.AllowUserToAddRows = False
        dgv_Historico_Alteracoes.AllowUserToDeleteRows = False
        dgv_Historico_Alteracoes.AllowUserToOrderColumns = True
        dgv_Historico_Alteracoes.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
        dgv_Historico_Alteracoes.BackgroundColor = Color.White
        dgv_Historico_Alteracoes.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        dgv_Historico_Alteracoes.Columns.AddRange(New DataGridViewColumn() {DT_CADASTRO, DS_LOGIN, VL_LIMITE_ANTERIOR, VL_LIMITE_ATUAL})
        dgv_Historico_Alteracoes.Dock = DockStyle.Top
        dgv_Historico_Alteracoes.EditMode = DataGridViewEditMode.EditProgrammatically
        dgv_Historico_Alteracoes.Location = New Point(3, 3)
        dgv_Historico_Alteracoes.Name = "dgv_Historico_Alteracoes"
        dgv_Historico_Alteracoes.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        dgv_Historico_Alteracoes.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle30.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        dgv_Historico_Alteracoes.RowsDefaultCellStyle = DataGridViewCellStyle30
        dgv_Historico_Alteracoes.RowTemplate.Height = 16
        dgv_Historico_Alteracoes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgv_Historico_Alteracoes.Size = New Size(466, 218)
        dgv_Historico_Alteracoes.TabIndex = 10
        ' 
        ' DT_CADASTRO
        ' 
        DT_CADASTRO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DT_CADASTRO.DataPropertyName = "DT_CADASTRO"
        DataGridViewCellStyle19.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.NullValue = Nothing
        DT_CADASTRO.DefaultCellStyle = DataGridViewCellStyle19
        DT_CADASTRO.FillWeight = 77.7769F
        DT_CADASTRO.HeaderText = "Dt. Alteração"
        DT_CADASTRO.Name = "DT_CADASTRO"
        ' 
        ' DS_LOGIN
        ' 
        DS_LOGIN.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DS_LOGIN.DataPropertyName = "DS_LOGIN"
        DS_LOGIN.HeaderText = "Usuário"
        DS_LOGIN.Name = "DS_LOGIN"
        ' 
        ' VL_LIMITE_ANTERIOR
        ' 
        VL_LIMITE_ANTERIOR.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_LIMITE_ANTERIOR.DataPropertyName = "VL_LIMITE_ANTERIOR"
        DataGridViewCellStyle20.Alignment = DataGridViewContentAlignment.MiddleRight
        VL_LIMITE_ANTERIOR.DefaultCellStyle = DataGridViewCellStyle20
        VL_LIMITE_ANTERIOR.HeaderText = "Vl. Limite Anterior"
        VL_LIMITE_ANTERIOR.Name = "VL_LIMITE_ANTERIOR"
        ' 
        ' VL_LIMITE_ATUAL
        ' 
        VL_LIMITE_ATUAL.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_LIMITE_ATUAL.DataPropertyName = "VL_LIMITE_ATUAL"
        DataGridViewCellStyle21.Alignment = DataGridViewContentAlignment.MiddleRight
        VL_LIMITE_ATUAL.DefaultCellStyle = DataGridViewCellStyle21
        VL_LIMITE_ATUAL.HeaderText = "Vl. Limite Atual"
        VL_LIMITE_ATUAL.Name = "VL_LIMITE_ATUAL"
        ' 
        ' tab_Observacoes
        ' 
        tab_Observacoes.Controls.Add(ed_Comentarios)
        tab_Observacoes.Controls.Add(Label62)
        tab_Observacoes.Controls.Add(Label16)
        tab_Observacoes.Controls.Add(ed_OBSCliente)
        tab_Observacoes.Location = New Point(4, 22)
        tab_Observacoes.Name = "tab_Observacoes"
        tab_Observacoes.Padding = New Padding(3)
        tab_Observacoes.Size = New Size(472, 434)
        tab_Observacoes.TabIndex = 3
        tab_Observacoes.Text = "Observações"
        tab_Observacoes.UseVisualStyleBackColor = True
        ' 
        ' ed_Comentarios
        ' 
        ed_Comentarios.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ed_Comentarios.Location = New Point(6, 151)
        ed_Comentarios.MaxLength = 5000
        ed_Comentarios.Multiline = True
        ed_Comentarios.Name = "ed_Comentarios"
        ed_Comentarios.ScrollBars = ScrollBars.Vertical
        ed_Comentarios.Size = New Size(458, 89)
        ed_Comentarios.TabIndex = 179
        ' 
        ' Label62
        ' 
        Label62.AutoSize = True
        Label62.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label62.Location = New Point(3, 135)
        Label62.Name = "Label62"
        Label62.Size = New Size(143, 13)
        Label62.TabIndex = 181
        Label62.Text = "Comentários Sobre o Cliente"
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label16.Location = New Point(3, 53)
        Label16.Name = "Label16"
        Label16.Size = New Size(145, 13)
        Label16.TabIndex = 180
        Label16.Text = "Observações sobre o Cliente"
        ' 
        ' ed_OBSCliente
        ' 
        ed_OBSCliente.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ed_OBSCliente.Location = New Point(6, 69)
        ed_OBSCliente.MaxLength = 500
        ed_OBSCliente.Multiline = True
        ed_OBSCliente.Name = "ed_OBSCliente"
        ed_OBSCliente.ScrollBars = ScrollBars.Vertical
        ed_OBSCliente.Size = New Size(458, 50)
        ed_OBSCliente.TabIndex = 178
        ' 
        ' tab_Pedidos_Cliente
        ' 
        tab_Pedidos_Cliente.Controls.Add(dgv_Pedidos)
        tab_Pedidos_Cliente.Controls.Add(dgv_Pedidos_Itens)
        tab_Pedidos_Cliente.Location = New Point(4, 22)
        tab_Pedidos_Cliente.Name = "tab_Pedidos_Cliente"
        tab_Pedidos_Cliente.Padding = New Padding(3)
        tab_Pedidos_Cliente.Size = New Size(472, 434)
        tab_Pedidos_Cliente.TabIndex = 4
        tab_Pedidos_Cliente.Text = "Últimos Pedidos do Cliente"
        tab_Pedidos_Cliente.UseVisualStyleBackColor = True
        ' 
        ' dgv_Pedidos
        ' 
        dgv_Pedidos.AllowUserToAddRows = False
        dgv_Pedidos.AllowUserToDeleteRows = False
        dgv_Pedidos.BackgroundColor = Color.White
        dgv_Pedidos.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgv_Pedidos.Columns.AddRange(New DataGridViewColumn() {CD_PEDIDO, DataGridViewTextBoxColumn1, DS_STATUS, VL_TOTAL_PEDIDO})
        dgv_Pedidos.Dock = DockStyle.Fill
        dgv_Pedidos.EditMode = DataGridViewEditMode.EditProgrammatically
        dgv_Pedidos.Location = New Point(3, 3)
        dgv_Pedidos.MultiSelect = False
        dgv_Pedidos.Name = "dgv_Pedidos"
        DataGridViewCellStyle29.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        dgv_Pedidos.RowsDefaultCellStyle = DataGridViewCellStyle29
        dgv_Pedidos.RowTemplate.Height = 16
        dgv_Pedidos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgv_Pedidos.Size = New Size(466, 306)
        dgv_Pedidos.TabIndex = 107
        ' 
        ' CD_PEDIDO
        ' 
        CD_PEDIDO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        CD_PEDIDO.DataPropertyName = "CD_PEDIDO"
        DataGridViewCellStyle22.Alignment = DataGridViewContentAlignment.MiddleCenter
        CD_PEDIDO.DefaultCellStyle = DataGridViewCellStyle22
        CD_PEDIDO.FillWeight = 10.15228F
        CD_PEDIDO.HeaderText = "Cód."
        CD_PEDIDO.Name = "CD_PEDIDO"
        CD_PEDIDO.Width = 75
        ' 
        ' DataGridViewTextBoxColumn1
        ' 
        DataGridViewTextBoxColumn1.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn1.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle23.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.Format = "d"
        DataGridViewCellStyle23.NullValue = Nothing
        DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle23
        DataGridViewTextBoxColumn1.HeaderText = "Emissão"
        DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        ' 
        ' DS_STATUS
        ' 
        DS_STATUS.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DS_STATUS.DataPropertyName = "DS_STATUS"
        DataGridViewCellStyle24.Alignment = DataGridViewContentAlignment.MiddleLeft
        DS_STATUS.DefaultCellStyle = DataGridViewCellStyle24
        DS_STATUS.HeaderText = "Status"
        DS_STATUS.Name = "DS_STATUS"
        ' 
        ' VL_TOTAL_PEDIDO
        ' 
        VL_TOTAL_PEDIDO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_TOTAL_PEDIDO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle25.Alignment = DataGridViewContentAlignment.MiddleRight
        VL_TOTAL_PEDIDO.DefaultCellStyle = DataGridViewCellStyle25
        VL_TOTAL_PEDIDO.HeaderText = "Vl. Total"
        VL_TOTAL_PEDIDO.Name = "VL_TOTAL_PEDIDO"
        VL_TOTAL_PEDIDO.Width = 125
        ' 
        ' dgv_Pedidos_Itens
        ' 
        dgv_Pedidos_Itens.AllowUserToAddRows = False
        dgv_Pedidos_Itens.AllowUserToDeleteRows = False
        dgv_Pedidos_Itens.AllowUserToOrderColumns = True
        dgv_Pedidos_Itens.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
        dgv_Pedidos_Itens.BackgroundColor = Color.White
        dgv_Pedidos_Itens.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        dgv_Pedidos_Itens.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn2, DataGridViewTextBoxColumn3, DataGridViewTextBoxColumn4, DataGridViewTextBoxColumn5, DataGridViewTextBoxColumn6, DataGridViewTextBoxColumn7})
        dgv_Pedidos_Itens.Dock = DockStyle.Bottom
        dgv_Pedidos_Itens.EditMode = DataGridViewEditMode.EditProgrammatically
        dgv_Pedidos_Itens.Location = New Point(3, 309)
        dgv_Pedidos_Itens.MultiSelect = False
        dgv_Pedidos_Itens.Name = "dgv_Pedidos_Itens"
        dgv_Pedidos_Itens.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        dgv_Pedidos_Itens.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle28.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        dgv_Pedidos_Itens.RowsDefaultCellStyle = DataGridViewCellStyle28
        dgv_Pedidos_Itens.RowTemplate.Height = 16
        dgv_Pedidos_Itens.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgv_Pedidos_Itens.Size = New Size(466, 122)
        dgv_Pedidos_Itens.TabIndex = 106
        ' 
        ' DataGridViewTextBoxColumn2
        ' 
        DataGridViewTextBoxColumn2.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn2.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle36.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle36
        DataGridViewTextBoxColumn2.FillWeight = 47.70442F
        DataGridViewTextBoxColumn2.HeaderText = "Item"
        DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        DataGridViewTextBoxColumn2.Width = 40
        ' 
        ' DataGridViewTextBoxColumn3
        ' 
        DataGridViewTextBoxColumn3.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn3.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle37.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle37
        DataGridViewTextBoxColumn3.HeaderText = "Cód."
        DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        DataGridViewTextBoxColumn3.Width = 40
        ' 
        ' DataGridViewTextBoxColumn4
        ' 
        DataGridViewTextBoxColumn4.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DataGridViewTextBoxColumn4.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle38.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle38.Format = "d"
        DataGridViewCellStyle38.NullValue = Nothing
        DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle38
        DataGridViewTextBoxColumn4.FillWeight = 129.813F
        DataGridViewTextBoxColumn4.HeaderText = "Produto"
        DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        ' 
        ' DataGridViewTextBoxColumn5
        ' 
        DataGridViewTextBoxColumn5.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn5.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle39.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle39.Format = "N2"
        DataGridViewCellStyle39.NullValue = Nothing
        DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle39
        DataGridViewTextBoxColumn5.FillWeight = 77.7769F
        DataGridViewTextBoxColumn5.HeaderText = "Quantidade"
        DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        ' 
        ' DataGridViewTextBoxColumn6
        ' 
        DataGridViewTextBoxColumn6.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn6.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle40.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle40
        DataGridViewTextBoxColumn6.HeaderText = "Vl. Unitário"
        DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        ' 
        ' DataGridViewTextBoxColumn7
        ' 
        DataGridViewTextBoxColumn7.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn7.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle41.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle41
        DataGridViewTextBoxColumn7.HeaderText = "Vl. Total"
        DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        ' 
        ' pnlPrincipal
        ' 
        pnlPrincipal.AutoScroll = True
        pnlPrincipal.Controls.Add(GroupBox1)
        pnlPrincipal.Controls.Add(pnl_Fechamento)
        pnlPrincipal.Controls.Add(dgv_Detalhamento)
        pnlPrincipal.Controls.Add(pnl_Produtos)
        pnlPrincipal.Controls.Add(pnl_Cabecalho)
        pnlPrincipal.Dock = DockStyle.Fill
        pnlPrincipal.Location = New Point(0, 25)
        pnlPrincipal.Name = "pnlPrincipal"
        pnlPrincipal.Size = New Size(1407, 744)
        pnlPrincipal.TabIndex = 219
        ' 
        ' frm_Pedidos_Balcao
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1407, 769)
        Controls.Add(pnlPrincipal)
        Controls.Add(bar_Menu)
        Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        Name = "frm_Pedidos_Balcao"
        StartPosition = FormStartPosition.CenterScreen
        Tag = "1"
        Text = "Emissão de Pedidos - Simplificado "
        bar_Menu.ResumeLayout(False)
        bar_Menu.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        pnl_Cabecalho.ResumeLayout(False)
        pnl_Cabecalho.PerformLayout()
        stb_Usuarios.ResumeLayout(False)
        stb_Usuarios.PerformLayout()
        pnl_Produtos.ResumeLayout(False)
        pnl_Produtos.PerformLayout()
        CType(dgv_Detalhamento, ComponentModel.ISupportInitialize).EndInit()
        pnl_Fechamento.ResumeLayout(False)
        pnl_Fechamento.PerformLayout()
        tab_Principal.ResumeLayout(False)
        tab_UltimosPedidos.ResumeLayout(False)
        CType(dgv_UltimaVenda, ComponentModel.ISupportInitialize).EndInit()
        tb_ContasReceber.ResumeLayout(False)
        CType(dgv_Contas_AReceber, ComponentModel.ISupportInitialize).EndInit()
        tab_Credito.ResumeLayout(False)
        tab_Credito.PerformLayout()
        CType(dgv_Historico_Alteracoes, ComponentModel.ISupportInitialize).EndInit()
        tab_Observacoes.ResumeLayout(False)
        tab_Observacoes.PerformLayout()
        tab_Pedidos_Cliente.ResumeLayout(False)
        CType(dgv_Pedidos, ComponentModel.ISupportInitialize).EndInit()
        CType(dgv_Pedidos_Itens, ComponentModel.ISupportInitialize).EndInit()
        pnlPrincipal.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub


End Class
