Partial Class frm_Pedidos_Configuracoes
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Pedidos_Configuracoes))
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmb_Abre_Pedidos = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Metodo_VlUnitario = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_Restricoes = New System.Windows.Forms.ComboBox()
        Me.gb_Restricoes = New System.Windows.Forms.GroupBox()
        Me.cmb_Bloquear_Pendencia_Financeira = New System.Windows.Forms.ComboBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.ckb_PrDesconto_Item_Superior_FrPagto = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Carteira_Obs_NF = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_FrPagto_Obs_NF = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Vendedor_Obs_NF = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Calcula_VlDesconto = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_Enviar_Email = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Ordem_Alfabetica = New System.Windows.Forms.ComboBox()
        Me.txt_Serie_Padrao_NFS = New System.Windows.Forms.TextBox()
        Me.lbl_Serie_Padrao_NFS = New System.Windows.Forms.Label()
        Me.btn_Serie_Padrao_NFS = New System.Windows.Forms.Button()
        Me.txt_Serie_Padrao_NF = New System.Windows.Forms.TextBox()
        Me.lbl_Serie_Padrao_NF = New System.Windows.Forms.Label()
        Me.btn_Serie_Padrao_NF = New System.Windows.Forms.Button()
        Me.txt_NrRegistros_Ultimas_Vendas_Pedidos = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Itens_Pesquisa = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Dados_Estoque = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Finaliza_OS = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_Atualiza_Valor_Venda_FrPagto = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_Agrupar_Produtos = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmb_Exportar_OBS_Ordem_Producao = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Servico_Zerado = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Produto_Zerado = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txt_Tipo_Item_OP = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Cmb_Informa_Valor_Unitario_Frete_Pedido_Web = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cmb_Obrigatorio_Informar_Obs_Web = New System.Windows.Forms.ComboBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.lb_ProcessarImpostosApiEmpresarialServerAppDescritivo = New System.Windows.Forms.Label()
        Me.lb_ProcessarImpostosApiEmpresarialServerApp = New System.Windows.Forms.Label()
        Me.cmb_ProcessarImpostosApiEmpresarialServerApp = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.cmbIntegrarGradeTributaria = New System.Windows.Forms.ComboBox()
        Me.cmbEnviaBloqueio = New System.Windows.Forms.ComboBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.cmbIntegrarProdutoPorCodigoInteligente = New System.Windows.Forms.ComboBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.pnlRotinasIntegracaoAutomatizadaMercos = New System.Windows.Forms.Panel()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.cbIntegrarEstoqueMercos = New System.Windows.Forms.CheckBox()
        Me.cbIntegrarNotasFiscaisMercos = New System.Windows.Forms.CheckBox()
        Me.cbIntegrarPedidosMercos = New System.Windows.Forms.CheckBox()
        Me.cbIntegrarFinanceiroMercos = New System.Windows.Forms.CheckBox()
        Me.cbExportarClientesMercos = New System.Windows.Forms.CheckBox()
        Me.cbIntegrarPromocoesMercos = New System.Windows.Forms.CheckBox()
        Me.cbImportarClientesMercos = New System.Windows.Forms.CheckBox()
        Me.cbIntegrarProdutosMercos = New System.Windows.Forms.CheckBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.cmbIntegracaoAutomatizada = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.txtMobileChaveAplicacao = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtMobileChaveEmpresa = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.cmbAmbienteIntegracaoMobile = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbIntegracaoAutomatizadaTempo = New System.Windows.Forms.TextBox()
        Me.gbIntegracaoEcommerce = New System.Windows.Forms.GroupBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.labIntervalo = New System.Windows.Forms.Label()
        Me.cmbIntervalo = New System.Windows.Forms.ComboBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.cmbTipoIntegracao = New System.Windows.Forms.ComboBox()
        Me.pnlImportarPedidosStatusEspecifico = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.cmbImportarPedidosStatusEspecifico = New System.Windows.Forms.ComboBox()
        Me.pnlUsuarioIntegracao = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label_2 = New System.Windows.Forms.Label()
        Me.txtSenhaPlugTo = New System.Windows.Forms.TextBox()
        Me.pnlSenhaUsuarioIntegracao = New System.Windows.Forms.Panel()
        Me.txtUsuarioPlugTo = New System.Windows.Forms.TextBox()
        Me.Label_1 = New System.Windows.Forms.Label()
        Me.pnlChaveApiNota = New System.Windows.Forms.Panel()
        Me.txtChaveApiNota = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.pnlVendedorPadraoPluggTo = New System.Windows.Forms.Panel()
        Me.txtVendedorPadraoPluggTo = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.lbl_vendedorPadrao = New System.Windows.Forms.Label()
        Me.btnVendedorPadraoPluggTo = New System.Windows.Forms.Button()
        Me.pnlEntidadeIntermediadora = New System.Windows.Forms.Panel()
        Me.txtEntidadeIntermediadora = New System.Windows.Forms.TextBox()
        Me.Labal45 = New System.Windows.Forms.Label()
        Me.lbl_entidade_Intermediadora = New System.Windows.Forms.Label()
        Me.btnEntidadeIntermediadora = New System.Windows.Forms.Button()
        Me.pnlChaveAplicacao = New System.Windows.Forms.Panel()
        Me.txtChaveAplicacao = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnlChaveApi = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.txtChaveApi = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlPlataformaIntegracao = New System.Windows.Forms.Panel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cmbPlataformaIntegracao = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Adiantamento_Cliente = New System.Windows.Forms.ComboBox()
        Me.lkb_Serie_NFS_NFSE = New System.Windows.Forms.LinkLabel()
        Me.lkb_Serie_NF_NFE = New System.Windows.Forms.LinkLabel()
        Me.lkb_Almoxarifado = New System.Windows.Forms.LinkLabel()
        Me.lkb_Moeda = New System.Windows.Forms.LinkLabel()
        Me.lkb_Empresa = New System.Windows.Forms.LinkLabel()
        Me.lkb_Filial = New System.Windows.Forms.LinkLabel()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido = New System.Windows.Forms.ComboBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.cmb_Obrigatorio_Informar_Transportador = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.cmb_Obrigatorio_Informar_Data_Entrega_Itens = New System.Windows.Forms.ComboBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Requisicao_Importar_Cotep1704 = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Regra_Observacoes_Automaticamente = New System.Windows.Forms.ComboBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Parcelas_Impressao = New System.Windows.Forms.ComboBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.cmb_Obriga_Nro_Ordem_Entrega = New System.Windows.Forms.ComboBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento = New System.Windows.Forms.ComboBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.cmb_Utiliza_Comando = New System.Windows.Forms.ComboBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.cmb_Utiliza_Modelo = New System.Windows.Forms.ComboBox()
        Me.txt_Tipo_Pedido = New System.Windows.Forms.TextBox()
        Me.btn_Tipo_Pedido = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Pedido = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.cmb_Obrigatorio_Informar_Tipo_Pedido = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Saldo_Integral = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cmb_Gravar_OBS_Item_OP = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.cmb_Regra_Obs_Gerar_NF = New System.Windows.Forms.ComboBox()
        Me.cmb_Faturamento_Rapido = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.lbl_Almoxarifado = New System.Windows.Forms.Label()
        Me.btn_Almoxarifado = New System.Windows.Forms.Button()
        Me.txt_Almoxarifado = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cmb_Atualiza_Transportador_Montagem_Carga = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cmb_Zerar_Desconto_Alterar_FrPagto = New System.Windows.Forms.ComboBox()
        Me.cmb_Permitir_Faturar_PD_OP_Pendente = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cmb_Exportar_Obs_Item = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Vendas_APrazo = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Consulta_Estoque_Lote = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cmb_Adicionar_Email_Cliente_OBS_NF = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cmb_Atualiza_Veiculo_Montagem_Carga = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmb_Exportar_Cod_Pedido_OBS_NF = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cmb_Exportar_Parcelas_NF = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque_Outros_Pedidos = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Saldo_Importacao_Parcial = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Perdidos_Importacao = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmb_Parcelas_DtEntrega = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cmb_Atualiza_Valor_Venda_Carteira = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmb_Custo_Medio_Importar_Outras_NF = New System.Windows.Forms.ComboBox()
        Me.cmb_Metodo_DescontoRateado = New System.Windows.Forms.ComboBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.gb_Restricoes.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.pnlRotinasIntegracaoAutomatizadaMercos.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.gbIntegracaoEcommerce.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.pnlImportarPedidosStatusEspecifico.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlUsuarioIntegracao.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlSenhaUsuarioIntegracao.SuspendLayout()
        Me.pnlChaveApiNota.SuspendLayout()
        Me.pnlVendedorPadraoPluggTo.SuspendLayout()
        Me.pnlEntidadeIntermediadora.SuspendLayout()
        Me.pnlChaveAplicacao.SuspendLayout()
        Me.pnlChaveApi.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlPlataformaIntegracao.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(1083, 25)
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
        Me.Label1.Location = New System.Drawing.Point(254, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(319, 8)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 0
        Me.lbl_Cod.Text = "00000"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(408, 55)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 42
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(379, 50)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 4
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(319, 51)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 3
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(319, 28)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 1
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(379, 27)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 2
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(408, 32)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 46
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1083, 22)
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
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(404, 151)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 206
        Me.lbl_Frete.Text = "FRETE"
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(379, 146)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 12
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(319, 147)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 11
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(405, 127)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 204
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(379, 122)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 10
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(319, 123)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 9
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(262, 151)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 199
        Me.Label10.Text = "Frete"
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(405, 103)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 202
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(379, 98)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 8
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(319, 75)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 5
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(319, 99)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 7
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(405, 79)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 201
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(379, 74)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 6
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(114, 271)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(185, 13)
        Me.Label24.TabIndex = 209
        Me.Label24.Text = "Tela Padrão para Emissão de Pedidos"
        '
        'cmb_Abre_Pedidos
        '
        Me.cmb_Abre_Pedidos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Abre_Pedidos.FormattingEnabled = True
        Me.cmb_Abre_Pedidos.Items.AddRange(New Object() {"Pedido Normal", "Pedido Simplificado", "Pedido Rápido"})
        Me.cmb_Abre_Pedidos.Location = New System.Drawing.Point(319, 267)
        Me.cmb_Abre_Pedidos.Name = "cmb_Abre_Pedidos"
        Me.cmb_Abre_Pedidos.Size = New System.Drawing.Size(176, 21)
        Me.cmb_Abre_Pedidos.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(124, 295)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(175, 13)
        Me.Label4.TabIndex = 211
        Me.Label4.Text = "Método Faturamento Valor Unitário"
        '
        'cmb_Metodo_VlUnitario
        '
        Me.cmb_Metodo_VlUnitario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_VlUnitario.FormattingEnabled = True
        Me.cmb_Metodo_VlUnitario.Items.AddRange(New Object() {"Conforme Valores do Pedido", "Líquido: Valor Unitário Menos o Valor Desconto"})
        Me.cmb_Metodo_VlUnitario.Location = New System.Drawing.Point(319, 291)
        Me.cmb_Metodo_VlUnitario.Name = "cmb_Metodo_VlUnitario"
        Me.cmb_Metodo_VlUnitario.Size = New System.Drawing.Size(277, 21)
        Me.cmb_Metodo_VlUnitario.TabIndex = 21
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(217, 343)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(82, 13)
        Me.Label16.TabIndex = 213
        Me.Label16.Text = "Usar Restrições"
        '
        'cmb_Restricoes
        '
        Me.cmb_Restricoes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Restricoes.FormattingEnabled = True
        Me.cmb_Restricoes.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Restricoes.Location = New System.Drawing.Point(319, 339)
        Me.cmb_Restricoes.Name = "cmb_Restricoes"
        Me.cmb_Restricoes.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Restricoes.TabIndex = 23
        '
        'gb_Restricoes
        '
        Me.gb_Restricoes.Controls.Add(Me.cmb_Bloquear_Pendencia_Financeira)
        Me.gb_Restricoes.Controls.Add(Me.Label68)
        Me.gb_Restricoes.Controls.Add(Me.ckb_PrDesconto_Item_Superior_FrPagto)
        Me.gb_Restricoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Restricoes.Location = New System.Drawing.Point(0, 0)
        Me.gb_Restricoes.Name = "gb_Restricoes"
        Me.gb_Restricoes.Size = New System.Drawing.Size(1066, 69)
        Me.gb_Restricoes.TabIndex = 75
        Me.gb_Restricoes.TabStop = False
        Me.gb_Restricoes.Text = " Restrições "
        '
        'cmb_Bloquear_Pendencia_Financeira
        '
        Me.cmb_Bloquear_Pendencia_Financeira.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Bloquear_Pendencia_Financeira.FormattingEnabled = True
        Me.cmb_Bloquear_Pendencia_Financeira.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Bloquear_Pendencia_Financeira.Location = New System.Drawing.Point(311, 40)
        Me.cmb_Bloquear_Pendencia_Financeira.Name = "cmb_Bloquear_Pendencia_Financeira"
        Me.cmb_Bloquear_Pendencia_Financeira.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Bloquear_Pendencia_Financeira.TabIndex = 1
        Me.cmb_Bloquear_Pendencia_Financeira.Tag = "tag_Bloquear_Pendencia_Financeira"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(66, 44)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(218, 13)
        Me.Label68.TabIndex = 425
        Me.Label68.Tag = "tag_Bloquear_Pendencia_Financeira"
        Me.Label68.Text = "Solicitar Autorização Pendências Financeiras"
        '
        'ckb_PrDesconto_Item_Superior_FrPagto
        '
        Me.ckb_PrDesconto_Item_Superior_FrPagto.AutoSize = True
        Me.ckb_PrDesconto_Item_Superior_FrPagto.Location = New System.Drawing.Point(311, 20)
        Me.ckb_PrDesconto_Item_Superior_FrPagto.Name = "ckb_PrDesconto_Item_Superior_FrPagto"
        Me.ckb_PrDesconto_Item_Superior_FrPagto.Size = New System.Drawing.Size(374, 17)
        Me.ckb_PrDesconto_Item_Superior_FrPagto.TabIndex = 0
        Me.ckb_PrDesconto_Item_Superior_FrPagto.Text = "Percentual de Desconto do Produto Superior que a Forma de Pagamento"
        Me.ckb_PrDesconto_Item_Superior_FrPagto.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(116, 367)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(183, 13)
        Me.Label5.TabIndex = 215
        Me.Label5.Text = "Gerar Carteira na Observação da NF"
        '
        'cmb_Gerar_Carteira_Obs_NF
        '
        Me.cmb_Gerar_Carteira_Obs_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Carteira_Obs_NF.FormattingEnabled = True
        Me.cmb_Gerar_Carteira_Obs_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Carteira_Obs_NF.Location = New System.Drawing.Point(319, 363)
        Me.cmb_Gerar_Carteira_Obs_NF.Name = "cmb_Gerar_Carteira_Obs_NF"
        Me.cmb_Gerar_Carteira_Obs_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Carteira_Obs_NF.TabIndex = 24
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(106, 391)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(193, 13)
        Me.Label7.TabIndex = 217
        Me.Label7.Text = "Gerar Fr. Pagto. na Observação da NF"
        '
        'cmb_Gerar_FrPagto_Obs_NF
        '
        Me.cmb_Gerar_FrPagto_Obs_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_FrPagto_Obs_NF.FormattingEnabled = True
        Me.cmb_Gerar_FrPagto_Obs_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_FrPagto_Obs_NF.Location = New System.Drawing.Point(319, 387)
        Me.cmb_Gerar_FrPagto_Obs_NF.Name = "cmb_Gerar_FrPagto_Obs_NF"
        Me.cmb_Gerar_FrPagto_Obs_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_FrPagto_Obs_NF.TabIndex = 25
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(109, 415)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(190, 13)
        Me.Label8.TabIndex = 219
        Me.Label8.Text = "Gerar Vendedor na Observação da NF"
        '
        'cmb_Gerar_Vendedor_Obs_NF
        '
        Me.cmb_Gerar_Vendedor_Obs_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Vendedor_Obs_NF.FormattingEnabled = True
        Me.cmb_Gerar_Vendedor_Obs_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Vendedor_Obs_NF.Location = New System.Drawing.Point(319, 411)
        Me.cmb_Gerar_Vendedor_Obs_NF.Name = "cmb_Gerar_Vendedor_Obs_NF"
        Me.cmb_Gerar_Vendedor_Obs_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Vendedor_Obs_NF.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(88, 439)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(211, 13)
        Me.Label9.TabIndex = 221
        Me.Label9.Text = "Calcular Desconto ao Alterar Valor Unitário"
        '
        'cmb_Calcula_VlDesconto
        '
        Me.cmb_Calcula_VlDesconto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calcula_VlDesconto.FormattingEnabled = True
        Me.cmb_Calcula_VlDesconto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Calcula_VlDesconto.Location = New System.Drawing.Point(319, 435)
        Me.cmb_Calcula_VlDesconto.Name = "cmb_Calcula_VlDesconto"
        Me.cmb_Calcula_VlDesconto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Calcula_VlDesconto.TabIndex = 27
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(235, 463)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 13)
        Me.Label11.TabIndex = 223
        Me.Label11.Text = "Enviar Email"
        '
        'cmb_Enviar_Email
        '
        Me.cmb_Enviar_Email.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Enviar_Email.FormattingEnabled = True
        Me.cmb_Enviar_Email.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Enviar_Email.Location = New System.Drawing.Point(319, 459)
        Me.cmb_Enviar_Email.Name = "cmb_Enviar_Email"
        Me.cmb_Enviar_Email.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Enviar_Email.TabIndex = 28
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(218, 487)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 225
        Me.Label12.Text = "Validar Estoque"
        '
        'cmb_Validar_Estoque
        '
        Me.cmb_Validar_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque.FormattingEnabled = True
        Me.cmb_Validar_Estoque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque.Location = New System.Drawing.Point(319, 483)
        Me.cmb_Validar_Estoque.Name = "cmb_Validar_Estoque"
        Me.cmb_Validar_Estoque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque.TabIndex = 29
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(93, 535)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(206, 13)
        Me.Label13.TabIndex = 227
        Me.Label13.Text = "Gerar Itens para NF em Ordem Alfabética"
        '
        'cmb_Ordem_Alfabetica
        '
        Me.cmb_Ordem_Alfabetica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ordem_Alfabetica.FormattingEnabled = True
        Me.cmb_Ordem_Alfabetica.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ordem_Alfabetica.Location = New System.Drawing.Point(319, 531)
        Me.cmb_Ordem_Alfabetica.Name = "cmb_Ordem_Alfabetica"
        Me.cmb_Ordem_Alfabetica.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ordem_Alfabetica.TabIndex = 31
        '
        'txt_Serie_Padrao_NFS
        '
        Me.txt_Serie_Padrao_NFS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie_Padrao_NFS.Location = New System.Drawing.Point(319, 195)
        Me.txt_Serie_Padrao_NFS.MaxLength = 9
        Me.txt_Serie_Padrao_NFS.Name = "txt_Serie_Padrao_NFS"
        Me.txt_Serie_Padrao_NFS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie_Padrao_NFS.TabIndex = 15
        Me.txt_Serie_Padrao_NFS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Serie_Padrao_NFS
        '
        Me.lbl_Serie_Padrao_NFS.AutoSize = True
        Me.lbl_Serie_Padrao_NFS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_Padrao_NFS.Location = New System.Drawing.Point(404, 199)
        Me.lbl_Serie_Padrao_NFS.Name = "lbl_Serie_Padrao_NFS"
        Me.lbl_Serie_Padrao_NFS.Size = New System.Drawing.Size(112, 13)
        Me.lbl_Serie_Padrao_NFS.TabIndex = 268
        Me.lbl_Serie_Padrao_NFS.Text = "SERIE PADRAO NFS"
        '
        'btn_Serie_Padrao_NFS
        '
        Me.btn_Serie_Padrao_NFS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie_Padrao_NFS.Location = New System.Drawing.Point(379, 194)
        Me.btn_Serie_Padrao_NFS.Name = "btn_Serie_Padrao_NFS"
        Me.btn_Serie_Padrao_NFS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie_Padrao_NFS.TabIndex = 16
        Me.btn_Serie_Padrao_NFS.TabStop = False
        Me.btn_Serie_Padrao_NFS.Text = "..."
        Me.btn_Serie_Padrao_NFS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie_Padrao_NFS.UseVisualStyleBackColor = True
        '
        'txt_Serie_Padrao_NF
        '
        Me.txt_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie_Padrao_NF.Location = New System.Drawing.Point(319, 171)
        Me.txt_Serie_Padrao_NF.MaxLength = 9
        Me.txt_Serie_Padrao_NF.Name = "txt_Serie_Padrao_NF"
        Me.txt_Serie_Padrao_NF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie_Padrao_NF.TabIndex = 13
        Me.txt_Serie_Padrao_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Serie_Padrao_NF
        '
        Me.lbl_Serie_Padrao_NF.AutoSize = True
        Me.lbl_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_Padrao_NF.Location = New System.Drawing.Point(404, 175)
        Me.lbl_Serie_Padrao_NF.Name = "lbl_Serie_Padrao_NF"
        Me.lbl_Serie_Padrao_NF.Size = New System.Drawing.Size(105, 13)
        Me.lbl_Serie_Padrao_NF.TabIndex = 266
        Me.lbl_Serie_Padrao_NF.Text = "SERIE PADRAO NF"
        '
        'btn_Serie_Padrao_NF
        '
        Me.btn_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie_Padrao_NF.Location = New System.Drawing.Point(379, 170)
        Me.btn_Serie_Padrao_NF.Name = "btn_Serie_Padrao_NF"
        Me.btn_Serie_Padrao_NF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie_Padrao_NF.TabIndex = 14
        Me.btn_Serie_Padrao_NF.TabStop = False
        Me.btn_Serie_Padrao_NF.Text = "..."
        Me.btn_Serie_Padrao_NF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie_Padrao_NF.UseVisualStyleBackColor = True
        '
        'txt_NrRegistros_Ultimas_Vendas_Pedidos
        '
        Me.txt_NrRegistros_Ultimas_Vendas_Pedidos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrRegistros_Ultimas_Vendas_Pedidos.Location = New System.Drawing.Point(319, 243)
        Me.txt_NrRegistros_Ultimas_Vendas_Pedidos.Name = "txt_NrRegistros_Ultimas_Vendas_Pedidos"
        Me.txt_NrRegistros_Ultimas_Vendas_Pedidos.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrRegistros_Ultimas_Vendas_Pedidos.TabIndex = 19
        Me.txt_NrRegistros_Ultimas_Vendas_Pedidos.Tag = "tag_NrRegistros_Ultimas_Vendas_Pedidos"
        Me.txt_NrRegistros_Ultimas_Vendas_Pedidos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(42, 246)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(257, 13)
        Me.Label54.TabIndex = 271
        Me.Label54.Tag = "tag_NrRegistros_Ultimas_Vendas_Pedidos"
        Me.Label54.Text = "Número Registros Históricos Últimas Vendas/Pedidos"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(128, 559)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(171, 13)
        Me.Label18.TabIndex = 273
        Me.Label18.Text = "Exibir Itens do Pedido na Pesquisa"
        '
        'cmb_Exibir_Itens_Pesquisa
        '
        Me.cmb_Exibir_Itens_Pesquisa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Itens_Pesquisa.FormattingEnabled = True
        Me.cmb_Exibir_Itens_Pesquisa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Itens_Pesquisa.Location = New System.Drawing.Point(319, 555)
        Me.cmb_Exibir_Itens_Pesquisa.Name = "cmb_Exibir_Itens_Pesquisa"
        Me.cmb_Exibir_Itens_Pesquisa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Itens_Pesquisa.TabIndex = 32
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(113, 583)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(186, 13)
        Me.Label19.TabIndex = 275
        Me.Label19.Text = "Exibir Dados Estoque Itens do Pedido"
        '
        'cmb_Exibir_Dados_Estoque
        '
        Me.cmb_Exibir_Dados_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Dados_Estoque.FormattingEnabled = True
        Me.cmb_Exibir_Dados_Estoque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Dados_Estoque.Location = New System.Drawing.Point(319, 579)
        Me.cmb_Exibir_Dados_Estoque.Name = "cmb_Exibir_Dados_Estoque"
        Me.cmb_Exibir_Dados_Estoque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Dados_Estoque.TabIndex = 33
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(34, 607)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(265, 13)
        Me.Label20.TabIndex = 277
        Me.Label20.Text = "Finaliza Ordem de Produção Gerada Automaticamente"
        '
        'cmb_Finaliza_OS
        '
        Me.cmb_Finaliza_OS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Finaliza_OS.FormattingEnabled = True
        Me.cmb_Finaliza_OS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Finaliza_OS.Location = New System.Drawing.Point(319, 603)
        Me.cmb_Finaliza_OS.Name = "cmb_Finaliza_OS"
        Me.cmb_Finaliza_OS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Finaliza_OS.TabIndex = 34
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 631)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(291, 13)
        Me.Label21.TabIndex = 279
        Me.Label21.Text = "Atualizar Valores de Venda ao Alterar Forma de Pagamento"
        '
        'cmb_Atualiza_Valor_Venda_FrPagto
        '
        Me.cmb_Atualiza_Valor_Venda_FrPagto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Valor_Venda_FrPagto.FormattingEnabled = True
        Me.cmb_Atualiza_Valor_Venda_FrPagto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Valor_Venda_FrPagto.Location = New System.Drawing.Point(319, 627)
        Me.cmb_Atualiza_Valor_Venda_FrPagto.Name = "cmb_Atualiza_Valor_Venda_FrPagto"
        Me.cmb_Atualiza_Valor_Venda_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Valor_Venda_FrPagto.TabIndex = 35
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(385, 631)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(324, 13)
        Me.Label22.TabIndex = 280
        Me.Label22.Text = "[ De Acordo com Tabela de Preços / Produto Promoção ]"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(141, 679)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(158, 13)
        Me.Label23.TabIndex = 282
        Me.Label23.Text = "Agrupar Produtos [Importação]"
        '
        'cmb_Agrupar_Produtos
        '
        Me.cmb_Agrupar_Produtos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Agrupar_Produtos.FormattingEnabled = True
        Me.cmb_Agrupar_Produtos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Agrupar_Produtos.Location = New System.Drawing.Point(319, 675)
        Me.cmb_Agrupar_Produtos.Name = "cmb_Agrupar_Produtos"
        Me.cmb_Agrupar_Produtos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Agrupar_Produtos.TabIndex = 37
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(61, 703)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(238, 13)
        Me.Label25.TabIndex = 284
        Me.Label25.Text = "Exportar Observações para Ordem de Produção"
        '
        'cmb_Exportar_OBS_Ordem_Producao
        '
        Me.cmb_Exportar_OBS_Ordem_Producao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exportar_OBS_Ordem_Producao.FormattingEnabled = True
        Me.cmb_Exportar_OBS_Ordem_Producao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exportar_OBS_Ordem_Producao.Location = New System.Drawing.Point(319, 699)
        Me.cmb_Exportar_OBS_Ordem_Producao.Name = "cmb_Exportar_OBS_Ordem_Producao"
        Me.cmb_Exportar_OBS_Ordem_Producao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exportar_OBS_Ordem_Producao.TabIndex = 38
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(73, 751)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(226, 13)
        Me.Label26.TabIndex = 286
        Me.Label26.Text = "Permitir Lançar Serviço com Valor Igual a Zero"
        '
        'cmb_Permitir_Servico_Zerado
        '
        Me.cmb_Permitir_Servico_Zerado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Servico_Zerado.FormattingEnabled = True
        Me.cmb_Permitir_Servico_Zerado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Servico_Zerado.Location = New System.Drawing.Point(319, 747)
        Me.cmb_Permitir_Servico_Zerado.Name = "cmb_Permitir_Servico_Zerado"
        Me.cmb_Permitir_Servico_Zerado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Servico_Zerado.TabIndex = 40
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(70, 727)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(229, 13)
        Me.Label27.TabIndex = 288
        Me.Label27.Text = "Permitir Lançar Produto com Valor Igual a Zero"
        '
        'cmb_Permitir_Produto_Zerado
        '
        Me.cmb_Permitir_Produto_Zerado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Produto_Zerado.FormattingEnabled = True
        Me.cmb_Permitir_Produto_Zerado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Produto_Zerado.Location = New System.Drawing.Point(319, 723)
        Me.cmb_Permitir_Produto_Zerado.Name = "cmb_Permitir_Produto_Zerado"
        Me.cmb_Permitir_Produto_Zerado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Produto_Zerado.TabIndex = 39
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(458, 775)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(603, 13)
        Me.Label75.TabIndex = 41
        Me.Label75.Tag = ""
        Me.Label75.Text = "Exemplo: Informar o Código do Tipo de Item de Acordo com o Cadastro do Produto (Có" & _
    "digo separado por ;). Exemplo: 1;2;3"
        '
        'txt_Tipo_Item_OP
        '
        Me.txt_Tipo_Item_OP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Item_OP.Location = New System.Drawing.Point(319, 771)
        Me.txt_Tipo_Item_OP.Name = "txt_Tipo_Item_OP"
        Me.txt_Tipo_Item_OP.Size = New System.Drawing.Size(135, 21)
        Me.txt_Tipo_Item_OP.TabIndex = 41
        Me.txt_Tipo_Item_OP.Tag = "tag_tipo_item"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(104, 775)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(195, 13)
        Me.Label74.TabIndex = 309
        Me.Label74.Tag = "tag_tipo_item"
        Me.Label74.Text = "Tipo de Item Gerar Ordem de Produção"
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.Cmb_Informa_Valor_Unitario_Frete_Pedido_Web)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.cmb_Obrigatorio_Informar_Obs_Web)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 578)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1066, 83)
        Me.GroupBox1.TabIndex = 76
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Configurações  Web "
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(86, 46)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(207, 13)
        Me.Label30.TabIndex = 290
        Me.Label30.Text = " Informa Valor Unitário Frete Itens Pedido"
        '
        'Cmb_Informa_Valor_Unitario_Frete_Pedido_Web
        '
        Me.Cmb_Informa_Valor_Unitario_Frete_Pedido_Web.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_Informa_Valor_Unitario_Frete_Pedido_Web.FormattingEnabled = True
        Me.Cmb_Informa_Valor_Unitario_Frete_Pedido_Web.Items.AddRange(New Object() {"Não", "Sim"})
        Me.Cmb_Informa_Valor_Unitario_Frete_Pedido_Web.Location = New System.Drawing.Point(311, 42)
        Me.Cmb_Informa_Valor_Unitario_Frete_Pedido_Web.Name = "Cmb_Informa_Valor_Unitario_Frete_Pedido_Web"
        Me.Cmb_Informa_Valor_Unitario_Frete_Pedido_Web.Size = New System.Drawing.Size(60, 21)
        Me.Cmb_Informa_Valor_Unitario_Frete_Pedido_Web.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(36, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(257, 13)
        Me.Label28.TabIndex = 288
        Me.Label28.Text = "Obrigatório Informar Observação no Item do Pedido"
        '
        'cmb_Obrigatorio_Informar_Obs_Web
        '
        Me.cmb_Obrigatorio_Informar_Obs_Web.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigatorio_Informar_Obs_Web.FormattingEnabled = True
        Me.cmb_Obrigatorio_Informar_Obs_Web.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigatorio_Informar_Obs_Web.Location = New System.Drawing.Point(311, 18)
        Me.cmb_Obrigatorio_Informar_Obs_Web.Name = "cmb_Obrigatorio_Informar_Obs_Web"
        Me.cmb_Obrigatorio_Informar_Obs_Web.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigatorio_Informar_Obs_Web.TabIndex = 0
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.lb_ProcessarImpostosApiEmpresarialServerAppDescritivo)
        Me.pnl_Principal.Controls.Add(Me.lb_ProcessarImpostosApiEmpresarialServerApp)
        Me.pnl_Principal.Controls.Add(Me.cmb_ProcessarImpostosApiEmpresarialServerApp)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.cmb_Adiantamento_Cliente)
        Me.pnl_Principal.Controls.Add(Me.lkb_Serie_NFS_NFSE)
        Me.pnl_Principal.Controls.Add(Me.lkb_Serie_NF_NFE)
        Me.pnl_Principal.Controls.Add(Me.lkb_Almoxarifado)
        Me.pnl_Principal.Controls.Add(Me.lkb_Moeda)
        Me.pnl_Principal.Controls.Add(Me.lkb_Empresa)
        Me.pnl_Principal.Controls.Add(Me.lkb_Filial)
        Me.pnl_Principal.Controls.Add(Me.lkb_Carteira)
        Me.pnl_Principal.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido)
        Me.pnl_Principal.Controls.Add(Me.Label69)
        Me.pnl_Principal.Controls.Add(Me.cmb_Obrigatorio_Informar_Transportador)
        Me.pnl_Principal.Controls.Add(Me.Label67)
        Me.pnl_Principal.Controls.Add(Me.cmb_Obrigatorio_Informar_Data_Entrega_Itens)
        Me.pnl_Principal.Controls.Add(Me.Label66)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gerar_Requisicao_Importar_Cotep1704)
        Me.pnl_Principal.Controls.Add(Me.Label65)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gerar_Regra_Observacoes_Automaticamente)
        Me.pnl_Principal.Controls.Add(Me.Label64)
        Me.pnl_Principal.Controls.Add(Me.Label63)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gerar_Parcelas_Impressao)
        Me.pnl_Principal.Controls.Add(Me.Label62)
        Me.pnl_Principal.Controls.Add(Me.cmb_Obriga_Nro_Ordem_Entrega)
        Me.pnl_Principal.Controls.Add(Me.Label61)
        Me.pnl_Principal.Controls.Add(Me.Label59)
        Me.pnl_Principal.Controls.Add(Me.Label60)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Melhor_Dia_Forma_Pagamento)
        Me.pnl_Principal.Controls.Add(Me.Label58)
        Me.pnl_Principal.Controls.Add(Me.cmb_Utiliza_Comando)
        Me.pnl_Principal.Controls.Add(Me.Label57)
        Me.pnl_Principal.Controls.Add(Me.cmb_Utiliza_Modelo)
        Me.pnl_Principal.Controls.Add(Me.txt_Tipo_Pedido)
        Me.pnl_Principal.Controls.Add(Me.btn_Tipo_Pedido)
        Me.pnl_Principal.Controls.Add(Me.lbl_Tipo_Pedido)
        Me.pnl_Principal.Controls.Add(Me.Label56)
        Me.pnl_Principal.Controls.Add(Me.Label55)
        Me.pnl_Principal.Controls.Add(Me.cmb_Obrigatorio_Informar_Tipo_Pedido)
        Me.pnl_Principal.Controls.Add(Me.Label53)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gerar_Saldo_Integral)
        Me.pnl_Principal.Controls.Add(Me.Label51)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gravar_OBS_Item_OP)
        Me.pnl_Principal.Controls.Add(Me.Label50)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido)
        Me.pnl_Principal.Controls.Add(Me.Label49)
        Me.pnl_Principal.Controls.Add(Me.cmb_Regra_Obs_Gerar_NF)
        Me.pnl_Principal.Controls.Add(Me.cmb_Faturamento_Rapido)
        Me.pnl_Principal.Controls.Add(Me.Label48)
        Me.pnl_Principal.Controls.Add(Me.lbl_Almoxarifado)
        Me.pnl_Principal.Controls.Add(Me.btn_Almoxarifado)
        Me.pnl_Principal.Controls.Add(Me.txt_Almoxarifado)
        Me.pnl_Principal.Controls.Add(Me.Label47)
        Me.pnl_Principal.Controls.Add(Me.cmb_Atualiza_Transportador_Montagem_Carga)
        Me.pnl_Principal.Controls.Add(Me.Label46)
        Me.pnl_Principal.Controls.Add(Me.cmb_Zerar_Desconto_Alterar_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.cmb_Permitir_Faturar_PD_OP_Pendente)
        Me.pnl_Principal.Controls.Add(Me.Label45)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exportar_Obs_Item)
        Me.pnl_Principal.Controls.Add(Me.Label44)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Vendas_APrazo)
        Me.pnl_Principal.Controls.Add(Me.Label52)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exibir_Consulta_Estoque_Lote)
        Me.pnl_Principal.Controls.Add(Me.Label43)
        Me.pnl_Principal.Controls.Add(Me.Label42)
        Me.pnl_Principal.Controls.Add(Me.Label41)
        Me.pnl_Principal.Controls.Add(Me.cmb_Adicionar_Email_Cliente_OBS_NF)
        Me.pnl_Principal.Controls.Add(Me.Label40)
        Me.pnl_Principal.Controls.Add(Me.cmb_Atualiza_Veiculo_Montagem_Carga)
        Me.pnl_Principal.Controls.Add(Me.Label38)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exportar_Cod_Pedido_OBS_NF)
        Me.pnl_Principal.Controls.Add(Me.Label37)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exportar_Parcelas_NF)
        Me.pnl_Principal.Controls.Add(Me.Label36)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Estoque_Outros_Pedidos)
        Me.pnl_Principal.Controls.Add(Me.Label35)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Saldo_Importacao_Parcial)
        Me.pnl_Principal.Controls.Add(Me.Label32)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exibir_Perdidos_Importacao)
        Me.pnl_Principal.Controls.Add(Me.Label31)
        Me.pnl_Principal.Controls.Add(Me.cmb_Parcelas_DtEntrega)
        Me.pnl_Principal.Controls.Add(Me.Label33)
        Me.pnl_Principal.Controls.Add(Me.Label34)
        Me.pnl_Principal.Controls.Add(Me.cmb_Atualiza_Valor_Venda_Carteira)
        Me.pnl_Principal.Controls.Add(Me.Label29)
        Me.pnl_Principal.Controls.Add(Me.cmb_Custo_Medio_Importar_Outras_NF)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.Label75)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cod)
        Me.pnl_Principal.Controls.Add(Me.txt_Tipo_Item_OP)
        Me.pnl_Principal.Controls.Add(Me.txt_Filial)
        Me.pnl_Principal.Controls.Add(Me.Label74)
        Me.pnl_Principal.Controls.Add(Me.Label27)
        Me.pnl_Principal.Controls.Add(Me.btn_Filial)
        Me.pnl_Principal.Controls.Add(Me.cmb_Permitir_Produto_Zerado)
        Me.pnl_Principal.Controls.Add(Me.lbl_Filial)
        Me.pnl_Principal.Controls.Add(Me.Label26)
        Me.pnl_Principal.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.cmb_Permitir_Servico_Zerado)
        Me.pnl_Principal.Controls.Add(Me.btn_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label25)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exportar_OBS_Ordem_Producao)
        Me.pnl_Principal.Controls.Add(Me.txt_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label23)
        Me.pnl_Principal.Controls.Add(Me.btn_Carteira)
        Me.pnl_Principal.Controls.Add(Me.cmb_Agrupar_Produtos)
        Me.pnl_Principal.Controls.Add(Me.lbl_Carteira)
        Me.pnl_Principal.Controls.Add(Me.Label22)
        Me.pnl_Principal.Controls.Add(Me.Label21)
        Me.pnl_Principal.Controls.Add(Me.txt_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.cmb_Atualiza_Valor_Venda_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.txt_Carteira)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.btn_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.cmb_Finaliza_OS)
        Me.pnl_Principal.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.Label19)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exibir_Dados_Estoque)
        Me.pnl_Principal.Controls.Add(Me.txt_Moeda)
        Me.pnl_Principal.Controls.Add(Me.Label18)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exibir_Itens_Pesquisa)
        Me.pnl_Principal.Controls.Add(Me.btn_Moeda)
        Me.pnl_Principal.Controls.Add(Me.txt_NrRegistros_Ultimas_Vendas_Pedidos)
        Me.pnl_Principal.Controls.Add(Me.lbl_Moeda)
        Me.pnl_Principal.Controls.Add(Me.Label54)
        Me.pnl_Principal.Controls.Add(Me.txt_Frete)
        Me.pnl_Principal.Controls.Add(Me.txt_Serie_Padrao_NFS)
        Me.pnl_Principal.Controls.Add(Me.btn_Frete)
        Me.pnl_Principal.Controls.Add(Me.lbl_Frete)
        Me.pnl_Principal.Controls.Add(Me.lbl_Serie_Padrao_NFS)
        Me.pnl_Principal.Controls.Add(Me.btn_Serie_Padrao_NFS)
        Me.pnl_Principal.Controls.Add(Me.cmb_Abre_Pedidos)
        Me.pnl_Principal.Controls.Add(Me.txt_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.cmb_Metodo_VlUnitario)
        Me.pnl_Principal.Controls.Add(Me.lbl_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.cmb_Metodo_DescontoRateado)
        Me.pnl_Principal.Controls.Add(Me.Label85)
        Me.pnl_Principal.Controls.Add(Me.btn_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.cmb_Restricoes)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Controls.Add(Me.cmb_Ordem_Alfabetica)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gerar_Carteira_Obs_NF)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Estoque)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gerar_FrPagto_Obs_NF)
        Me.pnl_Principal.Controls.Add(Me.Label11)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.cmb_Enviar_Email)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gerar_Vendedor_Obs_NF)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Controls.Add(Me.cmb_Calcula_VlDesconto)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1083, 719)
        Me.pnl_Principal.TabIndex = 2
        '
        'lb_ProcessarImpostosApiEmpresarialServerAppDescritivo
        '
        Me.lb_ProcessarImpostosApiEmpresarialServerAppDescritivo.AutoSize = True
        Me.lb_ProcessarImpostosApiEmpresarialServerAppDescritivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ProcessarImpostosApiEmpresarialServerAppDescritivo.Location = New System.Drawing.Point(385, 1565)
        Me.lb_ProcessarImpostosApiEmpresarialServerAppDescritivo.Name = "lb_ProcessarImpostosApiEmpresarialServerAppDescritivo"
        Me.lb_ProcessarImpostosApiEmpresarialServerAppDescritivo.Size = New System.Drawing.Size(593, 13)
        Me.lb_ProcessarImpostosApiEmpresarialServerAppDescritivo.TabIndex = 1016
        Me.lb_ProcessarImpostosApiEmpresarialServerAppDescritivo.Tag = "tag_ProcessarImpostosApiEmpresarialServerApp"
        Me.lb_ProcessarImpostosApiEmpresarialServerAppDescritivo.Text = "[ Processa através do Servidor de Aplicação, os impostos dos Pedidos importados p" & _
    "ela Api Empresarial ]"
        '
        'lb_ProcessarImpostosApiEmpresarialServerApp
        '
        Me.lb_ProcessarImpostosApiEmpresarialServerApp.AutoSize = True
        Me.lb_ProcessarImpostosApiEmpresarialServerApp.Location = New System.Drawing.Point(84, 1565)
        Me.lb_ProcessarImpostosApiEmpresarialServerApp.Name = "lb_ProcessarImpostosApiEmpresarialServerApp"
        Me.lb_ProcessarImpostosApiEmpresarialServerApp.Size = New System.Drawing.Size(212, 13)
        Me.lb_ProcessarImpostosApiEmpresarialServerApp.TabIndex = 1015
        Me.lb_ProcessarImpostosApiEmpresarialServerApp.Tag = "tag_ProcessarImpostosApiEmpresarialServerApp"
        Me.lb_ProcessarImpostosApiEmpresarialServerApp.Text = "Processar Impostos Pedido Api Empresarial"
        '
        'cmb_ProcessarImpostosApiEmpresarialServerApp
        '
        Me.cmb_ProcessarImpostosApiEmpresarialServerApp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ProcessarImpostosApiEmpresarialServerApp.FormattingEnabled = True
        Me.cmb_ProcessarImpostosApiEmpresarialServerApp.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ProcessarImpostosApiEmpresarialServerApp.Location = New System.Drawing.Point(319, 1562)
        Me.cmb_ProcessarImpostosApiEmpresarialServerApp.Name = "cmb_ProcessarImpostosApiEmpresarialServerApp"
        Me.cmb_ProcessarImpostosApiEmpresarialServerApp.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ProcessarImpostosApiEmpresarialServerApp.TabIndex = 1014
        Me.cmb_ProcessarImpostosApiEmpresarialServerApp.Tag = "tag_ProcessarImpostosApiEmpresarialServerApp"
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.gbIntegracaoEcommerce)
        Me.Panel1.Controls.Add(Me.gb_Restricoes)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 1593)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1066, 661)
        Me.Panel1.TabIndex = 1013
        '
        'GroupBox2
        '
        Me.GroupBox2.AutoSize = True
        Me.GroupBox2.Controls.Add(Me.Panel8)
        Me.GroupBox2.Controls.Add(Me.pnlRotinasIntegracaoAutomatizadaMercos)
        Me.GroupBox2.Controls.Add(Me.Panel7)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 331)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1066, 247)
        Me.GroupBox2.TabIndex = 1012
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Configurações Integração Mobile"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label84)
        Me.Panel8.Controls.Add(Me.cmbIntegrarGradeTributaria)
        Me.Panel8.Controls.Add(Me.cmbEnviaBloqueio)
        Me.Panel8.Controls.Add(Me.Label78)
        Me.Panel8.Controls.Add(Me.cmbIntegrarProdutoPorCodigoInteligente)
        Me.Panel8.Controls.Add(Me.Label86)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(3, 162)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1060, 82)
        Me.Panel8.TabIndex = 1045
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(168, 6)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(128, 13)
        Me.Label84.TabIndex = 1045
        Me.Label84.Tag = ""
        Me.Label84.Text = "Integrar Grade Tributária"
        '
        'cmbIntegrarGradeTributaria
        '
        Me.cmbIntegrarGradeTributaria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntegrarGradeTributaria.FormattingEnabled = True
        Me.cmbIntegrarGradeTributaria.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIntegrarGradeTributaria.Location = New System.Drawing.Point(311, 3)
        Me.cmbIntegrarGradeTributaria.Name = "cmbIntegrarGradeTributaria"
        Me.cmbIntegrarGradeTributaria.Size = New System.Drawing.Size(91, 21)
        Me.cmbIntegrarGradeTributaria.TabIndex = 1044
        Me.cmbIntegrarGradeTributaria.Tag = ""
        '
        'cmbEnviaBloqueio
        '
        Me.cmbEnviaBloqueio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEnviaBloqueio.FormattingEnabled = True
        Me.cmbEnviaBloqueio.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbEnviaBloqueio.Location = New System.Drawing.Point(311, 51)
        Me.cmbEnviaBloqueio.Name = "cmbEnviaBloqueio"
        Me.cmbEnviaBloqueio.Size = New System.Drawing.Size(91, 21)
        Me.cmbEnviaBloqueio.TabIndex = 1042
        Me.cmbEnviaBloqueio.Tag = ""
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(120, 30)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(176, 13)
        Me.Label78.TabIndex = 1036
        Me.Label78.Tag = ""
        Me.Label78.Text = "Integrar Prod. por Cod. Inteligente"
        '
        'cmbIntegrarProdutoPorCodigoInteligente
        '
        Me.cmbIntegrarProdutoPorCodigoInteligente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntegrarProdutoPorCodigoInteligente.FormattingEnabled = True
        Me.cmbIntegrarProdutoPorCodigoInteligente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIntegrarProdutoPorCodigoInteligente.Location = New System.Drawing.Point(311, 27)
        Me.cmbIntegrarProdutoPorCodigoInteligente.Name = "cmbIntegrarProdutoPorCodigoInteligente"
        Me.cmbIntegrarProdutoPorCodigoInteligente.Size = New System.Drawing.Size(91, 21)
        Me.cmbIntegrarProdutoPorCodigoInteligente.TabIndex = 1035
        Me.cmbIntegrarProdutoPorCodigoInteligente.Tag = ""
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(108, 54)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(188, 13)
        Me.Label86.TabIndex = 1043
        Me.Label86.Tag = ""
        Me.Label86.Text = "Integrar Motivo de Bloqueio - Clientes"
        '
        'pnlRotinasIntegracaoAutomatizadaMercos
        '
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Controls.Add(Me.Label77)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Controls.Add(Me.cbIntegrarEstoqueMercos)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Controls.Add(Me.cbIntegrarNotasFiscaisMercos)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Controls.Add(Me.cbIntegrarPedidosMercos)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Controls.Add(Me.cbIntegrarFinanceiroMercos)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Controls.Add(Me.cbExportarClientesMercos)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Controls.Add(Me.cbIntegrarPromocoesMercos)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Controls.Add(Me.cbImportarClientesMercos)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Controls.Add(Me.cbIntegrarProdutosMercos)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Location = New System.Drawing.Point(3, 115)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Name = "pnlRotinasIntegracaoAutomatizadaMercos"
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Size = New System.Drawing.Size(1060, 47)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.TabIndex = 1037
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(114, 5)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(175, 13)
        Me.Label77.TabIndex = 1040
        Me.Label77.Tag = ""
        Me.Label77.Text = "Rotinas - Integração Automatizada"
        '
        'cbIntegrarEstoqueMercos
        '
        Me.cbIntegrarEstoqueMercos.AutoSize = True
        Me.cbIntegrarEstoqueMercos.Location = New System.Drawing.Point(575, 25)
        Me.cbIntegrarEstoqueMercos.Name = "cbIntegrarEstoqueMercos"
        Me.cbIntegrarEstoqueMercos.Size = New System.Drawing.Size(65, 17)
        Me.cbIntegrarEstoqueMercos.TabIndex = 9
        Me.cbIntegrarEstoqueMercos.Text = "Estoque"
        Me.cbIntegrarEstoqueMercos.UseVisualStyleBackColor = True
        '
        'cbIntegrarNotasFiscaisMercos
        '
        Me.cbIntegrarNotasFiscaisMercos.AutoSize = True
        Me.cbIntegrarNotasFiscaisMercos.Location = New System.Drawing.Point(675, 25)
        Me.cbIntegrarNotasFiscaisMercos.Name = "cbIntegrarNotasFiscaisMercos"
        Me.cbIntegrarNotasFiscaisMercos.Size = New System.Drawing.Size(88, 17)
        Me.cbIntegrarNotasFiscaisMercos.TabIndex = 8
        Me.cbIntegrarNotasFiscaisMercos.Text = "Notas Fiscais"
        Me.cbIntegrarNotasFiscaisMercos.UseVisualStyleBackColor = True
        '
        'cbIntegrarPedidosMercos
        '
        Me.cbIntegrarPedidosMercos.AutoSize = True
        Me.cbIntegrarPedidosMercos.Location = New System.Drawing.Point(675, 4)
        Me.cbIntegrarPedidosMercos.Name = "cbIntegrarPedidosMercos"
        Me.cbIntegrarPedidosMercos.Size = New System.Drawing.Size(63, 17)
        Me.cbIntegrarPedidosMercos.TabIndex = 7
        Me.cbIntegrarPedidosMercos.Text = "Pedidos"
        Me.cbIntegrarPedidosMercos.UseVisualStyleBackColor = True
        '
        'cbIntegrarFinanceiroMercos
        '
        Me.cbIntegrarFinanceiroMercos.AutoSize = True
        Me.cbIntegrarFinanceiroMercos.Location = New System.Drawing.Point(575, 5)
        Me.cbIntegrarFinanceiroMercos.Name = "cbIntegrarFinanceiroMercos"
        Me.cbIntegrarFinanceiroMercos.Size = New System.Drawing.Size(75, 17)
        Me.cbIntegrarFinanceiroMercos.TabIndex = 6
        Me.cbIntegrarFinanceiroMercos.Text = "Financeiro"
        Me.cbIntegrarFinanceiroMercos.UseVisualStyleBackColor = True
        '
        'cbExportarClientesMercos
        '
        Me.cbExportarClientesMercos.AutoSize = True
        Me.cbExportarClientesMercos.Location = New System.Drawing.Point(437, 25)
        Me.cbExportarClientesMercos.Name = "cbExportarClientesMercos"
        Me.cbExportarClientesMercos.Size = New System.Drawing.Size(109, 17)
        Me.cbExportarClientesMercos.TabIndex = 5
        Me.cbExportarClientesMercos.Text = "Exportar Clientes"
        Me.cbExportarClientesMercos.UseVisualStyleBackColor = True
        '
        'cbIntegrarPromocoesMercos
        '
        Me.cbIntegrarPromocoesMercos.AutoSize = True
        Me.cbIntegrarPromocoesMercos.Location = New System.Drawing.Point(312, 25)
        Me.cbIntegrarPromocoesMercos.Name = "cbIntegrarPromocoesMercos"
        Me.cbIntegrarPromocoesMercos.Size = New System.Drawing.Size(78, 17)
        Me.cbIntegrarPromocoesMercos.TabIndex = 4
        Me.cbIntegrarPromocoesMercos.Text = "Promoções"
        Me.cbIntegrarPromocoesMercos.UseVisualStyleBackColor = True
        '
        'cbImportarClientesMercos
        '
        Me.cbImportarClientesMercos.AutoSize = True
        Me.cbImportarClientesMercos.Location = New System.Drawing.Point(437, 5)
        Me.cbImportarClientesMercos.Name = "cbImportarClientesMercos"
        Me.cbImportarClientesMercos.Size = New System.Drawing.Size(109, 17)
        Me.cbImportarClientesMercos.TabIndex = 2
        Me.cbImportarClientesMercos.Text = "Importar Clientes"
        Me.cbImportarClientesMercos.UseVisualStyleBackColor = True
        '
        'cbIntegrarProdutosMercos
        '
        Me.cbIntegrarProdutosMercos.AutoSize = True
        Me.cbIntegrarProdutosMercos.Location = New System.Drawing.Point(312, 5)
        Me.cbIntegrarProdutosMercos.Name = "cbIntegrarProdutosMercos"
        Me.cbIntegrarProdutosMercos.Size = New System.Drawing.Size(69, 17)
        Me.cbIntegrarProdutosMercos.TabIndex = 0
        Me.cbIntegrarProdutosMercos.Text = "Produtos"
        Me.cbIntegrarProdutosMercos.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.cmbIntegracaoAutomatizada)
        Me.Panel7.Controls.Add(Me.Label72)
        Me.Panel7.Controls.Add(Me.txtMobileChaveAplicacao)
        Me.Panel7.Controls.Add(Me.Label71)
        Me.Panel7.Controls.Add(Me.txtMobileChaveEmpresa)
        Me.Panel7.Controls.Add(Me.Label80)
        Me.Panel7.Controls.Add(Me.cmbAmbienteIntegracaoMobile)
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Controls.Add(Me.cmbIntegracaoAutomatizadaTempo)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(3, 17)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1060, 98)
        Me.Panel7.TabIndex = 1044
        '
        'cmbIntegracaoAutomatizada
        '
        Me.cmbIntegracaoAutomatizada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntegracaoAutomatizada.FormattingEnabled = True
        Me.cmbIntegracaoAutomatizada.Items.AddRange(New Object() {"Não", "Diária", "Intervalo"})
        Me.cmbIntegracaoAutomatizada.Location = New System.Drawing.Point(311, 74)
        Me.cmbIntegracaoAutomatizada.Name = "cmbIntegracaoAutomatizada"
        Me.cmbIntegracaoAutomatizada.Size = New System.Drawing.Size(91, 21)
        Me.cmbIntegracaoAutomatizada.TabIndex = 1030
        Me.cmbIntegracaoAutomatizada.Tag = ""
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(203, 52)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(86, 13)
        Me.Label72.TabIndex = 1028
        Me.Label72.Tag = "tag_integracao_mobile"
        Me.Label72.Text = "Chave Aplicação"
        '
        'txtMobileChaveAplicacao
        '
        Me.txtMobileChaveAplicacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobileChaveAplicacao.Location = New System.Drawing.Point(311, 49)
        Me.txtMobileChaveAplicacao.MaxLength = 60
        Me.txtMobileChaveAplicacao.Name = "txtMobileChaveAplicacao"
        Me.txtMobileChaveAplicacao.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMobileChaveAplicacao.Size = New System.Drawing.Size(259, 21)
        Me.txtMobileChaveAplicacao.TabIndex = 1025
        Me.txtMobileChaveAplicacao.Tag = "tag_integracao_mobile"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(207, 28)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(82, 13)
        Me.Label71.TabIndex = 1029
        Me.Label71.Tag = "tag_integracao_mobile"
        Me.Label71.Text = "Chave Empresa"
        '
        'txtMobileChaveEmpresa
        '
        Me.txtMobileChaveEmpresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobileChaveEmpresa.Location = New System.Drawing.Point(311, 25)
        Me.txtMobileChaveEmpresa.MaxLength = 60
        Me.txtMobileChaveEmpresa.Name = "txtMobileChaveEmpresa"
        Me.txtMobileChaveEmpresa.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMobileChaveEmpresa.Size = New System.Drawing.Size(259, 21)
        Me.txtMobileChaveEmpresa.TabIndex = 1026
        Me.txtMobileChaveEmpresa.Tag = "tag_integracao_mobile"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(236, 4)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(52, 13)
        Me.Label80.TabIndex = 425
        Me.Label80.Tag = ""
        Me.Label80.Text = "Ambiente"
        '
        'cmbAmbienteIntegracaoMobile
        '
        Me.cmbAmbienteIntegracaoMobile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAmbienteIntegracaoMobile.FormattingEnabled = True
        Me.cmbAmbienteIntegracaoMobile.Items.AddRange(New Object() {"Homologação", "Produção"})
        Me.cmbAmbienteIntegracaoMobile.Location = New System.Drawing.Point(311, 1)
        Me.cmbAmbienteIntegracaoMobile.Name = "cmbAmbienteIntegracaoMobile"
        Me.cmbAmbienteIntegracaoMobile.Size = New System.Drawing.Size(91, 21)
        Me.cmbAmbienteIntegracaoMobile.TabIndex = 73
        Me.cmbAmbienteIntegracaoMobile.Tag = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(160, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(129, 13)
        Me.Label2.TabIndex = 1031
        Me.Label2.Tag = ""
        Me.Label2.Text = "Integração Automatizada"
        '
        'cmbIntegracaoAutomatizadaTempo
        '
        Me.cmbIntegracaoAutomatizadaTempo.Enabled = False
        Me.cmbIntegracaoAutomatizadaTempo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIntegracaoAutomatizadaTempo.Location = New System.Drawing.Point(407, 74)
        Me.cmbIntegracaoAutomatizadaTempo.MaxLength = 60
        Me.cmbIntegracaoAutomatizadaTempo.Name = "cmbIntegracaoAutomatizadaTempo"
        Me.cmbIntegracaoAutomatizadaTempo.Size = New System.Drawing.Size(163, 21)
        Me.cmbIntegracaoAutomatizadaTempo.TabIndex = 1032
        Me.cmbIntegracaoAutomatizadaTempo.Tag = "tag_integracao_automatizada_tempo"
        '
        'gbIntegracaoEcommerce
        '
        Me.gbIntegracaoEcommerce.AutoSize = True
        Me.gbIntegracaoEcommerce.Controls.Add(Me.Panel6)
        Me.gbIntegracaoEcommerce.Controls.Add(Me.pnlImportarPedidosStatusEspecifico)
        Me.gbIntegracaoEcommerce.Controls.Add(Me.pnlUsuarioIntegracao)
        Me.gbIntegracaoEcommerce.Controls.Add(Me.pnlSenhaUsuarioIntegracao)
        Me.gbIntegracaoEcommerce.Controls.Add(Me.pnlChaveApiNota)
        Me.gbIntegracaoEcommerce.Controls.Add(Me.pnlVendedorPadraoPluggTo)
        Me.gbIntegracaoEcommerce.Controls.Add(Me.pnlEntidadeIntermediadora)
        Me.gbIntegracaoEcommerce.Controls.Add(Me.pnlChaveAplicacao)
        Me.gbIntegracaoEcommerce.Controls.Add(Me.pnlChaveApi)
        Me.gbIntegracaoEcommerce.Controls.Add(Me.pnlPlataformaIntegracao)
        Me.gbIntegracaoEcommerce.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbIntegracaoEcommerce.Location = New System.Drawing.Point(0, 69)
        Me.gbIntegracaoEcommerce.Name = "gbIntegracaoEcommerce"
        Me.gbIntegracaoEcommerce.Size = New System.Drawing.Size(1066, 262)
        Me.gbIntegracaoEcommerce.TabIndex = 426
        Me.gbIntegracaoEcommerce.TabStop = False
        Me.gbIntegracaoEcommerce.Text = "Configurações de Integração"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.labIntervalo)
        Me.Panel6.Controls.Add(Me.cmbIntervalo)
        Me.Panel6.Controls.Add(Me.Label83)
        Me.Panel6.Controls.Add(Me.cmbTipoIntegracao)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(3, 235)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1060, 24)
        Me.Panel6.TabIndex = 1045
        '
        'labIntervalo
        '
        Me.labIntervalo.AutoSize = True
        Me.labIntervalo.Location = New System.Drawing.Point(451, 4)
        Me.labIntervalo.Name = "labIntervalo"
        Me.labIntervalo.Size = New System.Drawing.Size(51, 13)
        Me.labIntervalo.TabIndex = 1037
        Me.labIntervalo.Text = "Intervalo"
        '
        'cmbIntervalo
        '
        Me.cmbIntervalo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntervalo.FormattingEnabled = True
        Me.cmbIntervalo.Items.AddRange(New Object() {"30m", "1h", "3h", "6h", "12h"})
        Me.cmbIntervalo.Location = New System.Drawing.Point(505, 1)
        Me.cmbIntervalo.Name = "cmbIntervalo"
        Me.cmbIntervalo.Size = New System.Drawing.Size(62, 21)
        Me.cmbIntervalo.TabIndex = 1036
        Me.cmbIntervalo.Tag = "tag_Adiantamento_Cliente"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(187, 4)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(98, 13)
        Me.Label83.TabIndex = 1035
        Me.Label83.Text = "Tipo de Integração"
        '
        'cmbTipoIntegracao
        '
        Me.cmbTipoIntegracao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoIntegracao.FormattingEnabled = True
        Me.cmbTipoIntegracao.Items.AddRange(New Object() {"Somente Manual", "Automatica"})
        Me.cmbTipoIntegracao.Location = New System.Drawing.Point(308, 0)
        Me.cmbTipoIntegracao.Name = "cmbTipoIntegracao"
        Me.cmbTipoIntegracao.Size = New System.Drawing.Size(126, 21)
        Me.cmbTipoIntegracao.TabIndex = 1034
        Me.cmbTipoIntegracao.Tag = "tag_Adiantamento_Cliente"
        '
        'pnlImportarPedidosStatusEspecifico
        '
        Me.pnlImportarPedidosStatusEspecifico.Controls.Add(Me.Panel3)
        Me.pnlImportarPedidosStatusEspecifico.Controls.Add(Me.Label76)
        Me.pnlImportarPedidosStatusEspecifico.Controls.Add(Me.cmbImportarPedidosStatusEspecifico)
        Me.pnlImportarPedidosStatusEspecifico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlImportarPedidosStatusEspecifico.Location = New System.Drawing.Point(3, 211)
        Me.pnlImportarPedidosStatusEspecifico.Name = "pnlImportarPedidosStatusEspecifico"
        Me.pnlImportarPedidosStatusEspecifico.Size = New System.Drawing.Size(1060, 24)
        Me.pnlImportarPedidosStatusEspecifico.TabIndex = 1043
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.Label79)
        Me.Panel3.Controls.Add(Me.ComboBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1060, 24)
        Me.Panel3.TabIndex = 1044
        Me.Panel3.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label82)
        Me.Panel5.Controls.Add(Me.ComboBox2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1060, 24)
        Me.Panel5.TabIndex = 1045
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(103, 6)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(182, 13)
        Me.Label82.TabIndex = 1038
        Me.Label82.Tag = "tag_ImportarPedidosComStatus"
        Me.Label82.Text = "Importar apenas pedidos com status"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"Todos", "Aguardando Pagamento", "Pagamento EmAnalise", "Pedido Pago", "Pagamento Em Disputa", "Pagamento Devolvido", "Pedido Cancelado", "Pedido Efetuado", "Pedido Enviado", "Pedido Pronto Para Retirada", "Pedido Entregue", "Pedido Em Separacao", "Pagamento Em Chargeback", "Em Producao"})
        Me.ComboBox2.Location = New System.Drawing.Point(308, 2)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(175, 21)
        Me.ComboBox2.TabIndex = 1037
        Me.ComboBox2.Tag = "tag_PlataformaIntegracao"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(103, 6)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(182, 13)
        Me.Label79.TabIndex = 1038
        Me.Label79.Tag = "tag_ImportarPedidosComStatus"
        Me.Label79.Text = "Importar apenas pedidos com status"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Todos", "Aguardando Pagamento", "Pagamento EmAnalise", "Pedido Pago", "Pagamento Em Disputa", "Pagamento Devolvido", "Pedido Cancelado", "Pedido Efetuado", "Pedido Enviado", "Pedido Pronto Para Retirada", "Pedido Entregue", "Pedido Em Separacao", "Pagamento Em Chargeback", "Em Producao"})
        Me.ComboBox1.Location = New System.Drawing.Point(308, 2)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(175, 21)
        Me.ComboBox1.TabIndex = 1037
        Me.ComboBox1.Tag = "tag_PlataformaIntegracao"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(103, 6)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(182, 13)
        Me.Label76.TabIndex = 1038
        Me.Label76.Tag = "tag_ImportarPedidosComStatus"
        Me.Label76.Text = "Importar apenas pedidos com status"
        '
        'cmbImportarPedidosStatusEspecifico
        '
        Me.cmbImportarPedidosStatusEspecifico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbImportarPedidosStatusEspecifico.FormattingEnabled = True
        Me.cmbImportarPedidosStatusEspecifico.Items.AddRange(New Object() {"Todos", "Aguardando Pagamento", "Pagamento EmAnalise", "Pedido Pago", "Pagamento Em Disputa", "Pagamento Devolvido", "Pedido Cancelado", "Pedido Efetuado", "Pedido Enviado", "Pedido Pronto Para Retirada", "Pedido Entregue", "Pedido Em Separacao", "Pagamento Em Chargeback", "Em Producao"})
        Me.cmbImportarPedidosStatusEspecifico.Location = New System.Drawing.Point(308, 2)
        Me.cmbImportarPedidosStatusEspecifico.Name = "cmbImportarPedidosStatusEspecifico"
        Me.cmbImportarPedidosStatusEspecifico.Size = New System.Drawing.Size(175, 21)
        Me.cmbImportarPedidosStatusEspecifico.TabIndex = 1037
        Me.cmbImportarPedidosStatusEspecifico.Tag = "tag_PlataformaIntegracao"
        '
        'pnlUsuarioIntegracao
        '
        Me.pnlUsuarioIntegracao.Controls.Add(Me.Panel2)
        Me.pnlUsuarioIntegracao.Controls.Add(Me.Label_2)
        Me.pnlUsuarioIntegracao.Controls.Add(Me.txtSenhaPlugTo)
        Me.pnlUsuarioIntegracao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUsuarioIntegracao.Location = New System.Drawing.Point(3, 185)
        Me.pnlUsuarioIntegracao.Name = "pnlUsuarioIntegracao"
        Me.pnlUsuarioIntegracao.Size = New System.Drawing.Size(1060, 26)
        Me.pnlUsuarioIntegracao.TabIndex = 1039
        Me.pnlUsuarioIntegracao.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label73)
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1060, 24)
        Me.Panel2.TabIndex = 1040
        Me.Panel2.Visible = False
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(248, 4)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(37, 13)
        Me.Label73.TabIndex = 1029
        Me.Label73.Tag = "tag_Senha_PlugTo"
        Me.Label73.Text = "Senha"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(308, 1)
        Me.TextBox1.MaxLength = 250
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox1.Size = New System.Drawing.Size(259, 21)
        Me.TextBox1.TabIndex = 1035
        Me.TextBox1.Tag = "tag_Senha_PlugTo"
        '
        'Label_2
        '
        Me.Label_2.AutoSize = True
        Me.Label_2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_2.Location = New System.Drawing.Point(248, 4)
        Me.Label_2.Name = "Label_2"
        Me.Label_2.Size = New System.Drawing.Size(37, 13)
        Me.Label_2.TabIndex = 1029
        Me.Label_2.Tag = "tag_Senha_PlugTo"
        Me.Label_2.Text = "Senha"
        '
        'txtSenhaPlugTo
        '
        Me.txtSenhaPlugTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSenhaPlugTo.Location = New System.Drawing.Point(308, 1)
        Me.txtSenhaPlugTo.MaxLength = 250
        Me.txtSenhaPlugTo.Name = "txtSenhaPlugTo"
        Me.txtSenhaPlugTo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSenhaPlugTo.Size = New System.Drawing.Size(259, 21)
        Me.txtSenhaPlugTo.TabIndex = 1035
        Me.txtSenhaPlugTo.Tag = "tag_Senha_PlugTo"
        '
        'pnlSenhaUsuarioIntegracao
        '
        Me.pnlSenhaUsuarioIntegracao.Controls.Add(Me.txtUsuarioPlugTo)
        Me.pnlSenhaUsuarioIntegracao.Controls.Add(Me.Label_1)
        Me.pnlSenhaUsuarioIntegracao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSenhaUsuarioIntegracao.Location = New System.Drawing.Point(3, 161)
        Me.pnlSenhaUsuarioIntegracao.Name = "pnlSenhaUsuarioIntegracao"
        Me.pnlSenhaUsuarioIntegracao.Size = New System.Drawing.Size(1060, 24)
        Me.pnlSenhaUsuarioIntegracao.TabIndex = 1042
        Me.pnlSenhaUsuarioIntegracao.Visible = False
        '
        'txtUsuarioPlugTo
        '
        Me.txtUsuarioPlugTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsuarioPlugTo.Location = New System.Drawing.Point(308, 1)
        Me.txtUsuarioPlugTo.MaxLength = 250
        Me.txtUsuarioPlugTo.Name = "txtUsuarioPlugTo"
        Me.txtUsuarioPlugTo.Size = New System.Drawing.Size(259, 21)
        Me.txtUsuarioPlugTo.TabIndex = 1036
        Me.txtUsuarioPlugTo.Tag = "tag_Usuario_PlugTo"
        '
        'Label_1
        '
        Me.Label_1.AutoSize = True
        Me.Label_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_1.Location = New System.Drawing.Point(244, 4)
        Me.Label_1.Name = "Label_1"
        Me.Label_1.Size = New System.Drawing.Size(43, 13)
        Me.Label_1.TabIndex = 1028
        Me.Label_1.Tag = "tag_Usuario_PlugTo"
        Me.Label_1.Text = "Usuário"
        '
        'pnlChaveApiNota
        '
        Me.pnlChaveApiNota.Controls.Add(Me.txtChaveApiNota)
        Me.pnlChaveApiNota.Controls.Add(Me.Label17)
        Me.pnlChaveApiNota.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlChaveApiNota.Location = New System.Drawing.Point(3, 137)
        Me.pnlChaveApiNota.Name = "pnlChaveApiNota"
        Me.pnlChaveApiNota.Size = New System.Drawing.Size(1060, 24)
        Me.pnlChaveApiNota.TabIndex = 1042
        '
        'txtChaveApiNota
        '
        Me.txtChaveApiNota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChaveApiNota.Location = New System.Drawing.Point(308, 2)
        Me.txtChaveApiNota.MaxLength = 40
        Me.txtChaveApiNota.Name = "txtChaveApiNota"
        Me.txtChaveApiNota.Size = New System.Drawing.Size(259, 21)
        Me.txtChaveApiNota.TabIndex = 1027
        Me.txtChaveApiNota.Tag = "tag_Tipo_Pedido"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(190, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(97, 13)
        Me.Label17.TabIndex = 1030
        Me.Label17.Tag = "tag_Tipo_Pedido"
        Me.Label17.Text = "Chave de Api Nota"
        '
        'pnlVendedorPadraoPluggTo
        '
        Me.pnlVendedorPadraoPluggTo.Controls.Add(Me.txtVendedorPadraoPluggTo)
        Me.pnlVendedorPadraoPluggTo.Controls.Add(Me.Label70)
        Me.pnlVendedorPadraoPluggTo.Controls.Add(Me.lbl_vendedorPadrao)
        Me.pnlVendedorPadraoPluggTo.Controls.Add(Me.btnVendedorPadraoPluggTo)
        Me.pnlVendedorPadraoPluggTo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVendedorPadraoPluggTo.Location = New System.Drawing.Point(3, 113)
        Me.pnlVendedorPadraoPluggTo.Name = "pnlVendedorPadraoPluggTo"
        Me.pnlVendedorPadraoPluggTo.Size = New System.Drawing.Size(1060, 24)
        Me.pnlVendedorPadraoPluggTo.TabIndex = 1039
        '
        'txtVendedorPadraoPluggTo
        '
        Me.txtVendedorPadraoPluggTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVendedorPadraoPluggTo.Location = New System.Drawing.Point(308, 2)
        Me.txtVendedorPadraoPluggTo.MaxLength = 9
        Me.txtVendedorPadraoPluggTo.Name = "txtVendedorPadraoPluggTo"
        Me.txtVendedorPadraoPluggTo.Size = New System.Drawing.Size(60, 21)
        Me.txtVendedorPadraoPluggTo.TabIndex = 1037
        Me.txtVendedorPadraoPluggTo.Tag = "tag_vendedorPadrao"
        Me.txtVendedorPadraoPluggTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(198, 6)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(90, 13)
        Me.Label70.TabIndex = 1040
        Me.Label70.Tag = "tag_VendedorPadrao"
        Me.Label70.Text = "Vendedor Padrão"
        '
        'lbl_vendedorPadrao
        '
        Me.lbl_vendedorPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_vendedorPadrao.Location = New System.Drawing.Point(393, 6)
        Me.lbl_vendedorPadrao.Name = "lbl_vendedorPadrao"
        Me.lbl_vendedorPadrao.Size = New System.Drawing.Size(200, 13)
        Me.lbl_vendedorPadrao.TabIndex = 1039
        Me.lbl_vendedorPadrao.Text = "VENDEDOR PADRÃO"
        '
        'btnVendedorPadraoPluggTo
        '
        Me.btnVendedorPadraoPluggTo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVendedorPadraoPluggTo.Location = New System.Drawing.Point(368, 1)
        Me.btnVendedorPadraoPluggTo.Name = "btnVendedorPadraoPluggTo"
        Me.btnVendedorPadraoPluggTo.Size = New System.Drawing.Size(25, 23)
        Me.btnVendedorPadraoPluggTo.TabIndex = 1038
        Me.btnVendedorPadraoPluggTo.TabStop = False
        Me.btnVendedorPadraoPluggTo.Tag = "tag_vendedorPadrao"
        Me.btnVendedorPadraoPluggTo.Text = "..."
        Me.btnVendedorPadraoPluggTo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnVendedorPadraoPluggTo.UseVisualStyleBackColor = True
        '
        'pnlEntidadeIntermediadora
        '
        Me.pnlEntidadeIntermediadora.Controls.Add(Me.txtEntidadeIntermediadora)
        Me.pnlEntidadeIntermediadora.Controls.Add(Me.Labal45)
        Me.pnlEntidadeIntermediadora.Controls.Add(Me.lbl_entidade_Intermediadora)
        Me.pnlEntidadeIntermediadora.Controls.Add(Me.btnEntidadeIntermediadora)
        Me.pnlEntidadeIntermediadora.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEntidadeIntermediadora.Location = New System.Drawing.Point(3, 89)
        Me.pnlEntidadeIntermediadora.Name = "pnlEntidadeIntermediadora"
        Me.pnlEntidadeIntermediadora.Size = New System.Drawing.Size(1060, 24)
        Me.pnlEntidadeIntermediadora.TabIndex = 1039
        '
        'txtEntidadeIntermediadora
        '
        Me.txtEntidadeIntermediadora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntidadeIntermediadora.Location = New System.Drawing.Point(308, 1)
        Me.txtEntidadeIntermediadora.MaxLength = 9
        Me.txtEntidadeIntermediadora.Name = "txtEntidadeIntermediadora"
        Me.txtEntidadeIntermediadora.Size = New System.Drawing.Size(60, 21)
        Me.txtEntidadeIntermediadora.TabIndex = 1033
        Me.txtEntidadeIntermediadora.Tag = "tag_Tipo_Pedido"
        Me.txtEntidadeIntermediadora.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Labal45
        '
        Me.Labal45.AutoSize = True
        Me.Labal45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labal45.Location = New System.Drawing.Point(160, 6)
        Me.Labal45.Name = "Labal45"
        Me.Labal45.Size = New System.Drawing.Size(126, 13)
        Me.Labal45.TabIndex = 1036
        Me.Labal45.Tag = "tag_Intermediadora"
        Me.Labal45.Text = "Entidade Intermediadora"
        '
        'lbl_entidade_Intermediadora
        '
        Me.lbl_entidade_Intermediadora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_entidade_Intermediadora.Location = New System.Drawing.Point(393, 5)
        Me.lbl_entidade_Intermediadora.Name = "lbl_entidade_Intermediadora"
        Me.lbl_entidade_Intermediadora.Size = New System.Drawing.Size(200, 13)
        Me.lbl_entidade_Intermediadora.TabIndex = 1035
        Me.lbl_entidade_Intermediadora.Text = "ENTIDADE INTERMEDIADORA"
        '
        'btnEntidadeIntermediadora
        '
        Me.btnEntidadeIntermediadora.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEntidadeIntermediadora.Location = New System.Drawing.Point(368, 0)
        Me.btnEntidadeIntermediadora.Name = "btnEntidadeIntermediadora"
        Me.btnEntidadeIntermediadora.Size = New System.Drawing.Size(25, 23)
        Me.btnEntidadeIntermediadora.TabIndex = 1034
        Me.btnEntidadeIntermediadora.TabStop = False
        Me.btnEntidadeIntermediadora.Tag = "tag_Tipo_Pedido"
        Me.btnEntidadeIntermediadora.Text = "..."
        Me.btnEntidadeIntermediadora.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEntidadeIntermediadora.UseVisualStyleBackColor = True
        '
        'pnlChaveAplicacao
        '
        Me.pnlChaveAplicacao.Controls.Add(Me.txtChaveAplicacao)
        Me.pnlChaveAplicacao.Controls.Add(Me.Label15)
        Me.pnlChaveAplicacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlChaveAplicacao.Location = New System.Drawing.Point(3, 65)
        Me.pnlChaveAplicacao.Name = "pnlChaveAplicacao"
        Me.pnlChaveAplicacao.Size = New System.Drawing.Size(1060, 24)
        Me.pnlChaveAplicacao.TabIndex = 1041
        '
        'txtChaveAplicacao
        '
        Me.txtChaveAplicacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChaveAplicacao.Location = New System.Drawing.Point(308, 1)
        Me.txtChaveAplicacao.MaxLength = 40
        Me.txtChaveAplicacao.Name = "txtChaveAplicacao"
        Me.txtChaveAplicacao.Size = New System.Drawing.Size(259, 21)
        Me.txtChaveAplicacao.TabIndex = 1026
        Me.txtChaveAplicacao.Tag = "tag_Tipo_Pedido"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(185, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(101, 13)
        Me.Label15.TabIndex = 1029
        Me.Label15.Tag = "tag_Tipo_Pedido"
        Me.Label15.Text = "Chave de Aplicação"
        '
        'pnlChaveApi
        '
        Me.pnlChaveApi.Controls.Add(Me.Panel4)
        Me.pnlChaveApi.Controls.Add(Me.txtChaveApi)
        Me.pnlChaveApi.Controls.Add(Me.Label14)
        Me.pnlChaveApi.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlChaveApi.Location = New System.Drawing.Point(3, 41)
        Me.pnlChaveApi.Name = "pnlChaveApi"
        Me.pnlChaveApi.Size = New System.Drawing.Size(1060, 24)
        Me.pnlChaveApi.TabIndex = 1040
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TextBox2)
        Me.Panel4.Controls.Add(Me.Label81)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1060, 24)
        Me.Panel4.TabIndex = 1041
        Me.Panel4.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(308, 1)
        Me.TextBox2.MaxLength = 40
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(259, 21)
        Me.TextBox2.TabIndex = 1025
        Me.TextBox2.Tag = "tag_Tipo_Pedido"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(214, 4)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(71, 13)
        Me.Label81.TabIndex = 1028
        Me.Label81.Tag = "tag_Tipo_Pedido"
        Me.Label81.Text = "Chave de Api"
        '
        'txtChaveApi
        '
        Me.txtChaveApi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChaveApi.Location = New System.Drawing.Point(308, 1)
        Me.txtChaveApi.MaxLength = 40
        Me.txtChaveApi.Name = "txtChaveApi"
        Me.txtChaveApi.Size = New System.Drawing.Size(259, 21)
        Me.txtChaveApi.TabIndex = 1025
        Me.txtChaveApi.Tag = "tag_Tipo_Pedido"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(214, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 13)
        Me.Label14.TabIndex = 1028
        Me.Label14.Tag = "tag_Tipo_Pedido"
        Me.Label14.Text = "Chave de Api"
        '
        'pnlPlataformaIntegracao
        '
        Me.pnlPlataformaIntegracao.Controls.Add(Me.Label39)
        Me.pnlPlataformaIntegracao.Controls.Add(Me.cmbPlataformaIntegracao)
        Me.pnlPlataformaIntegracao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPlataformaIntegracao.Location = New System.Drawing.Point(3, 17)
        Me.pnlPlataformaIntegracao.Name = "pnlPlataformaIntegracao"
        Me.pnlPlataformaIntegracao.Size = New System.Drawing.Size(1060, 24)
        Me.pnlPlataformaIntegracao.TabIndex = 1040
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(157, 6)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(130, 13)
        Me.Label39.TabIndex = 1038
        Me.Label39.Tag = "tag_PlataformaIntegracao"
        Me.Label39.Text = "Plataforma de Integração"
        '
        'cmbPlataformaIntegracao
        '
        Me.cmbPlataformaIntegracao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlataformaIntegracao.FormattingEnabled = True
        Me.cmbPlataformaIntegracao.Items.AddRange(New Object() {"Nenhum", "Loja Integrada", "Plugg.To"})
        Me.cmbPlataformaIntegracao.Location = New System.Drawing.Point(308, 2)
        Me.cmbPlataformaIntegracao.Name = "cmbPlataformaIntegracao"
        Me.cmbPlataformaIntegracao.Size = New System.Drawing.Size(175, 21)
        Me.cmbPlataformaIntegracao.TabIndex = 1037
        Me.cmbPlataformaIntegracao.Tag = "tag_PlataformaIntegracao"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(385, 1542)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(484, 13)
        Me.Label6.TabIndex = 1011
        Me.Label6.Tag = "tag_Adiantamento_Cliente"
        Me.Label6.Text = "[ Irá Exibir Aviso do Cliente Que Possui Adiantamento e o Valor do Saldo  em Aber" & _
    "to ]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(157, 1542)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 13)
        Me.Label3.TabIndex = 1010
        Me.Label3.Tag = "tag_Exibir_Adiantamento_Cliente"
        Me.Label3.Text = "Exibir Adiantamento Cliente"
        '
        'cmb_Adiantamento_Cliente
        '
        Me.cmb_Adiantamento_Cliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Adiantamento_Cliente.FormattingEnabled = True
        Me.cmb_Adiantamento_Cliente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Adiantamento_Cliente.Location = New System.Drawing.Point(319, 1538)
        Me.cmb_Adiantamento_Cliente.Name = "cmb_Adiantamento_Cliente"
        Me.cmb_Adiantamento_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Adiantamento_Cliente.TabIndex = 75
        Me.cmb_Adiantamento_Cliente.Tag = "tag_Adiantamento_Cliente"
        '
        'lkb_Serie_NFS_NFSE
        '
        Me.lkb_Serie_NFS_NFSE.AutoSize = True
        Me.lkb_Serie_NFS_NFSE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Serie_NFS_NFSE.LinkColor = System.Drawing.Color.Black
        Me.lkb_Serie_NFS_NFSE.Location = New System.Drawing.Point(146, 199)
        Me.lkb_Serie_NFS_NFSE.Name = "lkb_Serie_NFS_NFSE"
        Me.lkb_Serie_NFS_NFSE.Size = New System.Drawing.Size(153, 13)
        Me.lkb_Serie_NFS_NFSE.TabIndex = 1008
        Me.lkb_Serie_NFS_NFSE.TabStop = True
        Me.lkb_Serie_NFS_NFSE.Tag = ""
        Me.lkb_Serie_NFS_NFSE.Text = "Série Padrão Gerar NFS/NFS-e"
        '
        'lkb_Serie_NF_NFE
        '
        Me.lkb_Serie_NF_NFE.AutoSize = True
        Me.lkb_Serie_NF_NFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Serie_NF_NFE.LinkColor = System.Drawing.Color.Black
        Me.lkb_Serie_NF_NFE.Location = New System.Drawing.Point(158, 175)
        Me.lkb_Serie_NF_NFE.Name = "lkb_Serie_NF_NFE"
        Me.lkb_Serie_NF_NFE.Size = New System.Drawing.Size(141, 13)
        Me.lkb_Serie_NF_NFE.TabIndex = 1007
        Me.lkb_Serie_NF_NFE.TabStop = True
        Me.lkb_Serie_NF_NFE.Tag = ""
        Me.lkb_Serie_NF_NFE.Text = "Série Padrão Gerar NF/NF-e"
        '
        'lkb_Almoxarifado
        '
        Me.lkb_Almoxarifado.AutoSize = True
        Me.lkb_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Almoxarifado.LinkColor = System.Drawing.Color.Black
        Me.lkb_Almoxarifado.Location = New System.Drawing.Point(192, 223)
        Me.lkb_Almoxarifado.Name = "lkb_Almoxarifado"
        Me.lkb_Almoxarifado.Size = New System.Drawing.Size(107, 13)
        Me.lkb_Almoxarifado.TabIndex = 1005
        Me.lkb_Almoxarifado.TabStop = True
        Me.lkb_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.lkb_Almoxarifado.Text = "Almoxarifado Padrão"
        '
        'lkb_Moeda
        '
        Me.lkb_Moeda.AutoSize = True
        Me.lkb_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Moeda.LinkColor = System.Drawing.Color.Black
        Me.lkb_Moeda.Location = New System.Drawing.Point(260, 127)
        Me.lkb_Moeda.Name = "lkb_Moeda"
        Me.lkb_Moeda.Size = New System.Drawing.Size(39, 13)
        Me.lkb_Moeda.TabIndex = 430
        Me.lkb_Moeda.TabStop = True
        Me.lkb_Moeda.Tag = ""
        Me.lkb_Moeda.Text = "Moeda"
        '
        'lkb_Empresa
        '
        Me.lkb_Empresa.AutoSize = True
        Me.lkb_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Empresa.LinkColor = System.Drawing.Color.Black
        Me.lkb_Empresa.Location = New System.Drawing.Point(243, 32)
        Me.lkb_Empresa.Name = "lkb_Empresa"
        Me.lkb_Empresa.Size = New System.Drawing.Size(56, 13)
        Me.lkb_Empresa.TabIndex = 429
        Me.lkb_Empresa.TabStop = True
        Me.lkb_Empresa.Text = "Empresa"
        '
        'lkb_Filial
        '
        Me.lkb_Filial.AutoSize = True
        Me.lkb_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Filial.LinkColor = System.Drawing.Color.Black
        Me.lkb_Filial.Location = New System.Drawing.Point(267, 55)
        Me.lkb_Filial.Name = "lkb_Filial"
        Me.lkb_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lkb_Filial.TabIndex = 428
        Me.lkb_Filial.TabStop = True
        Me.lkb_Filial.Text = "Filial"
        '
        'lkb_Carteira
        '
        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(246, 79)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(53, 13)
        Me.lkb_Carteira.TabIndex = 427
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Text = "Carteira"
        '
        'lkb_Forma_Pagamento
        '
        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(188, 102)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(111, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 426
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
        '
        'cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido
        '
        Me.cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido.FormattingEnabled = True
        Me.cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido.Location = New System.Drawing.Point(319, 1514)
        Me.cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido.Name = "cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido"
        Me.cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido.TabIndex = 74
        Me.cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido.Tag = "tag_Exibir_Estoque_Almoxarifado_Pedido_Rapido"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(84, 1518)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(212, 13)
        Me.Label69.TabIndex = 425
        Me.Label69.Tag = "tag_Exibir_Estoque_Almoxarifado_Pedido_Rapido"
        Me.Label69.Text = "Exibir Estoque Almoxarifado Pedido Rápido"
        '
        'cmb_Obrigatorio_Informar_Transportador
        '
        Me.cmb_Obrigatorio_Informar_Transportador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigatorio_Informar_Transportador.FormattingEnabled = True
        Me.cmb_Obrigatorio_Informar_Transportador.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigatorio_Informar_Transportador.Location = New System.Drawing.Point(319, 1490)
        Me.cmb_Obrigatorio_Informar_Transportador.Name = "cmb_Obrigatorio_Informar_Transportador"
        Me.cmb_Obrigatorio_Informar_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigatorio_Informar_Transportador.TabIndex = 73
        Me.cmb_Obrigatorio_Informar_Transportador.Tag = "tag_Obrigatorio_Informar_Transportador"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(118, 1494)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(178, 13)
        Me.Label67.TabIndex = 423
        Me.Label67.Tag = "tag_Obrigatorio_Informar_Transportador"
        Me.Label67.Text = "Obrigatório Informar Transportador"
        '
        'cmb_Obrigatorio_Informar_Data_Entrega_Itens
        '
        Me.cmb_Obrigatorio_Informar_Data_Entrega_Itens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigatorio_Informar_Data_Entrega_Itens.FormattingEnabled = True
        Me.cmb_Obrigatorio_Informar_Data_Entrega_Itens.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigatorio_Informar_Data_Entrega_Itens.Location = New System.Drawing.Point(319, 1370)
        Me.cmb_Obrigatorio_Informar_Data_Entrega_Itens.Name = "cmb_Obrigatorio_Informar_Data_Entrega_Itens"
        Me.cmb_Obrigatorio_Informar_Data_Entrega_Itens.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigatorio_Informar_Data_Entrega_Itens.TabIndex = 67
        Me.cmb_Obrigatorio_Informar_Data_Entrega_Itens.Tag = "tag_Obrigatorio_Informar_Data_Entrega_Itens"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(60, 1374)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(236, 13)
        Me.Label66.TabIndex = 421
        Me.Label66.Tag = "tag_Obrigatorio_Informar_Data_Entrega_Itens"
        Me.Label66.Text = "Obrigatório Informar Data de Entrega nos Itens"
        '
        'cmb_Gerar_Requisicao_Importar_Cotep1704
        '
        Me.cmb_Gerar_Requisicao_Importar_Cotep1704.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Requisicao_Importar_Cotep1704.FormattingEnabled = True
        Me.cmb_Gerar_Requisicao_Importar_Cotep1704.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Requisicao_Importar_Cotep1704.Location = New System.Drawing.Point(319, 1442)
        Me.cmb_Gerar_Requisicao_Importar_Cotep1704.Name = "cmb_Gerar_Requisicao_Importar_Cotep1704"
        Me.cmb_Gerar_Requisicao_Importar_Cotep1704.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Requisicao_Importar_Cotep1704.TabIndex = 70
        Me.cmb_Gerar_Requisicao_Importar_Cotep1704.Tag = "tag_Gerar_Requisicao_Importar_Cotep1704"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(94, 1446)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(202, 13)
        Me.Label65.TabIndex = 419
        Me.Label65.Tag = "tag_Gerar_Requisicao_Importar_Cotep1704"
        Me.Label65.Text = "Gerar Requisição Importar Cotepe 17/04"
        '
        'cmb_Gerar_Regra_Observacoes_Automaticamente
        '
        Me.cmb_Gerar_Regra_Observacoes_Automaticamente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Regra_Observacoes_Automaticamente.FormattingEnabled = True
        Me.cmb_Gerar_Regra_Observacoes_Automaticamente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Regra_Observacoes_Automaticamente.Location = New System.Drawing.Point(319, 1418)
        Me.cmb_Gerar_Regra_Observacoes_Automaticamente.Name = "cmb_Gerar_Regra_Observacoes_Automaticamente"
        Me.cmb_Gerar_Regra_Observacoes_Automaticamente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Regra_Observacoes_Automaticamente.TabIndex = 69
        Me.cmb_Gerar_Regra_Observacoes_Automaticamente.Tag = "tag_Gerar_Parcelas_Impressao"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(77, 1422)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(219, 13)
        Me.Label64.TabIndex = 417
        Me.Label64.Tag = "tag_Gerar_Regra_Observacoes_Automaticamente"
        Me.Label64.Text = "Gerar Regra Observações Automaticamente"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(385, 1398)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(538, 13)
        Me.Label63.TabIndex = 415
        Me.Label63.Tag = "tag_Gerar_Parcelas_Impressao"
        Me.Label63.Text = "[ Irá Gerar o detalhamento de Parcelas de Acordo com a Forma de Pagamento na Impr" & _
    "essão ]"
        '
        'cmb_Gerar_Parcelas_Impressao
        '
        Me.cmb_Gerar_Parcelas_Impressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Parcelas_Impressao.FormattingEnabled = True
        Me.cmb_Gerar_Parcelas_Impressao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Parcelas_Impressao.Location = New System.Drawing.Point(319, 1394)
        Me.cmb_Gerar_Parcelas_Impressao.Name = "cmb_Gerar_Parcelas_Impressao"
        Me.cmb_Gerar_Parcelas_Impressao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Parcelas_Impressao.TabIndex = 68
        Me.cmb_Gerar_Parcelas_Impressao.Tag = "tag_Gerar_Parcelas_Impressao"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(101, 1398)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(195, 13)
        Me.Label62.TabIndex = 414
        Me.Label62.Tag = "tag_Gerar_Parcelas_Impressao"
        Me.Label62.Text = "Gerar Parcelas na Impressão do Pedido"
        '
        'cmb_Obriga_Nro_Ordem_Entrega
        '
        Me.cmb_Obriga_Nro_Ordem_Entrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obriga_Nro_Ordem_Entrega.FormattingEnabled = True
        Me.cmb_Obriga_Nro_Ordem_Entrega.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obriga_Nro_Ordem_Entrega.Location = New System.Drawing.Point(319, 1346)
        Me.cmb_Obriga_Nro_Ordem_Entrega.Name = "cmb_Obriga_Nro_Ordem_Entrega"
        Me.cmb_Obriga_Nro_Ordem_Entrega.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obriga_Nro_Ordem_Entrega.TabIndex = 66
        Me.cmb_Obriga_Nro_Ordem_Entrega.Tag = "tag_Obrigatorio_Informar_Numero_Ordem_Entrega "
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(44, 1350)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(252, 13)
        Me.Label61.TabIndex = 412
        Me.Label61.Tag = "tag_Obrigatorio_Informar_Numero_Ordem_Entrega "
        Me.Label61.Text = "Obrigatório Informar Número da Ordem de Entrega"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(384, 1326)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(448, 13)
        Me.Label59.TabIndex = 409
        Me.Label59.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        Me.Label59.Text = "[ Calcula Vencimento das Parcela de Acordo Melhor Dia Forma de Pagamento ]"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(99, 1326)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(197, 13)
        Me.Label60.TabIndex = 410
        Me.Label60.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        Me.Label60.Text = "Utilizar Melhor Dia Forma de Pagamento"
        '
        'cmb_Validar_Melhor_Dia_Forma_Pagamento
        '
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.FormattingEnabled = True
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Location = New System.Drawing.Point(319, 1322)
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Name = "cmb_Validar_Melhor_Dia_Forma_Pagamento"
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.TabIndex = 65
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(213, 1302)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(83, 13)
        Me.Label58.TabIndex = 407
        Me.Label58.Tag = "tag_Utiliza_Comando"
        Me.Label58.Text = "Utiliza Comando"
        '
        'cmb_Utiliza_Comando
        '
        Me.cmb_Utiliza_Comando.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Utiliza_Comando.FormattingEnabled = True
        Me.cmb_Utiliza_Comando.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Utiliza_Comando.Location = New System.Drawing.Point(319, 1298)
        Me.cmb_Utiliza_Comando.Name = "cmb_Utiliza_Comando"
        Me.cmb_Utiliza_Comando.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Utiliza_Comando.TabIndex = 64
        Me.cmb_Utiliza_Comando.Tag = "tag_Utiliza_Comando"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(224, 1278)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(72, 13)
        Me.Label57.TabIndex = 405
        Me.Label57.Tag = "tag_Utiliza_Modelo"
        Me.Label57.Text = "Utiliza Modelo"
        '
        'cmb_Utiliza_Modelo
        '
        Me.cmb_Utiliza_Modelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Utiliza_Modelo.FormattingEnabled = True
        Me.cmb_Utiliza_Modelo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Utiliza_Modelo.Location = New System.Drawing.Point(319, 1274)
        Me.cmb_Utiliza_Modelo.Name = "cmb_Utiliza_Modelo"
        Me.cmb_Utiliza_Modelo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Utiliza_Modelo.TabIndex = 63
        Me.cmb_Utiliza_Modelo.Tag = "tag_Utiliza_Modelo"
        '
        'txt_Tipo_Pedido
        '
        Me.txt_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Pedido.Location = New System.Drawing.Point(319, 1466)
        Me.txt_Tipo_Pedido.MaxLength = 9
        Me.txt_Tipo_Pedido.Name = "txt_Tipo_Pedido"
        Me.txt_Tipo_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Pedido.TabIndex = 71
        Me.txt_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        Me.txt_Tipo_Pedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Tipo_Pedido
        '
        Me.btn_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Pedido.Location = New System.Drawing.Point(379, 1465)
        Me.btn_Tipo_Pedido.Name = "btn_Tipo_Pedido"
        Me.btn_Tipo_Pedido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Pedido.TabIndex = 72
        Me.btn_Tipo_Pedido.TabStop = False
        Me.btn_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        Me.btn_Tipo_Pedido.Text = "..."
        Me.btn_Tipo_Pedido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Pedido.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Pedido
        '
        Me.lbl_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Pedido.Location = New System.Drawing.Point(404, 1470)
        Me.lbl_Tipo_Pedido.Name = "lbl_Tipo_Pedido"
        Me.lbl_Tipo_Pedido.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Tipo_Pedido.TabIndex = 402
        Me.lbl_Tipo_Pedido.Text = "TIPO DE PEDIDO"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(182, 1470)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(114, 13)
        Me.Label56.TabIndex = 403
        Me.Label56.Tag = "tag_Tipo_Pedido"
        Me.Label56.Text = "Tipo de Pedido Padrão"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(117, 1254)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(179, 13)
        Me.Label55.TabIndex = 399
        Me.Label55.Tag = "tag_Obrigatorio_Informar_Tipo_Pedido"
        Me.Label55.Text = "Obrigatório Informar Tipo de Pedido"
        '
        'cmb_Obrigatorio_Informar_Tipo_Pedido
        '
        Me.cmb_Obrigatorio_Informar_Tipo_Pedido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigatorio_Informar_Tipo_Pedido.FormattingEnabled = True
        Me.cmb_Obrigatorio_Informar_Tipo_Pedido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigatorio_Informar_Tipo_Pedido.Location = New System.Drawing.Point(319, 1250)
        Me.cmb_Obrigatorio_Informar_Tipo_Pedido.Name = "cmb_Obrigatorio_Informar_Tipo_Pedido"
        Me.cmb_Obrigatorio_Informar_Tipo_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigatorio_Informar_Tipo_Pedido.TabIndex = 62
        Me.cmb_Obrigatorio_Informar_Tipo_Pedido.Tag = "tag_Obrigatorio_Informar_Tipo_Pedido"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(122, 895)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(177, 13)
        Me.Label53.TabIndex = 397
        Me.Label53.Tag = "tag_Gerar_Saldo_Integral"
        Me.Label53.Text = "Gerar Saldo Integral na Importação"
        '
        'cmb_Gerar_Saldo_Integral
        '
        Me.cmb_Gerar_Saldo_Integral.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Saldo_Integral.FormattingEnabled = True
        Me.cmb_Gerar_Saldo_Integral.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Saldo_Integral.Location = New System.Drawing.Point(319, 891)
        Me.cmb_Gerar_Saldo_Integral.Name = "cmb_Gerar_Saldo_Integral"
        Me.cmb_Gerar_Saldo_Integral.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Saldo_Integral.TabIndex = 47
        Me.cmb_Gerar_Saldo_Integral.Tag = "tag_Validar_Saldo_Importacao_Parcial"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(68, 1230)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(228, 13)
        Me.Label51.TabIndex = 395
        Me.Label51.Tag = "tag_Gravar_OBS_Item_OP"
        Me.Label51.Text = "Gravar Observações do Item do Pedido na OP"
        '
        'cmb_Gravar_OBS_Item_OP
        '
        Me.cmb_Gravar_OBS_Item_OP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gravar_OBS_Item_OP.FormattingEnabled = True
        Me.cmb_Gravar_OBS_Item_OP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gravar_OBS_Item_OP.Location = New System.Drawing.Point(319, 1226)
        Me.cmb_Gravar_OBS_Item_OP.Name = "cmb_Gravar_OBS_Item_OP"
        Me.cmb_Gravar_OBS_Item_OP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gravar_OBS_Item_OP.TabIndex = 61
        Me.cmb_Gravar_OBS_Item_OP.Tag = "tag_Gravar_OBS_Item_OP"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(23, 1206)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(273, 13)
        Me.Label50.TabIndex = 393
        Me.Label50.Tag = "tag_Exibir_Outras_NF_Faturamento_Agrupado_Pedido"
        Me.Label50.Text = "Exibir Outras  Notas Faturamento Agrupado de Pedidos"
        '
        'cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido
        '
        Me.cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido.FormattingEnabled = True
        Me.cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido.Location = New System.Drawing.Point(319, 1202)
        Me.cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido.Name = "cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido"
        Me.cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido.TabIndex = 60
        Me.cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido.Tag = "tag_Exibir_Outras_NF_Faturamento_Agrupado_Pedido"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(39, 1182)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(257, 13)
        Me.Label49.TabIndex = 391
        Me.Label49.Tag = "tag_Regra_Obs_Gerar_NF"
        Me.Label49.Text = "Utilizar Regra Observação Item ao Gerar Nota Fiscal"
        '
        'cmb_Regra_Obs_Gerar_NF
        '
        Me.cmb_Regra_Obs_Gerar_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Regra_Obs_Gerar_NF.FormattingEnabled = True
        Me.cmb_Regra_Obs_Gerar_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Regra_Obs_Gerar_NF.Location = New System.Drawing.Point(319, 1178)
        Me.cmb_Regra_Obs_Gerar_NF.Name = "cmb_Regra_Obs_Gerar_NF"
        Me.cmb_Regra_Obs_Gerar_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Regra_Obs_Gerar_NF.TabIndex = 59
        Me.cmb_Regra_Obs_Gerar_NF.Tag = "tag_Regra_Obs_Gerar_NF"
        '
        'cmb_Faturamento_Rapido
        '
        Me.cmb_Faturamento_Rapido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Faturamento_Rapido.FormattingEnabled = True
        Me.cmb_Faturamento_Rapido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Faturamento_Rapido.Location = New System.Drawing.Point(319, 1154)
        Me.cmb_Faturamento_Rapido.Name = "cmb_Faturamento_Rapido"
        Me.cmb_Faturamento_Rapido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Faturamento_Rapido.TabIndex = 58
        Me.cmb_Faturamento_Rapido.Tag = "tag_Faturamento_Rapido"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(191, 1158)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(105, 13)
        Me.Label48.TabIndex = 389
        Me.Label48.Tag = "tag_Faturamento_Rapido"
        Me.Label48.Text = "Faturamento Rápido"
        '
        'lbl_Almoxarifado
        '
        Me.lbl_Almoxarifado.AutoSize = True
        Me.lbl_Almoxarifado.Enabled = False
        Me.lbl_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Almoxarifado.Location = New System.Drawing.Point(404, 223)
        Me.lbl_Almoxarifado.Name = "lbl_Almoxarifado"
        Me.lbl_Almoxarifado.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Almoxarifado.TabIndex = 387
        Me.lbl_Almoxarifado.Tag = ""
        Me.lbl_Almoxarifado.Text = "ALMOXARIFADO"
        '
        'btn_Almoxarifado
        '
        Me.btn_Almoxarifado.Enabled = False
        Me.btn_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado.Location = New System.Drawing.Point(379, 218)
        Me.btn_Almoxarifado.Name = "btn_Almoxarifado"
        Me.btn_Almoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado.TabIndex = 18
        Me.btn_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.btn_Almoxarifado.Text = "..."
        Me.btn_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado.UseVisualStyleBackColor = True
        '
        'txt_Almoxarifado
        '
        Me.txt_Almoxarifado.Enabled = False
        Me.txt_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado.Location = New System.Drawing.Point(319, 219)
        Me.txt_Almoxarifado.Name = "txt_Almoxarifado"
        Me.txt_Almoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado.TabIndex = 17
        Me.txt_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.txt_Almoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(5, 1134)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(291, 13)
        Me.Label47.TabIndex = 383
        Me.Label47.Tag = "tag_Atualiza_Transportador_Montagem_Carga"
        Me.Label47.Text = "Atualizar Transportador do Pedido na Montagem de Cargas"
        '
        'cmb_Atualiza_Transportador_Montagem_Carga
        '
        Me.cmb_Atualiza_Transportador_Montagem_Carga.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Transportador_Montagem_Carga.FormattingEnabled = True
        Me.cmb_Atualiza_Transportador_Montagem_Carga.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Transportador_Montagem_Carga.Location = New System.Drawing.Point(319, 1130)
        Me.cmb_Atualiza_Transportador_Montagem_Carga.Name = "cmb_Atualiza_Transportador_Montagem_Carga"
        Me.cmb_Atualiza_Transportador_Montagem_Carga.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Transportador_Montagem_Carga.TabIndex = 57
        Me.cmb_Atualiza_Transportador_Montagem_Carga.Tag = "tag_Atualiza_Transportador_Montagem_Carga"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(59, 1086)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(237, 13)
        Me.Label46.TabIndex = 381
        Me.Label46.Tag = "tag_Zerar_Desconto_Alterar_FrPagto"
        Me.Label46.Text = "Zerar Desconto ao Alterar Forma de Pagamento"
        '
        'cmb_Zerar_Desconto_Alterar_FrPagto
        '
        Me.cmb_Zerar_Desconto_Alterar_FrPagto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Zerar_Desconto_Alterar_FrPagto.FormattingEnabled = True
        Me.cmb_Zerar_Desconto_Alterar_FrPagto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Zerar_Desconto_Alterar_FrPagto.Location = New System.Drawing.Point(319, 1082)
        Me.cmb_Zerar_Desconto_Alterar_FrPagto.Name = "cmb_Zerar_Desconto_Alterar_FrPagto"
        Me.cmb_Zerar_Desconto_Alterar_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Zerar_Desconto_Alterar_FrPagto.TabIndex = 55
        Me.cmb_Zerar_Desconto_Alterar_FrPagto.Tag = "tag_Zerar_Desconto_Alterar_FrPagto"
        '
        'cmb_Permitir_Faturar_PD_OP_Pendente
        '
        Me.cmb_Permitir_Faturar_PD_OP_Pendente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Faturar_PD_OP_Pendente.FormattingEnabled = True
        Me.cmb_Permitir_Faturar_PD_OP_Pendente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Faturar_PD_OP_Pendente.Location = New System.Drawing.Point(319, 1058)
        Me.cmb_Permitir_Faturar_PD_OP_Pendente.Name = "cmb_Permitir_Faturar_PD_OP_Pendente"
        Me.cmb_Permitir_Faturar_PD_OP_Pendente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Faturar_PD_OP_Pendente.TabIndex = 54
        Me.cmb_Permitir_Faturar_PD_OP_Pendente.Tag = "tag_Permitir_Faturar_PD_OP_Pendente"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(38, 1062)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(258, 13)
        Me.Label45.TabIndex = 379
        Me.Label45.Tag = "tag_Permitir_Faturar_PD_OP_Pendente"
        Me.Label45.Text = "Permitir Gerar NF com Ordem de Produção Pendente"
        '
        'cmb_Exportar_Obs_Item
        '
        Me.cmb_Exportar_Obs_Item.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exportar_Obs_Item.FormattingEnabled = True
        Me.cmb_Exportar_Obs_Item.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exportar_Obs_Item.Location = New System.Drawing.Point(319, 1034)
        Me.cmb_Exportar_Obs_Item.Name = "cmb_Exportar_Obs_Item"
        Me.cmb_Exportar_Obs_Item.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exportar_Obs_Item.TabIndex = 53
        Me.cmb_Exportar_Obs_Item.Tag = "tag_Exportar_Obs_Item"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(141, 1038)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(155, 13)
        Me.Label44.TabIndex = 377
        Me.Label44.Tag = "tag_Exportar_Obs_Item"
        Me.Label44.Text = "Exportar Observações do Item"
        '
        'cmb_Validar_Vendas_APrazo
        '
        Me.cmb_Validar_Vendas_APrazo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Vendas_APrazo.FormattingEnabled = True
        Me.cmb_Validar_Vendas_APrazo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Vendas_APrazo.Location = New System.Drawing.Point(319, 1010)
        Me.cmb_Validar_Vendas_APrazo.Name = "cmb_Validar_Vendas_APrazo"
        Me.cmb_Validar_Vendas_APrazo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Vendas_APrazo.TabIndex = 52
        Me.cmb_Validar_Vendas_APrazo.Tag = "tag_Validar_Vendas_APrazo"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(180, 1014)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(116, 13)
        Me.Label52.TabIndex = 375
        Me.Label52.Tag = "tag_Validar_Vendas_APrazo"
        Me.Label52.Text = "Validar Vendas à Prazo"
        '
        'cmb_Exibir_Consulta_Estoque_Lote
        '
        Me.cmb_Exibir_Consulta_Estoque_Lote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Consulta_Estoque_Lote.FormattingEnabled = True
        Me.cmb_Exibir_Consulta_Estoque_Lote.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Consulta_Estoque_Lote.Location = New System.Drawing.Point(319, 986)
        Me.cmb_Exibir_Consulta_Estoque_Lote.Name = "cmb_Exibir_Consulta_Estoque_Lote"
        Me.cmb_Exibir_Consulta_Estoque_Lote.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Consulta_Estoque_Lote.TabIndex = 51
        Me.cmb_Exibir_Consulta_Estoque_Lote.Tag = "tag_Exibir_Consulta_Estoque_Lote"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(39, 990)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(257, 13)
        Me.Label43.TabIndex = 373
        Me.Label43.Tag = "tag_Exibir_Consulta_Estoque_Lote"
        Me.Label43.Text = "Exibir Quantidade Consulta de Estoque  - Guia Lotes"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(385, 966)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(398, 13)
        Me.Label42.TabIndex = 396
        Me.Label42.Tag = "tag_Adicionar_Email_Cliente_OBS_NF"
        Me.Label42.Text = "[ Atualiza Observações da NF em Faturamento Agrupado de Pedidos ]"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(60, 966)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(236, 13)
        Me.Label41.TabIndex = 331
        Me.Label41.Tag = "tag_Adicionar_Email_Cliente_OBS_NF"
        Me.Label41.Text = "Adicionar Email do Cliente na Observação da NF"
        '
        'cmb_Adicionar_Email_Cliente_OBS_NF
        '
        Me.cmb_Adicionar_Email_Cliente_OBS_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Adicionar_Email_Cliente_OBS_NF.FormattingEnabled = True
        Me.cmb_Adicionar_Email_Cliente_OBS_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Adicionar_Email_Cliente_OBS_NF.Location = New System.Drawing.Point(319, 962)
        Me.cmb_Adicionar_Email_Cliente_OBS_NF.Name = "cmb_Adicionar_Email_Cliente_OBS_NF"
        Me.cmb_Adicionar_Email_Cliente_OBS_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Adicionar_Email_Cliente_OBS_NF.TabIndex = 50
        Me.cmb_Adicionar_Email_Cliente_OBS_NF.Tag = "tag_Adicionar_Email_Cliente_OBS_NF"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(41, 1110)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(255, 13)
        Me.Label40.TabIndex = 329
        Me.Label40.Tag = "tag_Atualiza_Veiculo_Montagem_Carga"
        Me.Label40.Text = "Atualizar Veículo do Pedido na Montagem de Cargas"
        '
        'cmb_Atualiza_Veiculo_Montagem_Carga
        '
        Me.cmb_Atualiza_Veiculo_Montagem_Carga.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Veiculo_Montagem_Carga.FormattingEnabled = True
        Me.cmb_Atualiza_Veiculo_Montagem_Carga.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Veiculo_Montagem_Carga.Location = New System.Drawing.Point(319, 1106)
        Me.cmb_Atualiza_Veiculo_Montagem_Carga.Name = "cmb_Atualiza_Veiculo_Montagem_Carga"
        Me.cmb_Atualiza_Veiculo_Montagem_Carga.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Veiculo_Montagem_Carga.TabIndex = 56
        Me.cmb_Atualiza_Veiculo_Montagem_Carga.Tag = "tag_Atualiza_Veiculo_Montagem_Carga"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(60, 942)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(236, 13)
        Me.Label38.TabIndex = 327
        Me.Label38.Tag = "tag_Exportar_Cod_Pedido_OBS_NF"
        Me.Label38.Text = "Exportar Código Pedido Observação Nota Fiscal"
        '
        'cmb_Exportar_Cod_Pedido_OBS_NF
        '
        Me.cmb_Exportar_Cod_Pedido_OBS_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exportar_Cod_Pedido_OBS_NF.FormattingEnabled = True
        Me.cmb_Exportar_Cod_Pedido_OBS_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exportar_Cod_Pedido_OBS_NF.Location = New System.Drawing.Point(319, 938)
        Me.cmb_Exportar_Cod_Pedido_OBS_NF.Name = "cmb_Exportar_Cod_Pedido_OBS_NF"
        Me.cmb_Exportar_Cod_Pedido_OBS_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exportar_Cod_Pedido_OBS_NF.TabIndex = 49
        Me.cmb_Exportar_Cod_Pedido_OBS_NF.Tag = "tag_Exportar_Cod_Pedido_OBS_NF"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(139, 918)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(157, 13)
        Me.Label37.TabIndex = 325
        Me.Label37.Tag = "tag_Exportar_Parcelas_NF"
        Me.Label37.Text = "Exportar Parcelas Notas Fiscais"
        '
        'cmb_Exportar_Parcelas_NF
        '
        Me.cmb_Exportar_Parcelas_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exportar_Parcelas_NF.FormattingEnabled = True
        Me.cmb_Exportar_Parcelas_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exportar_Parcelas_NF.Location = New System.Drawing.Point(319, 914)
        Me.cmb_Exportar_Parcelas_NF.Name = "cmb_Exportar_Parcelas_NF"
        Me.cmb_Exportar_Parcelas_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exportar_Parcelas_NF.TabIndex = 48
        Me.cmb_Exportar_Parcelas_NF.Tag = "tag_Exportar_Parcelas_NF"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(71, 511)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(228, 13)
        Me.Label36.TabIndex = 323
        Me.Label36.Tag = "tag_Validar_Estoque_Outros_Pedidos"
        Me.Label36.Text = "Validar Estoque - Quantidades Outros Pedidos"
        '
        'cmb_Validar_Estoque_Outros_Pedidos
        '
        Me.cmb_Validar_Estoque_Outros_Pedidos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque_Outros_Pedidos.FormattingEnabled = True
        Me.cmb_Validar_Estoque_Outros_Pedidos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque_Outros_Pedidos.Location = New System.Drawing.Point(319, 507)
        Me.cmb_Validar_Estoque_Outros_Pedidos.Name = "cmb_Validar_Estoque_Outros_Pedidos"
        Me.cmb_Validar_Estoque_Outros_Pedidos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque_Outros_Pedidos.TabIndex = 30
        Me.cmb_Validar_Estoque_Outros_Pedidos.Tag = "tag_Validar_Estoque_Outros_Pedidos"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(139, 872)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(160, 13)
        Me.Label35.TabIndex = 321
        Me.Label35.Tag = "tag_Validar_Saldo_Importacao_Parcial"
        Me.Label35.Text = "Validar Saldo Importação Parcial"
        '
        'cmb_Validar_Saldo_Importacao_Parcial
        '
        Me.cmb_Validar_Saldo_Importacao_Parcial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Saldo_Importacao_Parcial.FormattingEnabled = True
        Me.cmb_Validar_Saldo_Importacao_Parcial.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Saldo_Importacao_Parcial.Location = New System.Drawing.Point(319, 868)
        Me.cmb_Validar_Saldo_Importacao_Parcial.Name = "cmb_Validar_Saldo_Importacao_Parcial"
        Me.cmb_Validar_Saldo_Importacao_Parcial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Saldo_Importacao_Parcial.TabIndex = 46
        Me.cmb_Validar_Saldo_Importacao_Parcial.Tag = "tag_Validar_Saldo_Importacao_Parcial"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(33, 848)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(266, 13)
        Me.Label32.TabIndex = 319
        Me.Label32.Text = "Exibir Pedidos com Status de Perdido para Importação"
        '
        'cmb_Exibir_Perdidos_Importacao
        '
        Me.cmb_Exibir_Perdidos_Importacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Perdidos_Importacao.FormattingEnabled = True
        Me.cmb_Exibir_Perdidos_Importacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Perdidos_Importacao.Location = New System.Drawing.Point(319, 844)
        Me.cmb_Exibir_Perdidos_Importacao.Name = "cmb_Exibir_Perdidos_Importacao"
        Me.cmb_Exibir_Perdidos_Importacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Perdidos_Importacao.TabIndex = 45
        Me.cmb_Exibir_Perdidos_Importacao.Tag = "tag_Exibir_Perdidos_Importacao"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(55, 824)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(244, 13)
        Me.Label31.TabIndex = 317
        Me.Label31.Text = "Calcular Parcelas de Acordo com Data de Entrega"
        '
        'cmb_Parcelas_DtEntrega
        '
        Me.cmb_Parcelas_DtEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Parcelas_DtEntrega.FormattingEnabled = True
        Me.cmb_Parcelas_DtEntrega.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Parcelas_DtEntrega.Location = New System.Drawing.Point(319, 820)
        Me.cmb_Parcelas_DtEntrega.Name = "cmb_Parcelas_DtEntrega"
        Me.cmb_Parcelas_DtEntrega.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Parcelas_DtEntrega.TabIndex = 44
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(385, 655)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(324, 13)
        Me.Label33.TabIndex = 315
        Me.Label33.Text = "[ De Acordo com Tabela de Preços / Produto Promoção ]"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(71, 655)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(228, 13)
        Me.Label34.TabIndex = 314
        Me.Label34.Text = "Atualizar Valores de Venda ao Alterar Carteira"
        '
        'cmb_Atualiza_Valor_Venda_Carteira
        '
        Me.cmb_Atualiza_Valor_Venda_Carteira.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Valor_Venda_Carteira.FormattingEnabled = True
        Me.cmb_Atualiza_Valor_Venda_Carteira.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Valor_Venda_Carteira.Location = New System.Drawing.Point(319, 651)
        Me.cmb_Atualiza_Valor_Venda_Carteira.Name = "cmb_Atualiza_Valor_Venda_Carteira"
        Me.cmb_Atualiza_Valor_Venda_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Valor_Venda_Carteira.TabIndex = 36
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(98, 800)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(201, 13)
        Me.Label29.TabIndex = 312
        Me.Label29.Text = "Usar Custo Médio Importação Outras NF"
        '
        'cmb_Custo_Medio_Importar_Outras_NF
        '
        Me.cmb_Custo_Medio_Importar_Outras_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Custo_Medio_Importar_Outras_NF.FormattingEnabled = True
        Me.cmb_Custo_Medio_Importar_Outras_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Custo_Medio_Importar_Outras_NF.Location = New System.Drawing.Point(319, 796)
        Me.cmb_Custo_Medio_Importar_Outras_NF.Name = "cmb_Custo_Medio_Importar_Outras_NF"
        Me.cmb_Custo_Medio_Importar_Outras_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Custo_Medio_Importar_Outras_NF.TabIndex = 43
        '
        'cmb_Metodo_DescontoRateado
        '
        Me.cmb_Metodo_DescontoRateado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_DescontoRateado.FormattingEnabled = True
        Me.cmb_Metodo_DescontoRateado.Items.AddRange(New Object() {"Ambos (Produtos/Serviços)", "Produto", "Serviços"})
        Me.cmb_Metodo_DescontoRateado.Location = New System.Drawing.Point(319, 315)
        Me.cmb_Metodo_DescontoRateado.Name = "cmb_Metodo_DescontoRateado"
        Me.cmb_Metodo_DescontoRateado.Size = New System.Drawing.Size(277, 21)
        Me.cmb_Metodo_DescontoRateado.TabIndex = 22
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(149, 319)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(150, 13)
        Me.Label85.TabIndex = 1018
        Me.Label85.Text = "Método de Desconto Rateado"
        '
        'frm_Pedidos_Configuracoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(1083, 766)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Pedidos_Configuracoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações de Pedidos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.gb_Restricoes.ResumeLayout(False)
        Me.gb_Restricoes.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.pnlRotinasIntegracaoAutomatizadaMercos.ResumeLayout(False)
        Me.pnlRotinasIntegracaoAutomatizadaMercos.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.gbIntegracaoEcommerce.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.pnlImportarPedidosStatusEspecifico.ResumeLayout(False)
        Me.pnlImportarPedidosStatusEspecifico.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.pnlUsuarioIntegracao.ResumeLayout(False)
        Me.pnlUsuarioIntegracao.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlSenhaUsuarioIntegracao.ResumeLayout(False)
        Me.pnlSenhaUsuarioIntegracao.PerformLayout()
        Me.pnlChaveApiNota.ResumeLayout(False)
        Me.pnlChaveApiNota.PerformLayout()
        Me.pnlVendedorPadraoPluggTo.ResumeLayout(False)
        Me.pnlVendedorPadraoPluggTo.PerformLayout()
        Me.pnlEntidadeIntermediadora.ResumeLayout(False)
        Me.pnlEntidadeIntermediadora.PerformLayout()
        Me.pnlChaveAplicacao.ResumeLayout(False)
        Me.pnlChaveAplicacao.PerformLayout()
        Me.pnlChaveApi.ResumeLayout(False)
        Me.pnlChaveApi.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnlPlataformaIntegracao.ResumeLayout(False)
        Me.pnlPlataformaIntegracao.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
