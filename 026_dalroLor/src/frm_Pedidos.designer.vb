Partial Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Pedidos))
    Me.bar_Menu = New System.Windows.Forms.ToolStrip
    Me.btn_Novo = New System.Windows.Forms.ToolStripButton
    Me.btn_Editar = New System.Windows.Forms.ToolStripButton
    Me.btn_Excluir = New System.Windows.Forms.ToolStripButton
    Me.separador1 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton
    Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton
    Me.btn_ImprimirPedido = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_ImprimirPedido_Modelo2 = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_ImprimirPedido_Modelo3 = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_ImprimirRomaneio = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_ImpressaoColetiva = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_Imprimir_QuantidadesFaturadas = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_Imprimir_Etiqueta_Materiais = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Imprimir_PedidoDeProducao = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_Imprimir_PedidoInternoDeFaturamento = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Imprimir_ContratoDeVenda = New System.Windows.Forms.ToolStripMenuItem
    Me.separador2 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Salvar = New System.Windows.Forms.ToolStripButton
    Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton
    Me.separador3 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton
    Me.btn_Informacao = New System.Windows.Forms.ToolStripButton
    Me.separador4 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Sair = New System.Windows.Forms.ToolStripButton
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton
    Me.btn_Detalhamento_Itens = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_Detalhamento_Servicos = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_Detalhamento_Parcelas = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Detalhamento_OrdemDeProducao = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_Detalhamento_OrdemDeProducao_Individual = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_ContratoDeVenda = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_GerarAdiantamentoDeClientes = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Rastreamento = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_AtualizarValorDaUltimaCotacao = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_Atualiza_VlUnitario_Tabela_Preco = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Importar_Lancamentos_Anteriores = New System.Windows.Forms.ToolStripMenuItem
    Me.btn_Reprocessar_Impostos_Grade_Tributaria = New System.Windows.Forms.ToolStripMenuItem()
    Me.DadosRastreamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
    Me.InformacoesAgropecuariaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton
    Me.btn_Fracionamento = New System.Windows.Forms.ToolStripButton
    Me.btn_Importar_Dados = New System.Windows.Forms.ToolStripButton
    Me.btn_Copiar = New System.Windows.Forms.ToolStripButton
    Me.btn_Nota = New System.Windows.Forms.ToolStripButton
    Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton
    Me.btn_Orcamento = New System.Windows.Forms.ToolStripButton
    Me.btn_Status_Perdido = New System.Windows.Forms.ToolStripButton
    Me.btnClassificarLotes = New System.Windows.Forms.ToolStripButton
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.Label43 = New System.Windows.Forms.Label
    Me.ed_ValorIbsEstadual = New System.Windows.Forms.TextBox
    Me.Label44 = New System.Windows.Forms.Label
    Me.ed_ValorCbs = New System.Windows.Forms.TextBox
    Me.Label46 = New System.Windows.Forms.Label
    Me.ed_ValorIbsMunicipal = New System.Windows.Forms.TextBox
    Me.Label31 = New System.Windows.Forms.Label
    Me.ed_ValorBaseIbsCbs = New System.Windows.Forms.TextBox
    Me.ed_ValorBaseImpostoSeletivo = New System.Windows.Forms.TextBox
    Me.Label37 = New System.Windows.Forms.Label
    Me.ed_ValorImpostoSeletivo = New System.Windows.Forms.TextBox
    Me.Label39 = New System.Windows.Forms.Label
    Me.lbVlFcpSt = New System.Windows.Forms.Label
    Me.edVlFcpSt = New System.Windows.Forms.TextBox
    Me.Vl_TotalSemTroca = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.ed_VlServicos = New System.Windows.Forms.TextBox
    Me.Label28 = New System.Windows.Forms.Label
    Me.ed_VlProdutos = New System.Windows.Forms.TextBox
    Me.ed_VlICMS = New System.Windows.Forms.TextBox
    Me.Label29 = New System.Windows.Forms.Label
    Me.Label18 = New System.Windows.Forms.Label
    Me.ed_VlIPI = New System.Windows.Forms.TextBox
    Me.Label20 = New System.Windows.Forms.Label
    Me.ed_VlICMS_Subst = New System.Windows.Forms.TextBox
    Me.Label22 = New System.Windows.Forms.Label
    Me.ed_VlBase_ICMS = New System.Windows.Forms.TextBox
    Me.Label26 = New System.Windows.Forms.Label
    Me.ed_VlBase_ICMS_Subst = New System.Windows.Forms.TextBox
    Me.Label23 = New System.Windows.Forms.Label
    Me.Label12 = New System.Windows.Forms.Label
    Me.ed_Vl_Desconto_Servico = New System.Windows.Forms.TextBox
    Me.ed_Vl_Desconto_Produtos = New System.Windows.Forms.TextBox
    Me.Label25 = New System.Windows.Forms.Label
    Me.ed_VlTotalNF = New System.Windows.Forms.TextBox
    Me.Label27 = New System.Windows.Forms.Label
    Me.ed_NrItens = New System.Windows.Forms.TextBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.txt_OBS = New System.Windows.Forms.TextBox
    Me.miniToolStrip = New System.Windows.Forms.StatusStrip
    Me.Label19 = New System.Windows.Forms.Label
    Me.txt_Observacoes_Internas = New System.Windows.Forms.TextBox
    Me.lay_Produto = New System.Windows.Forms.Panel
    Me.txt_Codigo = New System.Windows.Forms.TextBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.lbl_Cod = New System.Windows.Forms.Label
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.lkb_Filial = New System.Windows.Forms.LinkLabel
    Me.ed_Filial = New System.Windows.Forms.TextBox
    Me.lbl_Filial = New System.Windows.Forms.Label
    Me.btn_Filial = New System.Windows.Forms.Button
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.txt_Cliente = New System.Windows.Forms.TextBox
    Me.lbl_Cliente = New System.Windows.Forms.Label
    Me.btn_Cliente = New System.Windows.Forms.Button
    Me.lkb_Cliente = New System.Windows.Forms.LinkLabel
    Me.Panel3 = New System.Windows.Forms.Panel
    Me.lkb_Vendedor = New System.Windows.Forms.LinkLabel
    Me.txt_Vendedor = New System.Windows.Forms.TextBox
    Me.btn_Vendedor = New System.Windows.Forms.Button
    Me.lbl_Vendedor = New System.Windows.Forms.Label
    Me.lbkSaldoVendedor = New System.Windows.Forms.Label
    Me.Panel4 = New System.Windows.Forms.Panel
    Me.lkb_Indicador_Venda = New System.Windows.Forms.LinkLabel
    Me.txt_Vendedor_Indicador_Venda = New System.Windows.Forms.TextBox
    Me.btn_Indicador_Venda = New System.Windows.Forms.Button
    Me.lbl_Vendedor_Indicador_Venda = New System.Windows.Forms.Label
    Me.Panel5 = New System.Windows.Forms.Panel
    Me.lkb_Carteira = New System.Windows.Forms.LinkLabel
    Me.txt_Carteira = New System.Windows.Forms.TextBox
    Me.btn_Carteira = New System.Windows.Forms.Button
    Me.lbl_Carteira = New System.Windows.Forms.Label
    Me.Panel6 = New System.Windows.Forms.Panel
    Me.btnFormasMultiplasPagamento = New System.Windows.Forms.Button
    Me.txt_FrPagto = New System.Windows.Forms.TextBox
    Me.btn_FrPagto = New System.Windows.Forms.Button
    Me.lbl_FrPagto = New System.Windows.Forms.Label
    Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel
    Me.Panel7 = New System.Windows.Forms.Panel
    Me.lkb_Moeda = New System.Windows.Forms.LinkLabel
    Me.txt_Moeda = New System.Windows.Forms.TextBox
    Me.btn_Moeda = New System.Windows.Forms.Button
    Me.lbl_Moeda = New System.Windows.Forms.Label
    Me.Panel8 = New System.Windows.Forms.Panel
    Me.txt_Status = New System.Windows.Forms.TextBox
    Me.lbl_Status = New System.Windows.Forms.Label
    Me.btn_Status = New System.Windows.Forms.Button
    Me.lkb_Status = New System.Windows.Forms.LinkLabel
    Me.pnl_PrazoEntrega = New System.Windows.Forms.Panel
    Me.txt_PrEntrega = New System.Windows.Forms.TextBox
    Me.Label13 = New System.Windows.Forms.Label
    Me.btn_PrEntrega = New System.Windows.Forms.Button
    Me.lbl_PrEntrega = New System.Windows.Forms.Label
    Me.Panel10 = New System.Windows.Forms.Panel
    Me.txt_Negociador = New System.Windows.Forms.TextBox
    Me.Label5 = New System.Windows.Forms.Label
    Me.btn_Negociador = New System.Windows.Forms.Button
    Me.lbl_Negociador = New System.Windows.Forms.Label
    Me.Panel11 = New System.Windows.Forms.Panel
    Me.txt_DtEntrega = New System.Windows.Forms.TextBox
    Me.Label14 = New System.Windows.Forms.Label
    Me.lbl_Nota_Fiscal = New System.Windows.Forms.LinkLabel
    Me.Panel12 = New System.Windows.Forms.Panel
    Me.txt_DtEmissao = New System.Windows.Forms.TextBox
    Me.Label15 = New System.Windows.Forms.Label
    Me.Panel13 = New System.Windows.Forms.Panel
    Me.txt_DtCarregamento = New System.Windows.Forms.TextBox
    Me.Label3 = New System.Windows.Forms.Label
    Me.Panel14 = New System.Windows.Forms.Panel
    Me.txt_NrOrdemCompra = New System.Windows.Forms.TextBox
    Me.lab_NrOrdemCompra = New System.Windows.Forms.Label
    Me.Panel15 = New System.Windows.Forms.Panel
    Me.txt_Classifcacao = New System.Windows.Forms.TextBox
    Me.Label7 = New System.Windows.Forms.Label
    Me.Panel16 = New System.Windows.Forms.Panel
    Me.txt_Validade = New System.Windows.Forms.TextBox
    Me.Label8 = New System.Windows.Forms.Label
    Me.Panel17 = New System.Windows.Forms.Panel
    Me.txt_Impostos = New System.Windows.Forms.TextBox
    Me.Label9 = New System.Windows.Forms.Label
    Me.Panel18 = New System.Windows.Forms.Panel
    Me.txt_Atencao = New System.Windows.Forms.TextBox
    Me.Label21 = New System.Windows.Forms.Label
    Me.Panel19 = New System.Windows.Forms.Panel
    Me.txt_HrEntrega = New System.Windows.Forms.TextBox
    Me.Label38 = New System.Windows.Forms.Label
    Me.Panel20 = New System.Windows.Forms.Panel
    Me.txt_NrOrdem = New System.Windows.Forms.TextBox
    Me.Label6 = New System.Windows.Forms.Label
    Me.Panel21 = New System.Windows.Forms.Panel
    Me.txt_Frete = New System.Windows.Forms.TextBox
    Me.Label10 = New System.Windows.Forms.Label
    Me.btn_Frete = New System.Windows.Forms.Button
    Me.lbl_Frete = New System.Windows.Forms.Label
    Me.Panel22 = New System.Windows.Forms.Panel
    Me.lkb_Transportador = New System.Windows.Forms.LinkLabel
    Me.txt_Transportador = New System.Windows.Forms.TextBox
    Me.lbl_Transportador = New System.Windows.Forms.Label
    Me.btn_Transportador = New System.Windows.Forms.Button
    Me.Panel23 = New System.Windows.Forms.Panel
    Me.lkb_Veiculo = New System.Windows.Forms.LinkLabel
    Me.txt_Veiculo = New System.Windows.Forms.TextBox
    Me.lbl_Veiculo = New System.Windows.Forms.Label
    Me.btn_Veiculo = New System.Windows.Forms.Button
    Me.Panel24 = New System.Windows.Forms.Panel
    Me.txt_Transportador_Redespacho = New System.Windows.Forms.TextBox
    Me.lbl_Transportador_Redespacho = New System.Windows.Forms.Label
    Me.btn_Transportador_Redespacho = New System.Windows.Forms.Button
    Me.Label45 = New System.Windows.Forms.Label
    Me.Panel25 = New System.Windows.Forms.Panel
    Me.txt_VlFrete = New System.Windows.Forms.TextBox
    Me.Label35 = New System.Windows.Forms.Label
    Me.Panel26 = New System.Windows.Forms.Panel
    Me.txt_VlDesconto = New System.Windows.Forms.TextBox
    Me.Label30 = New System.Windows.Forms.Label
    Me.Panel27 = New System.Windows.Forms.Panel
    Me.lbl_PrDesconto_Cascata = New System.Windows.Forms.Label
    Me.txt_PrDesconto = New System.Windows.Forms.TextBox
    Me.Label32 = New System.Windows.Forms.Label
    Me.Panel28 = New System.Windows.Forms.Panel
    Me.txt_VlOutras = New System.Windows.Forms.TextBox
    Me.Label34 = New System.Windows.Forms.Label
    Me.Panel29 = New System.Windows.Forms.Panel
    Me.txt_NrVolumes = New System.Windows.Forms.TextBox
    Me.Label42 = New System.Windows.Forms.Label
    Me.Panel30 = New System.Windows.Forms.Panel
    Me.txt_NrPeso_Liquido = New System.Windows.Forms.TextBox
    Me.Label40 = New System.Windows.Forms.Label
    Me.Panel31 = New System.Windows.Forms.Panel
    Me.txt_NrPeso_Bruto = New System.Windows.Forms.TextBox
    Me.Label41 = New System.Windows.Forms.Label
    Me.Panel32 = New System.Windows.Forms.Panel
    Me.txt_VlCotacao = New System.Windows.Forms.TextBox
    Me.Label16 = New System.Windows.Forms.Label
    Me.Panel33 = New System.Windows.Forms.Panel
    Me.txt_NrQuilometro_Inicial = New System.Windows.Forms.TextBox
    Me.Label33 = New System.Windows.Forms.Label
    Me.Panel34 = New System.Windows.Forms.Panel
    Me.txt_NrQuilometro_Final = New System.Windows.Forms.TextBox
    Me.Label36 = New System.Windows.Forms.Label
    Me.Panel35 = New System.Windows.Forms.Panel
    Me.lbl_Obs = New System.Windows.Forms.Label
    Me.btn_Mensagens = New System.Windows.Forms.Button
    Me.Panel36 = New System.Windows.Forms.Panel
    Me.pnl_Principal = New System.Windows.Forms.Panel
    Me.Panel9 = New System.Windows.Forms.Panel
    Me.txtUltimaClassificacao = New System.Windows.Forms.TextBox
    Me.Label17 = New System.Windows.Forms.Label
    Me.pnlValorFreteFob = New System.Windows.Forms.Panel
    Me.txtValorFreteFOB = New System.Windows.Forms.TextBox
    Me.Label11 = New System.Windows.Forms.Label
    Me.pnlIntermediadorPagador = New System.Windows.Forms.Panel
    Me.txtIntermediadorPagador = New System.Windows.Forms.TextBox
    Me.btnIntermediadorPagador = New System.Windows.Forms.Button
    Me.lblIntermediadorPagador = New System.Windows.Forms.Label
    Me.Label24 = New System.Windows.Forms.Label
    Me.pnlEntidadeIntermediador = New System.Windows.Forms.Panel
    Me.txtEntidadeIntermediador = New System.Windows.Forms.TextBox
    Me.btnEntidadeIntermediador = New System.Windows.Forms.Button
    Me.lblEntidadeIntermediador = New System.Windows.Forms.Label
    Me.Label54 = New System.Windows.Forms.Label
    Me.pnl_Tabela_Preco = New System.Windows.Forms.Panel
    Me.lkb_Tabela_Preco = New System.Windows.Forms.LinkLabel
    Me.txt_Tabela_Preco = New System.Windows.Forms.TextBox
    Me.btn_Tabela_Preco = New System.Windows.Forms.Button
    Me.lbl_Tabela_Preco = New System.Windows.Forms.Label
    Me.Panel37 = New System.Windows.Forms.Panel
    Me.lkb_Obra = New System.Windows.Forms.LinkLabel
    Me.txt_Obra = New System.Windows.Forms.TextBox
    Me.btn_Obra = New System.Windows.Forms.Button
    Me.lbl_Obra = New System.Windows.Forms.Label
    Me.pnlEnderecoEntrega = New System.Windows.Forms.Panel
    Me.txtEnderecoEntrega = New System.Windows.Forms.TextBox
    Me.btnEnderecoEntrega = New System.Windows.Forms.Button
    Me.lblEnderecoEntrega = New System.Windows.Forms.Label
    Me.Label50 = New System.Windows.Forms.Label
    Me.Panel38 = New System.Windows.Forms.Panel
    Me.lkb_Tipo_Pedido = New System.Windows.Forms.LinkLabel
    Me.txt_Tipo_Pedido = New System.Windows.Forms.TextBox
    Me.btn_Tipo_Pedido = New System.Windows.Forms.Button
    Me.lbl_Tipo_Pedido = New System.Windows.Forms.Label
    Me.stb_Usuarios = New System.Windows.Forms.StatusStrip
    Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel
    Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel
    Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel
    Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel
    Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel
    Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel
    Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel
    Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel
    Me.lab_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel
    Me.ed_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel
    Me.lbl_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel
    Me.lab_UsuarioAutorizou_Restricao = New System.Windows.Forms.ToolStripStatusLabel
    Me.ed_UsuarioAutorizou_Restricao = New System.Windows.Forms.ToolStripStatusLabel
    Me.lbl_UsuarioAutorizou_Restricao = New System.Windows.Forms.ToolStripStatusLabel
    Me.bar_Menu.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.lay_Produto.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.Panel3.SuspendLayout()
    Me.Panel4.SuspendLayout()
    Me.Panel5.SuspendLayout()
    Me.Panel6.SuspendLayout()
    Me.Panel7.SuspendLayout()
    Me.Panel8.SuspendLayout()
    Me.pnl_PrazoEntrega.SuspendLayout()
    Me.Panel10.SuspendLayout()
    Me.Panel11.SuspendLayout()
    Me.Panel12.SuspendLayout()
    Me.Panel13.SuspendLayout()
    Me.Panel14.SuspendLayout()
    Me.Panel15.SuspendLayout()
    Me.Panel16.SuspendLayout()
    Me.Panel17.SuspendLayout()
    Me.Panel18.SuspendLayout()
    Me.Panel19.SuspendLayout()
    Me.Panel20.SuspendLayout()
    Me.Panel21.SuspendLayout()
    Me.Panel22.SuspendLayout()
    Me.Panel23.SuspendLayout()
    Me.Panel24.SuspendLayout()
    Me.Panel25.SuspendLayout()
    Me.Panel26.SuspendLayout()
    Me.Panel27.SuspendLayout()
    Me.Panel28.SuspendLayout()
    Me.Panel29.SuspendLayout()
    Me.Panel30.SuspendLayout()
    Me.Panel31.SuspendLayout()
    Me.Panel32.SuspendLayout()
    Me.Panel33.SuspendLayout()
    Me.Panel34.SuspendLayout()
    Me.Panel35.SuspendLayout()
    Me.Panel36.SuspendLayout()
    Me.pnl_Principal.SuspendLayout()
    Me.Panel9.SuspendLayout()
    Me.pnlValorFreteFob.SuspendLayout()
    Me.pnlIntermediadorPagador.SuspendLayout()
    Me.pnlEntidadeIntermediador.SuspendLayout()
    Me.pnl_Tabela_Preco.SuspendLayout()
    Me.Panel37.SuspendLayout()
    Me.pnlEnderecoEntrega.SuspendLayout()
    Me.Panel38.SuspendLayout()
    Me.stb_Usuarios.SuspendLayout()
    Me.SuspendLayout()
    '
    'bar_Menu
    '
    Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Detalhamento, Me.ToolStripSeparator2, Me.btn_Importar_Doc, Me.btn_Fracionamento, Me.btn_Importar_Dados, Me.btn_Copiar, Me.btn_Nota, Me.btn_Historico_Alteracoes, Me.btn_Orcamento, Me.btn_Status_Perdido, Me.btnClassificarLotes})
    Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
    Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
    Me.bar_Menu.Name = "bar_Menu"
    Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.bar_Menu.Size = New System.Drawing.Size(1327, 25)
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
    Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ImprimirPedido, Me.btn_ImprimirPedido_Modelo2, Me.btn_ImprimirPedido_Modelo3, Me.btn_ImprimirRomaneio, Me.btn_ImpressaoColetiva, Me.btn_Imprimir_QuantidadesFaturadas, Me.btn_Imprimir_Etiqueta_Materiais, Me.ToolStripMenuItem2, Me.btn_Imprimir_PedidoDeProducao, Me.btn_Imprimir_PedidoInternoDeFaturamento, Me.ToolStripMenuItem4, Me.btn_Imprimir_ContratoDeVenda})
    Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
    Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Imprimir.Name = "btn_Imprimir"
    Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
    Me.btn_Imprimir.Text = "Imprimir Romaneio"
    '
    'btn_ImprimirPedido
    '
    Me.btn_ImprimirPedido.Name = "btn_ImprimirPedido"
    Me.btn_ImprimirPedido.Size = New System.Drawing.Size(309, 22)
    Me.btn_ImprimirPedido.Text = "Imprimir Pedido"
    '
    'btn_ImprimirPedido_Modelo2
    '
    Me.btn_ImprimirPedido_Modelo2.Name = "btn_ImprimirPedido_Modelo2"
    Me.btn_ImprimirPedido_Modelo2.Size = New System.Drawing.Size(309, 22)
    Me.btn_ImprimirPedido_Modelo2.Text = "Imprimir Pedido - Modelo 2"
    '
    'btn_ImprimirPedido_Modelo3
    '
    Me.btn_ImprimirPedido_Modelo3.Name = "btn_ImprimirPedido_Modelo3"
    Me.btn_ImprimirPedido_Modelo3.Size = New System.Drawing.Size(309, 22)
    Me.btn_ImprimirPedido_Modelo3.Text = "Imprimir Pedido - Modelo 3"
    '
    'btn_ImprimirRomaneio
    '
    Me.btn_ImprimirRomaneio.Name = "btn_ImprimirRomaneio"
    Me.btn_ImprimirRomaneio.Size = New System.Drawing.Size(309, 22)
    Me.btn_ImprimirRomaneio.Text = "Imprimir Romaneio"
    '
    'btn_ImpressaoColetiva
    '
    Me.btn_ImpressaoColetiva.Name = "btn_ImpressaoColetiva"
    Me.btn_ImpressaoColetiva.Size = New System.Drawing.Size(309, 22)
    Me.btn_ImpressaoColetiva.Text = "Impressão Coletiva"
    '
    'btn_Imprimir_QuantidadesFaturadas
    '
    Me.btn_Imprimir_QuantidadesFaturadas.Name = "btn_Imprimir_QuantidadesFaturadas"
    Me.btn_Imprimir_QuantidadesFaturadas.Size = New System.Drawing.Size(309, 22)
    Me.btn_Imprimir_QuantidadesFaturadas.Text = "Imprimir Controle de Quantidades Faturadas"
    '
    'btn_Imprimir_Etiqueta_Materiais
    '
    Me.btn_Imprimir_Etiqueta_Materiais.Name = "btn_Imprimir_Etiqueta_Materiais"
    Me.btn_Imprimir_Etiqueta_Materiais.Size = New System.Drawing.Size(309, 22)
    Me.btn_Imprimir_Etiqueta_Materiais.Text = "Imprimir Etiqueta - Materiais"
    '
    'ToolStripMenuItem2
    '
    Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
    Me.ToolStripMenuItem2.Size = New System.Drawing.Size(306, 6)
    '
    'btn_Imprimir_PedidoDeProducao
    '
    Me.btn_Imprimir_PedidoDeProducao.Name = "btn_Imprimir_PedidoDeProducao"
    Me.btn_Imprimir_PedidoDeProducao.Size = New System.Drawing.Size(309, 22)
    Me.btn_Imprimir_PedidoDeProducao.Text = "Pedido de Produção"
    '
    'btn_Imprimir_PedidoInternoDeFaturamento
    '
    Me.btn_Imprimir_PedidoInternoDeFaturamento.Name = "btn_Imprimir_PedidoInternoDeFaturamento"
    Me.btn_Imprimir_PedidoInternoDeFaturamento.Size = New System.Drawing.Size(309, 22)
    Me.btn_Imprimir_PedidoInternoDeFaturamento.Text = "Pedido Interno de Faturamento"
    '
    'ToolStripMenuItem4
    '
    Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
    Me.ToolStripMenuItem4.Size = New System.Drawing.Size(306, 6)
    '
    'btn_Imprimir_ContratoDeVenda
    '
    Me.btn_Imprimir_ContratoDeVenda.Name = "btn_Imprimir_ContratoDeVenda"
    Me.btn_Imprimir_ContratoDeVenda.Size = New System.Drawing.Size(309, 22)
    Me.btn_Imprimir_ContratoDeVenda.Text = "Contrato de Venda"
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
    Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Itens, Me.btn_Detalhamento_Servicos, Me.btn_Detalhamento_Parcelas, Me.ToolStripMenuItem1, Me.btn_Detalhamento_OrdemDeProducao, Me.btn_Detalhamento_OrdemDeProducao_Individual, Me.btn_ContratoDeVenda, Me.btn_GerarAdiantamentoDeClientes, Me.ToolStripMenuItem3, Me.btn_Rastreamento, Me.ToolStripSeparator3, Me.btn_AtualizarValorDaUltimaCotacao, Me.btn_Atualiza_VlUnitario_Tabela_Preco, Me.ToolStripMenuItem5, Me.btn_Importar_Lancamentos_Anteriores, Me.btn_Reprocessar_Impostos_Grade_Tributaria, Me.DadosRastreamentoToolStripMenuItem, Me.ToolStripSeparator4, Me.InformacoesAgropecuariaToolStripMenuItem})
    Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
    Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Detalhamento.Name = "btn_Detalhamento"
    Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
    Me.btn_Detalhamento.Text = "Detalhamento"
    '
    'btn_Detalhamento_Itens
    '
    Me.btn_Detalhamento_Itens.Name = "btn_Detalhamento_Itens"
    Me.btn_Detalhamento_Itens.Size = New System.Drawing.Size(395, 22)
    Me.btn_Detalhamento_Itens.Text = "Detalhamento de Itens"
    '
    'btn_Detalhamento_Servicos
    '
    Me.btn_Detalhamento_Servicos.Name = "btn_Detalhamento_Servicos"
    Me.btn_Detalhamento_Servicos.Size = New System.Drawing.Size(395, 22)
    Me.btn_Detalhamento_Servicos.Text = "Detalhamento de Serviços"
    '
    'btn_Detalhamento_Parcelas
    '
    Me.btn_Detalhamento_Parcelas.Name = "btn_Detalhamento_Parcelas"
    Me.btn_Detalhamento_Parcelas.Size = New System.Drawing.Size(395, 22)
    Me.btn_Detalhamento_Parcelas.Text = "Detalhamento de Parcelas"
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(392, 6)
    '
    'btn_Detalhamento_OrdemDeProducao
    '
    Me.btn_Detalhamento_OrdemDeProducao.Name = "btn_Detalhamento_OrdemDeProducao"
    Me.btn_Detalhamento_OrdemDeProducao.Size = New System.Drawing.Size(395, 22)
    Me.btn_Detalhamento_OrdemDeProducao.Text = "Gerar Ordem de Produção"
    '
    'btn_Detalhamento_OrdemDeProducao_Individual
    '
    Me.btn_Detalhamento_OrdemDeProducao_Individual.Name = "btn_Detalhamento_OrdemDeProducao_Individual"
    Me.btn_Detalhamento_OrdemDeProducao_Individual.Size = New System.Drawing.Size(395, 22)
    Me.btn_Detalhamento_OrdemDeProducao_Individual.Text = "Gerar Ordem de Produção Individual por Produto"
    '
    'btn_ContratoDeVenda
    '
    Me.btn_ContratoDeVenda.Name = "btn_ContratoDeVenda"
    Me.btn_ContratoDeVenda.Size = New System.Drawing.Size(395, 22)
    Me.btn_ContratoDeVenda.Text = "Gerar Contrato de Venda"
    '
    'btn_GerarAdiantamentoDeClientes
    '
    Me.btn_GerarAdiantamentoDeClientes.Name = "btn_GerarAdiantamentoDeClientes"
    Me.btn_GerarAdiantamentoDeClientes.Size = New System.Drawing.Size(395, 22)
    Me.btn_GerarAdiantamentoDeClientes.Text = "Gerar Adiantamento de Cliente"
    '
    'ToolStripMenuItem3
    '
    Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
    Me.ToolStripMenuItem3.Size = New System.Drawing.Size(392, 6)
    '
    'btn_Rastreamento
    '
    Me.btn_Rastreamento.Name = "btn_Rastreamento"
    Me.btn_Rastreamento.Size = New System.Drawing.Size(395, 22)
    Me.btn_Rastreamento.Text = "Rastreamento"
    '
    'ToolStripSeparator3
    '
    Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
    Me.ToolStripSeparator3.Size = New System.Drawing.Size(392, 6)
    '
    'btn_AtualizarValorDaUltimaCotacao
    '
    Me.btn_AtualizarValorDaUltimaCotacao.Name = "btn_AtualizarValorDaUltimaCotacao"
    Me.btn_AtualizarValorDaUltimaCotacao.Size = New System.Drawing.Size(395, 22)
    Me.btn_AtualizarValorDaUltimaCotacao.Text = "Atualizar Valor da Cotação - Última Cotação"
    '
    'btn_Atualiza_VlUnitario_Tabela_Preco
    '
    Me.btn_Atualiza_VlUnitario_Tabela_Preco.Name = "btn_Atualiza_VlUnitario_Tabela_Preco"
    Me.btn_Atualiza_VlUnitario_Tabela_Preco.Size = New System.Drawing.Size(395, 22)
    Me.btn_Atualiza_VlUnitario_Tabela_Preco.Text = "Atualizar Valor Unitário com Base no Valor da Tabela de Preço"
    '
    'ToolStripMenuItem5
    '
    Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
    Me.ToolStripMenuItem5.Size = New System.Drawing.Size(392, 6)
    '
    'btn_Importar_Lancamentos_Anteriores
    '
    Me.btn_Importar_Lancamentos_Anteriores.Name = "btn_Importar_Lancamentos_Anteriores"
    Me.btn_Importar_Lancamentos_Anteriores.Size = New System.Drawing.Size(395, 22)
    Me.btn_Importar_Lancamentos_Anteriores.Text = "Importar Lançamentos Anteriores"
    '
    'btn_Reprocessar_Impostos_Grade_Tributaria
    '
    Me.btn_Reprocessar_Impostos_Grade_Tributaria.Name = "btn_Reprocessar_Impostos_Grade_Tributaria"
    Me.btn_Reprocessar_Impostos_Grade_Tributaria.Size = New System.Drawing.Size(395, 22)
    Me.btn_Reprocessar_Impostos_Grade_Tributaria.Text = "Reprocessar Impostos - Grade Tributária"
    Me.btn_Reprocessar_Impostos_Grade_Tributaria.Visible = False
    '
    'DadosRastreamentoToolStripMenuItem
    '
    Me.DadosRastreamentoToolStripMenuItem.Name = "DadosRastreamentoToolStripMenuItem"
    Me.DadosRastreamentoToolStripMenuItem.Size = New System.Drawing.Size(395, 22)
    Me.DadosRastreamentoToolStripMenuItem.Text = "Dados Rastreamento"
    '
    'ToolStripSeparator4
    '
    Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
    Me.ToolStripSeparator4.Size = New System.Drawing.Size(392, 6)
    '
    'InformacoesAgropecuariaToolStripMenuItem
    '
    Me.InformacoesAgropecuariaToolStripMenuItem.Name = "InformacoesAgropecuariaToolStripMenuItem"
    Me.InformacoesAgropecuariaToolStripMenuItem.Size = New System.Drawing.Size(395, 22)
    Me.InformacoesAgropecuariaToolStripMenuItem.Text = "Informações Agropecuária"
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
    'btn_Nota
    '
    Me.btn_Nota.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Nota.Image = CType(resources.GetObject("btn_Nota.Image"), System.Drawing.Image)
    Me.btn_Nota.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Nota.Name = "btn_Nota"
    Me.btn_Nota.Size = New System.Drawing.Size(23, 22)
    Me.btn_Nota.ToolTipText = "Gerar Nota Fiscal"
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
    'GroupBox1
    '
    Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.GroupBox1.Controls.Add(Me.Label43)
    Me.GroupBox1.Controls.Add(Me.ed_ValorIbsEstadual)
    Me.GroupBox1.Controls.Add(Me.Label44)
    Me.GroupBox1.Controls.Add(Me.ed_ValorCbs)
    Me.GroupBox1.Controls.Add(Me.Label46)
    Me.GroupBox1.Controls.Add(Me.ed_ValorIbsMunicipal)
    Me.GroupBox1.Controls.Add(Me.Label31)
    Me.GroupBox1.Controls.Add(Me.ed_ValorBaseIbsCbs)
    Me.GroupBox1.Controls.Add(Me.ed_ValorBaseImpostoSeletivo)
    Me.GroupBox1.Controls.Add(Me.Label37)
    Me.GroupBox1.Controls.Add(Me.ed_ValorImpostoSeletivo)
    Me.GroupBox1.Controls.Add(Me.Label39)
    Me.GroupBox1.Controls.Add(Me.lbVlFcpSt)
    Me.GroupBox1.Controls.Add(Me.edVlFcpSt)
    Me.GroupBox1.Controls.Add(Me.Vl_TotalSemTroca)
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
    Me.GroupBox1.Controls.Add(Me.Label23)
    Me.GroupBox1.Controls.Add(Me.Label12)
    Me.GroupBox1.Controls.Add(Me.ed_Vl_Desconto_Servico)
    Me.GroupBox1.Controls.Add(Me.ed_Vl_Desconto_Produtos)
    Me.GroupBox1.Controls.Add(Me.Label25)
    Me.GroupBox1.Controls.Add(Me.ed_VlTotalNF)
    Me.GroupBox1.Controls.Add(Me.Label27)
    Me.GroupBox1.Controls.Add(Me.ed_NrItens)
    Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.GroupBox1.Location = New System.Drawing.Point(0, 632)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(1327, 114)
    Me.GroupBox1.TabIndex = 3
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Valores Totais do Lançamento"
    '
    'Label43
    '
    Me.Label43.AutoSize = True
    Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label43.Location = New System.Drawing.Point(740, 62)
    Me.Label43.Name = "Label43"
    Me.Label43.Size = New System.Drawing.Size(85, 13)
    Me.Label43.TabIndex = 170
    Me.Label43.Text = "VL. IBS Estadual"
    '
    'ed_ValorIbsEstadual
    '
    Me.ed_ValorIbsEstadual.BackColor = System.Drawing.SystemColors.Window
    Me.ed_ValorIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_ValorIbsEstadual.Location = New System.Drawing.Point(715, 78)
    Me.ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
    Me.ed_ValorIbsEstadual.Size = New System.Drawing.Size(110, 21)
    Me.ed_ValorIbsEstadual.TabIndex = 169
    Me.ed_ValorIbsEstadual.Text = "0,00"
    Me.ed_ValorIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label44
    '
    Me.Label44.AutoSize = True
    Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label44.Location = New System.Drawing.Point(894, 62)
    Me.Label44.Name = "Label44"
    Me.Label44.Size = New System.Drawing.Size(44, 13)
    Me.Label44.TabIndex = 168
    Me.Label44.Text = "VL. CBS"
    '
    'ed_ValorCbs
    '
    Me.ed_ValorCbs.BackColor = System.Drawing.SystemColors.Window
    Me.ed_ValorCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_ValorCbs.Location = New System.Drawing.Point(828, 78)
    Me.ed_ValorCbs.Name = "ed_ValorCbs"
    Me.ed_ValorCbs.Size = New System.Drawing.Size(110, 21)
    Me.ed_ValorCbs.TabIndex = 167
    Me.ed_ValorCbs.Text = "0,00"
    Me.ed_ValorCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label46
    '
    Me.Label46.AutoSize = True
    Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label46.Location = New System.Drawing.Point(625, 62)
    Me.Label46.Name = "Label46"
    Me.Label46.Size = New System.Drawing.Size(87, 13)
    Me.Label46.TabIndex = 166
    Me.Label46.Text = "VL. IBS Municipal"
    '
    'ed_ValorIbsMunicipal
    '
    Me.ed_ValorIbsMunicipal.BackColor = System.Drawing.SystemColors.Window
    Me.ed_ValorIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_ValorIbsMunicipal.Location = New System.Drawing.Point(602, 78)
    Me.ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
    Me.ed_ValorIbsMunicipal.Size = New System.Drawing.Size(110, 21)
    Me.ed_ValorIbsMunicipal.TabIndex = 165
    Me.ed_ValorIbsMunicipal.Text = "0,00"
    Me.ed_ValorIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label31
    '
    Me.Label31.AutoSize = True
    Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label31.Location = New System.Drawing.Point(842, 17)
    Me.Label31.Name = "Label31"
    Me.Label31.Size = New System.Drawing.Size(96, 13)
    Me.Label31.TabIndex = 164
    Me.Label31.Text = "VL. Base IBS / CBS"
    '
    'ed_ValorBaseIbsCbs
    '
    Me.ed_ValorBaseIbsCbs.BackColor = System.Drawing.SystemColors.Window
    Me.ed_ValorBaseIbsCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_ValorBaseIbsCbs.Location = New System.Drawing.Point(828, 33)
    Me.ed_ValorBaseIbsCbs.Name = "ed_ValorBaseIbsCbs"
    Me.ed_ValorBaseIbsCbs.Size = New System.Drawing.Size(110, 21)
    Me.ed_ValorBaseIbsCbs.TabIndex = 163
    Me.ed_ValorBaseIbsCbs.Text = "0,00"
    Me.ed_ValorBaseIbsCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'ed_ValorBaseImpostoSeletivo
    '
    Me.ed_ValorBaseImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
    Me.ed_ValorBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_ValorBaseImpostoSeletivo.Location = New System.Drawing.Point(602, 33)
    Me.ed_ValorBaseImpostoSeletivo.Name = "ed_ValorBaseImpostoSeletivo"
    Me.ed_ValorBaseImpostoSeletivo.Size = New System.Drawing.Size(110, 21)
    Me.ed_ValorBaseImpostoSeletivo.TabIndex = 162
    Me.ed_ValorBaseImpostoSeletivo.Text = "0,00"
    Me.ed_ValorBaseImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label37
    '
    Me.Label37.AutoSize = True
    Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label37.Location = New System.Drawing.Point(720, 17)
    Me.Label37.Name = "Label37"
    Me.Label37.Size = New System.Drawing.Size(105, 13)
    Me.Label37.TabIndex = 161
    Me.Label37.Text = "VL. Imposto Seletivo"
    '
    'ed_ValorImpostoSeletivo
    '
    Me.ed_ValorImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
    Me.ed_ValorImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_ValorImpostoSeletivo.Location = New System.Drawing.Point(715, 33)
    Me.ed_ValorImpostoSeletivo.Name = "ed_ValorImpostoSeletivo"
    Me.ed_ValorImpostoSeletivo.Size = New System.Drawing.Size(110, 21)
    Me.ed_ValorImpostoSeletivo.TabIndex = 160
    Me.ed_ValorImpostoSeletivo.Text = "0,00"
    Me.ed_ValorImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label39
    '
    Me.Label39.AutoSize = True
    Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label39.Location = New System.Drawing.Point(609, 17)
    Me.Label39.Name = "Label39"
    Me.Label39.Size = New System.Drawing.Size(104, 13)
    Me.Label39.TabIndex = 159
    Me.Label39.Text = "VL. Base Imp. Selet."
    '
    'lbVlFcpSt
    '
    Me.lbVlFcpSt.AutoSize = True
    Me.lbVlFcpSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbVlFcpSt.Location = New System.Drawing.Point(540, 17)
    Me.lbVlFcpSt.Name = "lbVlFcpSt"
    Me.lbVlFcpSt.Size = New System.Drawing.Size(59, 13)
    Me.lbVlFcpSt.TabIndex = 144
    Me.lbVlFcpSt.Text = "VL. FCP ST"
    '
    'edVlFcpSt
    '
    Me.edVlFcpSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.edVlFcpSt.Location = New System.Drawing.Point(489, 33)
    Me.edVlFcpSt.Name = "edVlFcpSt"
    Me.edVlFcpSt.Size = New System.Drawing.Size(110, 21)
    Me.edVlFcpSt.TabIndex = 143
    Me.edVlFcpSt.Text = "0,00"
    Me.edVlFcpSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Vl_TotalSemTroca
    '
    Me.Vl_TotalSemTroca.AutoSize = True
    Me.Vl_TotalSemTroca.Location = New System.Drawing.Point(955, 36)
    Me.Vl_TotalSemTroca.Name = "Vl_TotalSemTroca"
    Me.Vl_TotalSemTroca.Size = New System.Drawing.Size(37, 13)
    Me.Vl_TotalSemTroca.TabIndex = 117
    Me.Vl_TotalSemTroca.Text = "00000"
    Me.Vl_TotalSemTroca.Visible = False
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.Location = New System.Drawing.Point(421, 62)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(65, 13)
    Me.Label4.TabIndex = 116
    Me.Label4.Text = "VL. Serviços"
    '
    'ed_VlServicos
    '
    Me.ed_VlServicos.BackColor = System.Drawing.SystemColors.Window
    Me.ed_VlServicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_VlServicos.Location = New System.Drawing.Point(376, 78)
    Me.ed_VlServicos.Name = "ed_VlServicos"
    Me.ed_VlServicos.Size = New System.Drawing.Size(110, 21)
    Me.ed_VlServicos.TabIndex = 115
    Me.ed_VlServicos.Text = "0,00"
    Me.ed_VlServicos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label28
    '
    Me.Label28.AutoSize = True
    Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label28.Location = New System.Drawing.Point(192, 62)
    Me.Label28.Name = "Label28"
    Me.Label28.Size = New System.Drawing.Size(68, 13)
    Me.Label28.TabIndex = 114
    Me.Label28.Text = "VL. Produtos"
    '
    'ed_VlProdutos
    '
    Me.ed_VlProdutos.BackColor = System.Drawing.SystemColors.Window
    Me.ed_VlProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_VlProdutos.Location = New System.Drawing.Point(150, 78)
    Me.ed_VlProdutos.Name = "ed_VlProdutos"
    Me.ed_VlProdutos.Size = New System.Drawing.Size(110, 21)
    Me.ed_VlProdutos.TabIndex = 113
    Me.ed_VlProdutos.Text = "0,00"
    Me.ed_VlProdutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'ed_VlICMS
    '
    Me.ed_VlICMS.BackColor = System.Drawing.SystemColors.Window
    Me.ed_VlICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_VlICMS.Location = New System.Drawing.Point(150, 33)
    Me.ed_VlICMS.Name = "ed_VlICMS"
    Me.ed_VlICMS.Size = New System.Drawing.Size(110, 21)
    Me.ed_VlICMS.TabIndex = 112
    Me.ed_VlICMS.Text = "0,00"
    Me.ed_VlICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label29
    '
    Me.Label29.AutoSize = True
    Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label29.Location = New System.Drawing.Point(71, 17)
    Me.Label29.Name = "Label29"
    Me.Label29.Size = New System.Drawing.Size(76, 13)
    Me.Label29.TabIndex = 111
    Me.Label29.Text = "VL. Base ICMS"
    '
    'Label18
    '
    Me.Label18.AutoSize = True
    Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label18.Location = New System.Drawing.Point(108, 62)
    Me.Label18.Name = "Label18"
    Me.Label18.Size = New System.Drawing.Size(39, 13)
    Me.Label18.TabIndex = 110
    Me.Label18.Text = "VL. IPI"
    '
    'ed_VlIPI
    '
    Me.ed_VlIPI.BackColor = System.Drawing.SystemColors.Window
    Me.ed_VlIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_VlIPI.Location = New System.Drawing.Point(37, 78)
    Me.ed_VlIPI.Name = "ed_VlIPI"
    Me.ed_VlIPI.Size = New System.Drawing.Size(110, 21)
    Me.ed_VlIPI.TabIndex = 109
    Me.ed_VlIPI.Text = "0,00"
    Me.ed_VlIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label20
    '
    Me.Label20.AutoSize = True
    Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label20.Location = New System.Drawing.Point(410, 17)
    Me.Label20.Name = "Label20"
    Me.Label20.Size = New System.Drawing.Size(76, 13)
    Me.Label20.TabIndex = 108
    Me.Label20.Text = "VL. ICMS Subs"
    '
    'ed_VlICMS_Subst
    '
    Me.ed_VlICMS_Subst.BackColor = System.Drawing.SystemColors.Window
    Me.ed_VlICMS_Subst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_VlICMS_Subst.Location = New System.Drawing.Point(376, 33)
    Me.ed_VlICMS_Subst.Name = "ed_VlICMS_Subst"
    Me.ed_VlICMS_Subst.Size = New System.Drawing.Size(110, 21)
    Me.ed_VlICMS_Subst.TabIndex = 107
    Me.ed_VlICMS_Subst.Text = "0,00"
    Me.ed_VlICMS_Subst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label22
    '
    Me.Label22.AutoSize = True
    Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label22.Location = New System.Drawing.Point(210, 17)
    Me.Label22.Name = "Label22"
    Me.Label22.Size = New System.Drawing.Size(50, 13)
    Me.Label22.TabIndex = 106
    Me.Label22.Text = "VL. ICMS"
    '
    'ed_VlBase_ICMS
    '
    Me.ed_VlBase_ICMS.BackColor = System.Drawing.SystemColors.Window
    Me.ed_VlBase_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_VlBase_ICMS.Location = New System.Drawing.Point(37, 33)
    Me.ed_VlBase_ICMS.Name = "ed_VlBase_ICMS"
    Me.ed_VlBase_ICMS.Size = New System.Drawing.Size(110, 21)
    Me.ed_VlBase_ICMS.TabIndex = 105
    Me.ed_VlBase_ICMS.Text = "0,00"
    Me.ed_VlBase_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label26
    '
    Me.Label26.AutoSize = True
    Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label26.Location = New System.Drawing.Point(289, 17)
    Me.Label26.Name = "Label26"
    Me.Label26.Size = New System.Drawing.Size(84, 13)
    Me.Label26.TabIndex = 104
    Me.Label26.Text = "VL. B. ICMS Sub"
    '
    'ed_VlBase_ICMS_Subst
    '
    Me.ed_VlBase_ICMS_Subst.BackColor = System.Drawing.SystemColors.Window
    Me.ed_VlBase_ICMS_Subst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_VlBase_ICMS_Subst.Location = New System.Drawing.Point(263, 33)
    Me.ed_VlBase_ICMS_Subst.Name = "ed_VlBase_ICMS_Subst"
    Me.ed_VlBase_ICMS_Subst.Size = New System.Drawing.Size(110, 21)
    Me.ed_VlBase_ICMS_Subst.TabIndex = 103
    Me.ed_VlBase_ICMS_Subst.Text = "0,00"
    Me.ed_VlBase_ICMS_Subst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label23
    '
    Me.Label23.AutoSize = True
    Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label23.Location = New System.Drawing.Point(486, 62)
    Me.Label23.Name = "Label23"
    Me.Label23.Size = New System.Drawing.Size(113, 13)
    Me.Label23.TabIndex = 102
    Me.Label23.Text = "VL. Desconto Serviços"
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label12.Location = New System.Drawing.Point(260, 62)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(116, 13)
    Me.Label12.TabIndex = 102
    Me.Label12.Text = "VL. Desconto Produtos"
    '
    'ed_Vl_Desconto_Servico
    '
    Me.ed_Vl_Desconto_Servico.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Vl_Desconto_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Vl_Desconto_Servico.Location = New System.Drawing.Point(489, 78)
    Me.ed_Vl_Desconto_Servico.Name = "ed_Vl_Desconto_Servico"
    Me.ed_Vl_Desconto_Servico.Size = New System.Drawing.Size(110, 21)
    Me.ed_Vl_Desconto_Servico.TabIndex = 101
    Me.ed_Vl_Desconto_Servico.Text = "0,00"
    Me.ed_Vl_Desconto_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'ed_Vl_Desconto_Produtos
    '
    Me.ed_Vl_Desconto_Produtos.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Vl_Desconto_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Vl_Desconto_Produtos.Location = New System.Drawing.Point(263, 78)
    Me.ed_Vl_Desconto_Produtos.Name = "ed_Vl_Desconto_Produtos"
    Me.ed_Vl_Desconto_Produtos.Size = New System.Drawing.Size(110, 21)
    Me.ed_Vl_Desconto_Produtos.TabIndex = 101
    Me.ed_Vl_Desconto_Produtos.Text = "0,00"
    Me.ed_Vl_Desconto_Produtos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label25
    '
    Me.Label25.AutoSize = True
    Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label25.Location = New System.Drawing.Point(1002, 62)
    Me.Label25.Name = "Label25"
    Me.Label25.Size = New System.Drawing.Size(49, 13)
    Me.Label25.TabIndex = 98
    Me.Label25.Text = "VL. Total"
    '
    'ed_VlTotalNF
    '
    Me.ed_VlTotalNF.BackColor = System.Drawing.SystemColors.Window
    Me.ed_VlTotalNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_VlTotalNF.Location = New System.Drawing.Point(941, 78)
    Me.ed_VlTotalNF.Name = "ed_VlTotalNF"
    Me.ed_VlTotalNF.Size = New System.Drawing.Size(110, 21)
    Me.ed_VlTotalNF.TabIndex = 97
    Me.ed_VlTotalNF.Text = "0,00"
    Me.ed_VlTotalNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label27
    '
    Me.Label27.AutoSize = True
    Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label27.Location = New System.Drawing.Point(16, 17)
    Me.Label27.Name = "Label27"
    Me.Label27.Size = New System.Drawing.Size(17, 13)
    Me.Label27.TabIndex = 86
    Me.Label27.Text = "IT"
    '
    'ed_NrItens
    '
    Me.ed_NrItens.BackColor = System.Drawing.SystemColors.Window
    Me.ed_NrItens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_NrItens.Location = New System.Drawing.Point(4, 33)
    Me.ed_NrItens.Name = "ed_NrItens"
    Me.ed_NrItens.Size = New System.Drawing.Size(29, 21)
    Me.ed_NrItens.TabIndex = 83
    Me.ed_NrItens.Text = "0"
    Me.ed_NrItens.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(80, 3)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(70, 13)
    Me.Label2.TabIndex = 65
    Me.Label2.Tag = "tag_obs"
    Me.Label2.Text = "Observações"
    '
    'txt_OBS
    '
    Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_OBS.Location = New System.Drawing.Point(168, 3)
    Me.txt_OBS.MaxLength = 600
    Me.txt_OBS.Multiline = True
    Me.txt_OBS.Name = "txt_OBS"
    Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txt_OBS.Size = New System.Drawing.Size(686, 32)
    Me.txt_OBS.TabIndex = 52
    Me.txt_OBS.Tag = "tag_obs"
    '
    'miniToolStrip
    '
    Me.miniToolStrip.AutoSize = False
    Me.miniToolStrip.Dock = System.Windows.Forms.DockStyle.None
    Me.miniToolStrip.Location = New System.Drawing.Point(1312, 23)
    Me.miniToolStrip.Name = "miniToolStrip"
    Me.miniToolStrip.Size = New System.Drawing.Size(1310, 22)
    Me.miniToolStrip.TabIndex = 0
    '
    'Label19
    '
    Me.Label19.AutoSize = True
    Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label19.Location = New System.Drawing.Point(36, 3)
    Me.Label19.Name = "Label19"
    Me.Label19.Size = New System.Drawing.Size(114, 13)
    Me.Label19.TabIndex = 237
    Me.Label19.Tag = "tag_observacoes_internas"
    Me.Label19.Text = "Observações Internas"
    '
    'txt_Observacoes_Internas
    '
    Me.txt_Observacoes_Internas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Observacoes_Internas.Location = New System.Drawing.Point(168, 3)
    Me.txt_Observacoes_Internas.MaxLength = 1500
    Me.txt_Observacoes_Internas.Multiline = True
    Me.txt_Observacoes_Internas.Name = "txt_Observacoes_Internas"
    Me.txt_Observacoes_Internas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txt_Observacoes_Internas.Size = New System.Drawing.Size(686, 36)
    Me.txt_Observacoes_Internas.TabIndex = 53
    Me.txt_Observacoes_Internas.Tag = "tag_observacoes_internas"
    '
    'lay_Produto
    '
    Me.lay_Produto.Controls.Add(Me.txt_Codigo)
    Me.lay_Produto.Controls.Add(Me.Label1)
    Me.lay_Produto.Controls.Add(Me.lbl_Cod)
    Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
    Me.lay_Produto.Location = New System.Drawing.Point(0, 0)
    Me.lay_Produto.Name = "lay_Produto"
    Me.lay_Produto.Size = New System.Drawing.Size(1310, 24)
    Me.lay_Produto.TabIndex = 0
    Me.lay_Produto.Tag = ""
    '
    'txt_Codigo
    '
    Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Codigo.Location = New System.Drawing.Point(168, 3)
    Me.txt_Codigo.MaxLength = 9
    Me.txt_Codigo.Name = "txt_Codigo"
    Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
    Me.txt_Codigo.TabIndex = 1
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(73, 7)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(77, 13)
    Me.Label1.TabIndex = 4
    Me.Label1.Text = "Lançamento"
    '
    'lbl_Cod
    '
    Me.lbl_Cod.AutoSize = True
    Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Cod.Location = New System.Drawing.Point(234, 7)
    Me.lbl_Cod.Name = "lbl_Cod"
    Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
    Me.lbl_Cod.TabIndex = 2
    Me.lbl_Cod.Text = "00000"
    Me.lbl_Cod.Visible = False
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.lkb_Filial)
    Me.Panel1.Controls.Add(Me.ed_Filial)
    Me.Panel1.Controls.Add(Me.lbl_Filial)
    Me.Panel1.Controls.Add(Me.btn_Filial)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel1.Location = New System.Drawing.Point(0, 24)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(1310, 24)
    Me.Panel1.TabIndex = 1
    Me.Panel1.Tag = ""
    '
    'lkb_Filial
    '
    Me.lkb_Filial.AutoSize = True
    Me.lkb_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lkb_Filial.LinkColor = System.Drawing.Color.Black
    Me.lkb_Filial.Location = New System.Drawing.Point(118, 7)
    Me.lkb_Filial.Name = "lkb_Filial"
    Me.lkb_Filial.Size = New System.Drawing.Size(32, 13)
    Me.lkb_Filial.TabIndex = 350
    Me.lkb_Filial.TabStop = True
    Me.lkb_Filial.Text = "Filial"
    '
    'ed_Filial
    '
    Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Filial.Location = New System.Drawing.Point(168, 3)
    Me.ed_Filial.Name = "ed_Filial"
    Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
    Me.ed_Filial.TabIndex = 3
    Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Filial
    '
    Me.lbl_Filial.AutoSize = True
    Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Filial.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Filial.Name = "lbl_Filial"
    Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
    Me.lbl_Filial.TabIndex = 187
    Me.lbl_Filial.Text = "FILIAL"
    '
    'btn_Filial
    '
    Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Filial.Location = New System.Drawing.Point(228, 2)
    Me.btn_Filial.Name = "btn_Filial"
    Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
    Me.btn_Filial.TabIndex = 4
    Me.btn_Filial.TabStop = False
    Me.btn_Filial.Text = "..."
    Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Filial.UseVisualStyleBackColor = True
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.txt_Cliente)
    Me.Panel2.Controls.Add(Me.lbl_Cliente)
    Me.Panel2.Controls.Add(Me.btn_Cliente)
    Me.Panel2.Controls.Add(Me.lkb_Cliente)
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel2.Location = New System.Drawing.Point(0, 48)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(1310, 24)
    Me.Panel2.TabIndex = 2
    Me.Panel2.Tag = ""
    '
    'txt_Cliente
    '
    Me.txt_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Cliente.Location = New System.Drawing.Point(168, 3)
    Me.txt_Cliente.Name = "txt_Cliente"
    Me.txt_Cliente.Size = New System.Drawing.Size(60, 21)
    Me.txt_Cliente.TabIndex = 5
    Me.txt_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Cliente
    '
    Me.lbl_Cliente.AutoSize = True
    Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Cliente.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Cliente.Name = "lbl_Cliente"
    Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
    Me.lbl_Cliente.TabIndex = 176
    Me.lbl_Cliente.Text = "CLIENTE"
    '
    'btn_Cliente
    '
    Me.btn_Cliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Cliente.Location = New System.Drawing.Point(228, 2)
    Me.btn_Cliente.Name = "btn_Cliente"
    Me.btn_Cliente.Size = New System.Drawing.Size(25, 23)
    Me.btn_Cliente.TabIndex = 6
    Me.btn_Cliente.TabStop = False
    Me.btn_Cliente.Text = "..."
    Me.btn_Cliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Cliente.UseVisualStyleBackColor = True
    '
    'lkb_Cliente
    '
    Me.lkb_Cliente.AutoSize = True
    Me.lkb_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lkb_Cliente.LinkColor = System.Drawing.Color.Black
    Me.lkb_Cliente.Location = New System.Drawing.Point(104, 7)
    Me.lkb_Cliente.Name = "lkb_Cliente"
    Me.lkb_Cliente.Size = New System.Drawing.Size(46, 13)
    Me.lkb_Cliente.TabIndex = 201
    Me.lkb_Cliente.TabStop = True
    Me.lkb_Cliente.Text = "Cliente"
    '
    'Panel3
    '
    Me.Panel3.Controls.Add(Me.lkb_Vendedor)
    Me.Panel3.Controls.Add(Me.txt_Vendedor)
    Me.Panel3.Controls.Add(Me.btn_Vendedor)
    Me.Panel3.Controls.Add(Me.lbl_Vendedor)
    Me.Panel3.Controls.Add(Me.lbkSaldoVendedor)
    Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel3.Location = New System.Drawing.Point(0, 72)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(1310, 24)
    Me.Panel3.TabIndex = 3
    Me.Panel3.Tag = ""
    '
    'lkb_Vendedor
    '
    Me.lkb_Vendedor.AutoSize = True
    Me.lkb_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.lkb_Vendedor.LinkColor = System.Drawing.Color.Black
    Me.lkb_Vendedor.Location = New System.Drawing.Point(89, 7)
    Me.lkb_Vendedor.Name = "lkb_Vendedor"
    Me.lkb_Vendedor.Size = New System.Drawing.Size(61, 13)
    Me.lkb_Vendedor.TabIndex = 292
    Me.lkb_Vendedor.TabStop = True
    Me.lkb_Vendedor.Tag = ""
    Me.lkb_Vendedor.Text = "Vendedor"
    '
    'txt_Vendedor
    '
    Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Vendedor.Location = New System.Drawing.Point(168, 3)
    Me.txt_Vendedor.Name = "txt_Vendedor"
    Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
    Me.txt_Vendedor.TabIndex = 7
    Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_Vendedor
    '
    Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Vendedor.Location = New System.Drawing.Point(228, 2)
    Me.btn_Vendedor.Name = "btn_Vendedor"
    Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
    Me.btn_Vendedor.TabIndex = 8
    Me.btn_Vendedor.Text = "..."
    Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Vendedor.UseVisualStyleBackColor = True
    '
    'lbl_Vendedor
    '
    Me.lbl_Vendedor.AutoSize = True
    Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Vendedor.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Vendedor.Name = "lbl_Vendedor"
    Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
    Me.lbl_Vendedor.TabIndex = 162
    Me.lbl_Vendedor.Text = "VENDEDOR"
    '
    'lbkSaldoVendedor
    '
    Me.lbkSaldoVendedor.AutoSize = True
    Me.lbkSaldoVendedor.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
    Me.lbkSaldoVendedor.ForeColor = System.Drawing.Color.Green
    Me.lbkSaldoVendedor.Location = New System.Drawing.Point(148, 5)
    Me.lbkSaldoVendedor.Name = "lbkSaldoVendedor"
    Me.lbkSaldoVendedor.Size = New System.Drawing.Size(27, 18)
    Me.lbkSaldoVendedor.TabIndex = 291
    Me.lbkSaldoVendedor.Text = "🔴"
    Me.lbkSaldoVendedor.Visible = False
    '
    'Panel4
    '
    Me.Panel4.Controls.Add(Me.lkb_Indicador_Venda)
    Me.Panel4.Controls.Add(Me.txt_Vendedor_Indicador_Venda)
    Me.Panel4.Controls.Add(Me.btn_Indicador_Venda)
    Me.Panel4.Controls.Add(Me.lbl_Vendedor_Indicador_Venda)
    Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel4.Location = New System.Drawing.Point(0, 96)
    Me.Panel4.Name = "Panel4"
    Me.Panel4.Size = New System.Drawing.Size(1310, 24)
    Me.Panel4.TabIndex = 4
    Me.Panel4.Tag = "tag_Vendedor_Indicador_Venda"
    '
    'lkb_Indicador_Venda
    '
    Me.lkb_Indicador_Venda.AutoSize = True
    Me.lkb_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lkb_Indicador_Venda.LinkColor = System.Drawing.Color.Black
    Me.lkb_Indicador_Venda.Location = New System.Drawing.Point(65, 7)
    Me.lkb_Indicador_Venda.Name = "lkb_Indicador_Venda"
    Me.lkb_Indicador_Venda.Size = New System.Drawing.Size(85, 13)
    Me.lkb_Indicador_Venda.TabIndex = 294
    Me.lkb_Indicador_Venda.TabStop = True
    Me.lkb_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
    Me.lkb_Indicador_Venda.Text = "Indicador Venda"
    '
    'txt_Vendedor_Indicador_Venda
    '
    Me.txt_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(168, 3)
    Me.txt_Vendedor_Indicador_Venda.Name = "txt_Vendedor_Indicador_Venda"
    Me.txt_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(60, 21)
    Me.txt_Vendedor_Indicador_Venda.TabIndex = 9
    Me.txt_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
    Me.txt_Vendedor_Indicador_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_Indicador_Venda
    '
    Me.btn_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Indicador_Venda.Location = New System.Drawing.Point(228, 2)
    Me.btn_Indicador_Venda.Name = "btn_Indicador_Venda"
    Me.btn_Indicador_Venda.Size = New System.Drawing.Size(25, 23)
    Me.btn_Indicador_Venda.TabIndex = 10
    Me.btn_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
    Me.btn_Indicador_Venda.Text = "..."
    Me.btn_Indicador_Venda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Indicador_Venda.UseVisualStyleBackColor = True
    '
    'lbl_Vendedor_Indicador_Venda
    '
    Me.lbl_Vendedor_Indicador_Venda.AutoSize = True
    Me.lbl_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Vendedor_Indicador_Venda.Name = "lbl_Vendedor_Indicador_Venda"
    Me.lbl_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(171, 13)
    Me.lbl_Vendedor_Indicador_Venda.TabIndex = 245
    Me.lbl_Vendedor_Indicador_Venda.Text = "VENDEDOR INDICADOR VENDA"
    '
    'Panel5
    '
    Me.Panel5.Controls.Add(Me.lkb_Carteira)
    Me.Panel5.Controls.Add(Me.txt_Carteira)
    Me.Panel5.Controls.Add(Me.btn_Carteira)
    Me.Panel5.Controls.Add(Me.lbl_Carteira)
    Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel5.Location = New System.Drawing.Point(0, 120)
    Me.Panel5.Name = "Panel5"
    Me.Panel5.Size = New System.Drawing.Size(1310, 24)
    Me.Panel5.TabIndex = 5
    Me.Panel5.Tag = ""
    '
    'lkb_Carteira
    '
    Me.lkb_Carteira.AutoSize = True
    Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
    Me.lkb_Carteira.Location = New System.Drawing.Point(97, 7)
    Me.lkb_Carteira.Name = "lkb_Carteira"
    Me.lkb_Carteira.Size = New System.Drawing.Size(53, 13)
    Me.lkb_Carteira.TabIndex = 290
    Me.lkb_Carteira.TabStop = True
    Me.lkb_Carteira.Text = "Carteira"
    '
    'txt_Carteira
    '
    Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Carteira.Location = New System.Drawing.Point(168, 3)
    Me.txt_Carteira.Name = "txt_Carteira"
    Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
    Me.txt_Carteira.TabIndex = 11
    Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_Carteira
    '
    Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Carteira.Location = New System.Drawing.Point(228, 2)
    Me.btn_Carteira.Name = "btn_Carteira"
    Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
    Me.btn_Carteira.TabIndex = 12
    Me.btn_Carteira.TabStop = False
    Me.btn_Carteira.Text = "..."
    Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Carteira.UseVisualStyleBackColor = True
    '
    'lbl_Carteira
    '
    Me.lbl_Carteira.AutoSize = True
    Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Carteira.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Carteira.Name = "lbl_Carteira"
    Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
    Me.lbl_Carteira.TabIndex = 50
    Me.lbl_Carteira.Text = "CARTEIRA"
    '
    'Panel6
    '
    Me.Panel6.Controls.Add(Me.btnFormasMultiplasPagamento)
    Me.Panel6.Controls.Add(Me.txt_FrPagto)
    Me.Panel6.Controls.Add(Me.btn_FrPagto)
    Me.Panel6.Controls.Add(Me.lbl_FrPagto)
    Me.Panel6.Controls.Add(Me.lkb_Forma_Pagamento)
    Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel6.Location = New System.Drawing.Point(0, 144)
    Me.Panel6.Name = "Panel6"
    Me.Panel6.Size = New System.Drawing.Size(1310, 24)
    Me.Panel6.TabIndex = 6
    Me.Panel6.Tag = ""
    '
    'btnFormasMultiplasPagamento
    '
    Me.btnFormasMultiplasPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnFormasMultiplasPagamento.Location = New System.Drawing.Point(252, 2)
    Me.btnFormasMultiplasPagamento.Name = "btnFormasMultiplasPagamento"
    Me.btnFormasMultiplasPagamento.Size = New System.Drawing.Size(25, 23)
    Me.btnFormasMultiplasPagamento.TabIndex = 180
    Me.btnFormasMultiplasPagamento.TabStop = False
    Me.btnFormasMultiplasPagamento.Text = "..."
    Me.btnFormasMultiplasPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnFormasMultiplasPagamento.UseVisualStyleBackColor = True
    '
    'txt_FrPagto
    '
    Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_FrPagto.Location = New System.Drawing.Point(168, 3)
    Me.txt_FrPagto.Name = "txt_FrPagto"
    Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
    Me.txt_FrPagto.TabIndex = 13
    Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_FrPagto
    '
    Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_FrPagto.Location = New System.Drawing.Point(228, 2)
    Me.btn_FrPagto.Name = "btn_FrPagto"
    Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
    Me.btn_FrPagto.TabIndex = 14
    Me.btn_FrPagto.TabStop = False
    Me.btn_FrPagto.Text = "..."
    Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_FrPagto.UseVisualStyleBackColor = True
    '
    'lbl_FrPagto
    '
    Me.lbl_FrPagto.AutoSize = True
    Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_FrPagto.Location = New System.Drawing.Point(279, 7)
    Me.lbl_FrPagto.Name = "lbl_FrPagto"
    Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
    Me.lbl_FrPagto.TabIndex = 54
    Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
    '
    'lkb_Forma_Pagamento
    '
    Me.lkb_Forma_Pagamento.AutoSize = True
    Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
    Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(39, 7)
    Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
    Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(111, 13)
    Me.lkb_Forma_Pagamento.TabIndex = 179
    Me.lkb_Forma_Pagamento.TabStop = True
    Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
    '
    'Panel7
    '
    Me.Panel7.Controls.Add(Me.lkb_Moeda)
    Me.Panel7.Controls.Add(Me.txt_Moeda)
    Me.Panel7.Controls.Add(Me.btn_Moeda)
    Me.Panel7.Controls.Add(Me.lbl_Moeda)
    Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel7.Location = New System.Drawing.Point(0, 168)
    Me.Panel7.Name = "Panel7"
    Me.Panel7.Size = New System.Drawing.Size(1310, 24)
    Me.Panel7.TabIndex = 7
    Me.Panel7.Tag = "tag_moeda"
    '
    'lkb_Moeda
    '
    Me.lkb_Moeda.AutoSize = True
    Me.lkb_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lkb_Moeda.LinkColor = System.Drawing.Color.Black
    Me.lkb_Moeda.Location = New System.Drawing.Point(111, 7)
    Me.lkb_Moeda.Name = "lkb_Moeda"
    Me.lkb_Moeda.Size = New System.Drawing.Size(39, 13)
    Me.lkb_Moeda.TabIndex = 293
    Me.lkb_Moeda.TabStop = True
    Me.lkb_Moeda.Tag = "tag_moeda"
    Me.lkb_Moeda.Text = "Moeda"
    '
    'txt_Moeda
    '
    Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Moeda.Location = New System.Drawing.Point(168, 3)
    Me.txt_Moeda.Name = "txt_Moeda"
    Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
    Me.txt_Moeda.TabIndex = 15
    Me.txt_Moeda.Tag = "tag_moeda"
    Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_Moeda
    '
    Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Moeda.Location = New System.Drawing.Point(228, 2)
    Me.btn_Moeda.Name = "btn_Moeda"
    Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
    Me.btn_Moeda.TabIndex = 16
    Me.btn_Moeda.Tag = "tag_moeda"
    Me.btn_Moeda.Text = "..."
    Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Moeda.UseVisualStyleBackColor = True
    '
    'lbl_Moeda
    '
    Me.lbl_Moeda.AutoSize = True
    Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Moeda.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Moeda.Name = "lbl_Moeda"
    Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
    Me.lbl_Moeda.TabIndex = 168
    Me.lbl_Moeda.Text = "MOEDA"
    '
    'Panel8
    '
    Me.Panel8.Controls.Add(Me.txt_Status)
    Me.Panel8.Controls.Add(Me.lbl_Status)
    Me.Panel8.Controls.Add(Me.btn_Status)
    Me.Panel8.Controls.Add(Me.lkb_Status)
    Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel8.Location = New System.Drawing.Point(0, 192)
    Me.Panel8.Name = "Panel8"
    Me.Panel8.Size = New System.Drawing.Size(1310, 24)
    Me.Panel8.TabIndex = 8
    Me.Panel8.Tag = ""
    '
    'txt_Status
    '
    Me.txt_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Status.Location = New System.Drawing.Point(168, 3)
    Me.txt_Status.Name = "txt_Status"
    Me.txt_Status.Size = New System.Drawing.Size(60, 21)
    Me.txt_Status.TabIndex = 17
    Me.txt_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Status
    '
    Me.lbl_Status.AutoSize = True
    Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Status.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Status.Name = "lbl_Status"
    Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
    Me.lbl_Status.TabIndex = 11
    Me.lbl_Status.Text = "STATUS"
    '
    'btn_Status
    '
    Me.btn_Status.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Status.Location = New System.Drawing.Point(228, 2)
    Me.btn_Status.Name = "btn_Status"
    Me.btn_Status.Size = New System.Drawing.Size(25, 23)
    Me.btn_Status.TabIndex = 18
    Me.btn_Status.Text = "..."
    Me.btn_Status.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Status.UseVisualStyleBackColor = True
    '
    'lkb_Status
    '
    Me.lkb_Status.AutoSize = True
    Me.lkb_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lkb_Status.LinkColor = System.Drawing.Color.Black
    Me.lkb_Status.Location = New System.Drawing.Point(106, 7)
    Me.lkb_Status.Name = "lkb_Status"
    Me.lkb_Status.Size = New System.Drawing.Size(44, 13)
    Me.lkb_Status.TabIndex = 181
    Me.lkb_Status.TabStop = True
    Me.lkb_Status.Text = "Status"
    '
    'pnl_PrazoEntrega
    '
    Me.pnl_PrazoEntrega.Controls.Add(Me.txt_PrEntrega)
    Me.pnl_PrazoEntrega.Controls.Add(Me.Label13)
    Me.pnl_PrazoEntrega.Controls.Add(Me.btn_PrEntrega)
    Me.pnl_PrazoEntrega.Controls.Add(Me.lbl_PrEntrega)
    Me.pnl_PrazoEntrega.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnl_PrazoEntrega.Location = New System.Drawing.Point(0, 216)
    Me.pnl_PrazoEntrega.Name = "pnl_PrazoEntrega"
    Me.pnl_PrazoEntrega.Size = New System.Drawing.Size(1310, 24)
    Me.pnl_PrazoEntrega.TabIndex = 9
    Me.pnl_PrazoEntrega.Tag = ""
    '
    'txt_PrEntrega
    '
    Me.txt_PrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_PrEntrega.Location = New System.Drawing.Point(168, 3)
    Me.txt_PrEntrega.Name = "txt_PrEntrega"
    Me.txt_PrEntrega.Size = New System.Drawing.Size(60, 21)
    Me.txt_PrEntrega.TabIndex = 19
    Me.txt_PrEntrega.Tag = "tag_prentrega"
    Me.txt_PrEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label13.Location = New System.Drawing.Point(60, 7)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(90, 13)
    Me.Label13.TabIndex = 224
    Me.Label13.Tag = "tag_prentrega"
    Me.Label13.Text = "Prazo de Entrega"
    '
    'btn_PrEntrega
    '
    Me.btn_PrEntrega.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_PrEntrega.Location = New System.Drawing.Point(228, 2)
    Me.btn_PrEntrega.Name = "btn_PrEntrega"
    Me.btn_PrEntrega.Size = New System.Drawing.Size(25, 23)
    Me.btn_PrEntrega.TabIndex = 20
    Me.btn_PrEntrega.TabStop = False
    Me.btn_PrEntrega.Tag = "tag_prentrega"
    Me.btn_PrEntrega.Text = "..."
    Me.btn_PrEntrega.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_PrEntrega.UseVisualStyleBackColor = True
    '
    'lbl_PrEntrega
    '
    Me.lbl_PrEntrega.AutoSize = True
    Me.lbl_PrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_PrEntrega.Location = New System.Drawing.Point(254, 7)
    Me.lbl_PrEntrega.Name = "lbl_PrEntrega"
    Me.lbl_PrEntrega.Size = New System.Drawing.Size(115, 13)
    Me.lbl_PrEntrega.TabIndex = 225
    Me.lbl_PrEntrega.Text = "PRAZO DE ENTREGA"
    '
    'Panel10
    '
    Me.Panel10.Controls.Add(Me.txt_Negociador)
    Me.Panel10.Controls.Add(Me.Label5)
    Me.Panel10.Controls.Add(Me.btn_Negociador)
    Me.Panel10.Controls.Add(Me.lbl_Negociador)
    Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel10.Location = New System.Drawing.Point(0, 240)
    Me.Panel10.Name = "Panel10"
    Me.Panel10.Size = New System.Drawing.Size(1310, 24)
    Me.Panel10.TabIndex = 10
    Me.Panel10.Tag = "tag_negociador"
    '
    'txt_Negociador
    '
    Me.txt_Negociador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Negociador.Location = New System.Drawing.Point(168, 3)
    Me.txt_Negociador.Name = "txt_Negociador"
    Me.txt_Negociador.Size = New System.Drawing.Size(60, 21)
    Me.txt_Negociador.TabIndex = 21
    Me.txt_Negociador.Tag = "tag_negociador"
    Me.txt_Negociador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.Location = New System.Drawing.Point(89, 7)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(61, 13)
    Me.Label5.TabIndex = 228
    Me.Label5.Tag = "tag_negociador"
    Me.Label5.Text = "Negociador"
    '
    'btn_Negociador
    '
    Me.btn_Negociador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Negociador.Location = New System.Drawing.Point(228, 2)
    Me.btn_Negociador.Name = "btn_Negociador"
    Me.btn_Negociador.Size = New System.Drawing.Size(25, 23)
    Me.btn_Negociador.TabIndex = 22
    Me.btn_Negociador.Tag = "tag_negociador"
    Me.btn_Negociador.Text = "..."
    Me.btn_Negociador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Negociador.UseVisualStyleBackColor = True
    '
    'lbl_Negociador
    '
    Me.lbl_Negociador.AutoSize = True
    Me.lbl_Negociador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Negociador.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Negociador.Name = "lbl_Negociador"
    Me.lbl_Negociador.Size = New System.Drawing.Size(80, 13)
    Me.lbl_Negociador.TabIndex = 229
    Me.lbl_Negociador.Text = "NEGOCIADOR"
    '
    'Panel11
    '
    Me.Panel11.Controls.Add(Me.txt_DtEntrega)
    Me.Panel11.Controls.Add(Me.Label14)
    Me.Panel11.Controls.Add(Me.lbl_Nota_Fiscal)
    Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel11.Location = New System.Drawing.Point(0, 288)
    Me.Panel11.Name = "Panel11"
    Me.Panel11.Size = New System.Drawing.Size(1310, 24)
    Me.Panel11.TabIndex = 12
    Me.Panel11.Tag = ""
    '
    'txt_DtEntrega
    '
    Me.txt_DtEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_DtEntrega.Location = New System.Drawing.Point(168, 3)
    Me.txt_DtEntrega.Name = "txt_DtEntrega"
    Me.txt_DtEntrega.Size = New System.Drawing.Size(85, 21)
    Me.txt_DtEntrega.TabIndex = 23
    Me.txt_DtEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label14.Location = New System.Drawing.Point(69, 7)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(81, 13)
    Me.Label14.TabIndex = 44
    Me.Label14.Text = "Data Entrega"
    '
    'lbl_Nota_Fiscal
    '
    Me.lbl_Nota_Fiscal.AutoSize = True
    Me.lbl_Nota_Fiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Nota_Fiscal.LinkColor = System.Drawing.Color.RoyalBlue
    Me.lbl_Nota_Fiscal.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Nota_Fiscal.Name = "lbl_Nota_Fiscal"
    Me.lbl_Nota_Fiscal.Size = New System.Drawing.Size(79, 13)
    Me.lbl_Nota_Fiscal.TabIndex = 272
    Me.lbl_Nota_Fiscal.TabStop = True
    Me.lbl_Nota_Fiscal.Text = "NOTA FISCAL"
    '
    'Panel12
    '
    Me.Panel12.Controls.Add(Me.txt_DtEmissao)
    Me.Panel12.Controls.Add(Me.Label15)
    Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel12.Location = New System.Drawing.Point(0, 312)
    Me.Panel12.Name = "Panel12"
    Me.Panel12.Size = New System.Drawing.Size(1310, 24)
    Me.Panel12.TabIndex = 13
    Me.Panel12.Tag = ""
    '
    'txt_DtEmissao
    '
    Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_DtEmissao.Location = New System.Drawing.Point(168, 3)
    Me.txt_DtEmissao.Name = "txt_DtEmissao"
    Me.txt_DtEmissao.Size = New System.Drawing.Size(85, 21)
    Me.txt_DtEmissao.TabIndex = 24
    Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label15
    '
    Me.Label15.AutoSize = True
    Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label15.Location = New System.Drawing.Point(67, 8)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(83, 13)
    Me.Label15.TabIndex = 46
    Me.Label15.Text = "Data Emissão"
    '
    'Panel13
    '
    Me.Panel13.Controls.Add(Me.txt_DtCarregamento)
    Me.Panel13.Controls.Add(Me.Label3)
    Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel13.Location = New System.Drawing.Point(0, 336)
    Me.Panel13.Name = "Panel13"
    Me.Panel13.Size = New System.Drawing.Size(1310, 24)
    Me.Panel13.TabIndex = 14
    Me.Panel13.Tag = "tag_dtcarregamento"
    '
    'txt_DtCarregamento
    '
    Me.txt_DtCarregamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_DtCarregamento.Location = New System.Drawing.Point(168, 3)
    Me.txt_DtCarregamento.Name = "txt_DtCarregamento"
    Me.txt_DtCarregamento.Size = New System.Drawing.Size(85, 21)
    Me.txt_DtCarregamento.TabIndex = 25
    Me.txt_DtCarregamento.Tag = "tag_dtcarregamento"
    Me.txt_DtCarregamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(48, 8)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(102, 13)
    Me.Label3.TabIndex = 183
    Me.Label3.Tag = "tag_dtcarregamento"
    Me.Label3.Text = "Data Carregamento"
    '
    'Panel14
    '
    Me.Panel14.Controls.Add(Me.txt_NrOrdemCompra)
    Me.Panel14.Controls.Add(Me.lab_NrOrdemCompra)
    Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel14.Location = New System.Drawing.Point(0, 360)
    Me.Panel14.Name = "Panel14"
    Me.Panel14.Size = New System.Drawing.Size(1310, 24)
    Me.Panel14.TabIndex = 15
    Me.Panel14.Tag = "tag_nrordemcompra"
    '
    'txt_NrOrdemCompra
    '
    Me.txt_NrOrdemCompra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_NrOrdemCompra.Location = New System.Drawing.Point(168, 3)
    Me.txt_NrOrdemCompra.MaxLength = 100
    Me.txt_NrOrdemCompra.Name = "txt_NrOrdemCompra"
    Me.txt_NrOrdemCompra.Size = New System.Drawing.Size(353, 21)
    Me.txt_NrOrdemCompra.TabIndex = 26
    Me.txt_NrOrdemCompra.Tag = "tag_nrordemcompra"
    '
    'lab_NrOrdemCompra
    '
    Me.lab_NrOrdemCompra.AutoSize = True
    Me.lab_NrOrdemCompra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lab_NrOrdemCompra.Location = New System.Drawing.Point(38, 6)
    Me.lab_NrOrdemCompra.Name = "lab_NrOrdemCompra"
    Me.lab_NrOrdemCompra.Size = New System.Drawing.Size(112, 13)
    Me.lab_NrOrdemCompra.TabIndex = 196
    Me.lab_NrOrdemCompra.Tag = "tag_nrordemcompra"
    Me.lab_NrOrdemCompra.Text = "Nr. Ordem de Compra"
    '
    'Panel15
    '
    Me.Panel15.Controls.Add(Me.txt_Classifcacao)
    Me.Panel15.Controls.Add(Me.Label7)
    Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel15.Location = New System.Drawing.Point(0, 384)
    Me.Panel15.Name = "Panel15"
    Me.Panel15.Size = New System.Drawing.Size(1310, 24)
    Me.Panel15.TabIndex = 16
    Me.Panel15.Tag = "tag_classificacao"
    '
    'txt_Classifcacao
    '
    Me.txt_Classifcacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Classifcacao.Location = New System.Drawing.Point(168, 3)
    Me.txt_Classifcacao.MaxLength = 30
    Me.txt_Classifcacao.Name = "txt_Classifcacao"
    Me.txt_Classifcacao.Size = New System.Drawing.Size(210, 21)
    Me.txt_Classifcacao.TabIndex = 27
    Me.txt_Classifcacao.Tag = "tag_classificacao"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.Location = New System.Drawing.Point(82, 7)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(68, 13)
    Me.Label7.TabIndex = 203
    Me.Label7.Tag = "tag_classificacao"
    Me.Label7.Text = "Classificação"
    '
    'Panel16
    '
    Me.Panel16.Controls.Add(Me.txt_Validade)
    Me.Panel16.Controls.Add(Me.Label8)
    Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel16.Location = New System.Drawing.Point(0, 408)
    Me.Panel16.Name = "Panel16"
    Me.Panel16.Size = New System.Drawing.Size(1310, 24)
    Me.Panel16.TabIndex = 17
    Me.Panel16.Tag = "tag_validade"
    '
    'txt_Validade
    '
    Me.txt_Validade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Validade.Location = New System.Drawing.Point(168, 3)
    Me.txt_Validade.MaxLength = 30
    Me.txt_Validade.Name = "txt_Validade"
    Me.txt_Validade.Size = New System.Drawing.Size(210, 21)
    Me.txt_Validade.TabIndex = 28
    Me.txt_Validade.Tag = "tag_validade"
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label8.Location = New System.Drawing.Point(103, 7)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(47, 13)
    Me.Label8.TabIndex = 231
    Me.Label8.Tag = "tag_validade"
    Me.Label8.Text = "Validade"
    '
    'Panel17
    '
    Me.Panel17.Controls.Add(Me.txt_Impostos)
    Me.Panel17.Controls.Add(Me.Label9)
    Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel17.Location = New System.Drawing.Point(0, 432)
    Me.Panel17.Name = "Panel17"
    Me.Panel17.Size = New System.Drawing.Size(1310, 24)
    Me.Panel17.TabIndex = 18
    Me.Panel17.Tag = "tag_impostos"
    '
    'txt_Impostos
    '
    Me.txt_Impostos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Impostos.Location = New System.Drawing.Point(168, 3)
    Me.txt_Impostos.Name = "txt_Impostos"
    Me.txt_Impostos.Size = New System.Drawing.Size(353, 21)
    Me.txt_Impostos.TabIndex = 29
    Me.txt_Impostos.Tag = "tag_impostos"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label9.Location = New System.Drawing.Point(99, 7)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(51, 13)
    Me.Label9.TabIndex = 233
    Me.Label9.Tag = "tag_impostos"
    Me.Label9.Text = "Impostos"
    '
    'Panel18
    '
    Me.Panel18.Controls.Add(Me.txt_Atencao)
    Me.Panel18.Controls.Add(Me.Label21)
    Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel18.Location = New System.Drawing.Point(0, 456)
    Me.Panel18.Name = "Panel18"
    Me.Panel18.Size = New System.Drawing.Size(1310, 24)
    Me.Panel18.TabIndex = 19
    Me.Panel18.Tag = "tag_atencao"
    '
    'txt_Atencao
    '
    Me.txt_Atencao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Atencao.Location = New System.Drawing.Point(168, 3)
    Me.txt_Atencao.Name = "txt_Atencao"
    Me.txt_Atencao.Size = New System.Drawing.Size(353, 21)
    Me.txt_Atencao.TabIndex = 30
    Me.txt_Atencao.Tag = "tag_atencao"
    '
    'Label21
    '
    Me.Label21.AutoSize = True
    Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label21.Location = New System.Drawing.Point(120, 6)
    Me.Label21.Name = "Label21"
    Me.Label21.Size = New System.Drawing.Size(30, 13)
    Me.Label21.TabIndex = 241
    Me.Label21.Tag = "tag_atencao"
    Me.Label21.Text = "Att.:"
    '
    'Panel19
    '
    Me.Panel19.Controls.Add(Me.txt_HrEntrega)
    Me.Panel19.Controls.Add(Me.Label38)
    Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel19.Location = New System.Drawing.Point(0, 480)
    Me.Panel19.Name = "Panel19"
    Me.Panel19.Size = New System.Drawing.Size(1310, 24)
    Me.Panel19.TabIndex = 20
    Me.Panel19.Tag = "tag_hrentrega"
    '
    'txt_HrEntrega
    '
    Me.txt_HrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_HrEntrega.Location = New System.Drawing.Point(168, 3)
    Me.txt_HrEntrega.Name = "txt_HrEntrega"
    Me.txt_HrEntrega.Size = New System.Drawing.Size(60, 21)
    Me.txt_HrEntrega.TabIndex = 31
    Me.txt_HrEntrega.Tag = "tag_hrentrega"
    Me.txt_HrEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label38
    '
    Me.Label38.AutoSize = True
    Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label38.Location = New System.Drawing.Point(79, 7)
    Me.Label38.Name = "Label38"
    Me.Label38.Size = New System.Drawing.Size(71, 13)
    Me.Label38.TabIndex = 164
    Me.Label38.Tag = "tag_hrentrega"
    Me.Label38.Text = "Hora Entrega"
    '
    'Panel20
    '
    Me.Panel20.Controls.Add(Me.txt_NrOrdem)
    Me.Panel20.Controls.Add(Me.Label6)
    Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel20.Location = New System.Drawing.Point(0, 504)
    Me.Panel20.Name = "Panel20"
    Me.Panel20.Size = New System.Drawing.Size(1310, 24)
    Me.Panel20.TabIndex = 21
    Me.Panel20.Tag = "tag_nrordem"
    '
    'txt_NrOrdem
    '
    Me.txt_NrOrdem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_NrOrdem.Location = New System.Drawing.Point(168, 3)
    Me.txt_NrOrdem.Name = "txt_NrOrdem"
    Me.txt_NrOrdem.Size = New System.Drawing.Size(60, 21)
    Me.txt_NrOrdem.TabIndex = 32
    Me.txt_NrOrdem.Tag = "tag_nrordem"
    Me.txt_NrOrdem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.Location = New System.Drawing.Point(30, 7)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(120, 13)
    Me.Label6.TabIndex = 178
    Me.Label6.Tag = "tag_nrordem"
    Me.Label6.Text = "Número Ordem Entrega"
    '
    'Panel21
    '
    Me.Panel21.Controls.Add(Me.txt_Frete)
    Me.Panel21.Controls.Add(Me.Label10)
    Me.Panel21.Controls.Add(Me.btn_Frete)
    Me.Panel21.Controls.Add(Me.lbl_Frete)
    Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel21.Location = New System.Drawing.Point(0, 528)
    Me.Panel21.Name = "Panel21"
    Me.Panel21.Size = New System.Drawing.Size(1310, 24)
    Me.Panel21.TabIndex = 25
    Me.Panel21.Tag = ""
    '
    'txt_Frete
    '
    Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Frete.Location = New System.Drawing.Point(168, 3)
    Me.txt_Frete.Name = "txt_Frete"
    Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
    Me.txt_Frete.TabIndex = 33
    Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label10.Location = New System.Drawing.Point(113, 7)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(37, 13)
    Me.Label10.TabIndex = 30
    Me.Label10.Text = "Frete"
    '
    'btn_Frete
    '
    Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Frete.Location = New System.Drawing.Point(228, 2)
    Me.btn_Frete.Name = "btn_Frete"
    Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
    Me.btn_Frete.TabIndex = 34
    Me.btn_Frete.TabStop = False
    Me.btn_Frete.Text = "..."
    Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Frete.UseVisualStyleBackColor = True
    '
    'lbl_Frete
    '
    Me.lbl_Frete.AutoSize = True
    Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Frete.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Frete.Name = "lbl_Frete"
    Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
    Me.lbl_Frete.TabIndex = 190
    Me.lbl_Frete.Text = "FRETE"
    '
    'Panel22
    '
    Me.Panel22.Controls.Add(Me.lkb_Transportador)
    Me.Panel22.Controls.Add(Me.txt_Transportador)
    Me.Panel22.Controls.Add(Me.lbl_Transportador)
    Me.Panel22.Controls.Add(Me.btn_Transportador)
    Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel22.Location = New System.Drawing.Point(0, 576)
    Me.Panel22.Name = "Panel22"
    Me.Panel22.Size = New System.Drawing.Size(1310, 24)
    Me.Panel22.TabIndex = 27
    Me.Panel22.Tag = "tag_transportador"
    '
    'lkb_Transportador
    '
    Me.lkb_Transportador.AutoSize = True
    Me.lkb_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lkb_Transportador.LinkColor = System.Drawing.Color.Black
    Me.lkb_Transportador.Location = New System.Drawing.Point(74, 6)
    Me.lkb_Transportador.Name = "lkb_Transportador"
    Me.lkb_Transportador.Size = New System.Drawing.Size(76, 13)
    Me.lkb_Transportador.TabIndex = 294
    Me.lkb_Transportador.TabStop = True
    Me.lkb_Transportador.Tag = "tag_transportador"
    Me.lkb_Transportador.Text = "Transportador"
    '
    'txt_Transportador
    '
    Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Transportador.Location = New System.Drawing.Point(168, 3)
    Me.txt_Transportador.Name = "txt_Transportador"
    Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
    Me.txt_Transportador.TabIndex = 35
    Me.txt_Transportador.Tag = "tag_transportador"
    Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Transportador
    '
    Me.lbl_Transportador.AutoSize = True
    Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Transportador.Location = New System.Drawing.Point(254, 6)
    Me.lbl_Transportador.Name = "lbl_Transportador"
    Me.lbl_Transportador.Size = New System.Drawing.Size(106, 13)
    Me.lbl_Transportador.TabIndex = 194
    Me.lbl_Transportador.Text = "TRANSPORTADOR"
    '
    'btn_Transportador
    '
    Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Transportador.Location = New System.Drawing.Point(228, 2)
    Me.btn_Transportador.Name = "btn_Transportador"
    Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
    Me.btn_Transportador.TabIndex = 36
    Me.btn_Transportador.TabStop = False
    Me.btn_Transportador.Tag = "tag_transportador"
    Me.btn_Transportador.Text = "..."
    Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Transportador.UseVisualStyleBackColor = True
    '
    'Panel23
    '
    Me.Panel23.Controls.Add(Me.lkb_Veiculo)
    Me.Panel23.Controls.Add(Me.txt_Veiculo)
    Me.Panel23.Controls.Add(Me.lbl_Veiculo)
    Me.Panel23.Controls.Add(Me.btn_Veiculo)
    Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel23.Location = New System.Drawing.Point(0, 600)
    Me.Panel23.Name = "Panel23"
    Me.Panel23.Size = New System.Drawing.Size(1310, 24)
    Me.Panel23.TabIndex = 29
    Me.Panel23.Tag = "tag_veiculo"
    '
    'lkb_Veiculo
    '
    Me.lkb_Veiculo.AutoSize = True
    Me.lkb_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lkb_Veiculo.LinkColor = System.Drawing.Color.Black
    Me.lkb_Veiculo.Location = New System.Drawing.Point(110, 6)
    Me.lkb_Veiculo.Name = "lkb_Veiculo"
    Me.lkb_Veiculo.Size = New System.Drawing.Size(40, 13)
    Me.lkb_Veiculo.TabIndex = 287
    Me.lkb_Veiculo.TabStop = True
    Me.lkb_Veiculo.Tag = "tag_veiculo"
    Me.lkb_Veiculo.Text = "Veículo"
    '
    'txt_Veiculo
    '
    Me.txt_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Veiculo.Location = New System.Drawing.Point(168, 3)
    Me.txt_Veiculo.Name = "txt_Veiculo"
    Me.txt_Veiculo.Size = New System.Drawing.Size(60, 21)
    Me.txt_Veiculo.TabIndex = 37
    Me.txt_Veiculo.Tag = "tag_veiculo"
    Me.txt_Veiculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Veiculo
    '
    Me.lbl_Veiculo.AutoSize = True
    Me.lbl_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Veiculo.Location = New System.Drawing.Point(254, 6)
    Me.lbl_Veiculo.Name = "lbl_Veiculo"
    Me.lbl_Veiculo.Size = New System.Drawing.Size(54, 13)
    Me.lbl_Veiculo.TabIndex = 249
    Me.lbl_Veiculo.Text = "VEICULO"
    '
    'btn_Veiculo
    '
    Me.btn_Veiculo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Veiculo.Location = New System.Drawing.Point(228, 2)
    Me.btn_Veiculo.Name = "btn_Veiculo"
    Me.btn_Veiculo.Size = New System.Drawing.Size(25, 23)
    Me.btn_Veiculo.TabIndex = 38
    Me.btn_Veiculo.TabStop = False
    Me.btn_Veiculo.Tag = "tag_veiculo"
    Me.btn_Veiculo.Text = "..."
    Me.btn_Veiculo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Veiculo.UseVisualStyleBackColor = True
    '
    'Panel24
    '
    Me.Panel24.Controls.Add(Me.txt_Transportador_Redespacho)
    Me.Panel24.Controls.Add(Me.lbl_Transportador_Redespacho)
    Me.Panel24.Controls.Add(Me.btn_Transportador_Redespacho)
    Me.Panel24.Controls.Add(Me.Label45)
    Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel24.Location = New System.Drawing.Point(0, 624)
    Me.Panel24.Name = "Panel24"
    Me.Panel24.Size = New System.Drawing.Size(1310, 24)
    Me.Panel24.TabIndex = 31
    Me.Panel24.Tag = "tag_transportador_redespacho"
    '
    'txt_Transportador_Redespacho
    '
    Me.txt_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Transportador_Redespacho.Location = New System.Drawing.Point(168, 3)
    Me.txt_Transportador_Redespacho.Name = "txt_Transportador_Redespacho"
    Me.txt_Transportador_Redespacho.Size = New System.Drawing.Size(60, 21)
    Me.txt_Transportador_Redespacho.TabIndex = 39
    Me.txt_Transportador_Redespacho.Tag = "tag_transportador_redespacho"
    Me.txt_Transportador_Redespacho.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Transportador_Redespacho
    '
    Me.lbl_Transportador_Redespacho.AutoSize = True
    Me.lbl_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Transportador_Redespacho.Location = New System.Drawing.Point(254, 6)
    Me.lbl_Transportador_Redespacho.Name = "lbl_Transportador_Redespacho"
    Me.lbl_Transportador_Redespacho.Size = New System.Drawing.Size(182, 13)
    Me.lbl_Transportador_Redespacho.TabIndex = 200
    Me.lbl_Transportador_Redespacho.Text = "TRANSPORTADOR REDESPACHO"
    '
    'btn_Transportador_Redespacho
    '
    Me.btn_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Transportador_Redespacho.Location = New System.Drawing.Point(228, 2)
    Me.btn_Transportador_Redespacho.Name = "btn_Transportador_Redespacho"
    Me.btn_Transportador_Redespacho.Size = New System.Drawing.Size(25, 23)
    Me.btn_Transportador_Redespacho.TabIndex = 40
    Me.btn_Transportador_Redespacho.TabStop = False
    Me.btn_Transportador_Redespacho.Tag = "tag_transportador_redespacho"
    Me.btn_Transportador_Redespacho.Text = "..."
    Me.btn_Transportador_Redespacho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Transportador_Redespacho.UseVisualStyleBackColor = True
    '
    'Label45
    '
    Me.Label45.AutoSize = True
    Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label45.Location = New System.Drawing.Point(12, 7)
    Me.Label45.Name = "Label45"
    Me.Label45.Size = New System.Drawing.Size(138, 13)
    Me.Label45.TabIndex = 199
    Me.Label45.Tag = "tag_transportador_redespacho"
    Me.Label45.Text = "Transportador Redespacho"
    '
    'Panel25
    '
    Me.Panel25.Controls.Add(Me.txt_VlFrete)
    Me.Panel25.Controls.Add(Me.Label35)
    Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel25.Location = New System.Drawing.Point(0, 744)
    Me.Panel25.Name = "Panel25"
    Me.Panel25.Size = New System.Drawing.Size(1310, 24)
    Me.Panel25.TabIndex = 37
    Me.Panel25.Tag = "tag_vlfrete"
    '
    'txt_VlFrete
    '
    Me.txt_VlFrete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_VlFrete.Location = New System.Drawing.Point(168, 3)
    Me.txt_VlFrete.Name = "txt_VlFrete"
    Me.txt_VlFrete.Size = New System.Drawing.Size(86, 21)
    Me.txt_VlFrete.TabIndex = 41
    Me.txt_VlFrete.Tag = "tag_vlfrete"
    Me.txt_VlFrete.Text = "0,00"
    Me.txt_VlFrete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label35
    '
    Me.Label35.AutoSize = True
    Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label35.Location = New System.Drawing.Point(90, 7)
    Me.Label35.Name = "Label35"
    Me.Label35.Size = New System.Drawing.Size(60, 13)
    Me.Label35.TabIndex = 73
    Me.Label35.Tag = "tag_vlfrete"
    Me.Label35.Text = "Valor Frete"
    '
    'Panel26
    '
    Me.Panel26.Controls.Add(Me.txt_VlDesconto)
    Me.Panel26.Controls.Add(Me.Label30)
    Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel26.Location = New System.Drawing.Point(0, 792)
    Me.Panel26.Name = "Panel26"
    Me.Panel26.Size = New System.Drawing.Size(1310, 24)
    Me.Panel26.TabIndex = 39
    Me.Panel26.Tag = "tag_vldesconto"
    '
    'txt_VlDesconto
    '
    Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_VlDesconto.Location = New System.Drawing.Point(168, 3)
    Me.txt_VlDesconto.Name = "txt_VlDesconto"
    Me.txt_VlDesconto.Size = New System.Drawing.Size(86, 21)
    Me.txt_VlDesconto.TabIndex = 43
    Me.txt_VlDesconto.Tag = "tag_vldesconto"
    Me.txt_VlDesconto.Text = "0,00"
    Me.txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label30
    '
    Me.Label30.AutoSize = True
    Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label30.Location = New System.Drawing.Point(71, 7)
    Me.Label30.Name = "Label30"
    Me.Label30.Size = New System.Drawing.Size(79, 13)
    Me.Label30.TabIndex = 239
    Me.Label30.Tag = "tag_vldesconto"
    Me.Label30.Text = "Valor Desconto"
    '
    'Panel27
    '
    Me.Panel27.Controls.Add(Me.lbl_PrDesconto_Cascata)
    Me.Panel27.Controls.Add(Me.txt_PrDesconto)
    Me.Panel27.Controls.Add(Me.Label32)
    Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel27.Location = New System.Drawing.Point(0, 816)
    Me.Panel27.Name = "Panel27"
    Me.Panel27.Size = New System.Drawing.Size(1310, 24)
    Me.Panel27.TabIndex = 41
    Me.Panel27.Tag = "tag_prdesconto"
    '
    'lbl_PrDesconto_Cascata
    '
    Me.lbl_PrDesconto_Cascata.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_PrDesconto_Cascata.Location = New System.Drawing.Point(260, 7)
    Me.lbl_PrDesconto_Cascata.Name = "lbl_PrDesconto_Cascata"
    Me.lbl_PrDesconto_Cascata.Size = New System.Drawing.Size(200, 13)
    Me.lbl_PrDesconto_Cascata.TabIndex = 268
    Me.lbl_PrDesconto_Cascata.Text = "0"
    '
    'txt_PrDesconto
    '
    Me.txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_PrDesconto.Location = New System.Drawing.Point(168, 3)
    Me.txt_PrDesconto.Name = "txt_PrDesconto"
    Me.txt_PrDesconto.Size = New System.Drawing.Size(86, 21)
    Me.txt_PrDesconto.TabIndex = 44
    Me.txt_PrDesconto.Tag = "tag_prdesconto"
    Me.txt_PrDesconto.Text = "0,00"
    Me.txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label32
    '
    Me.Label32.AutoSize = True
    Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label32.Location = New System.Drawing.Point(84, 7)
    Me.Label32.Name = "Label32"
    Me.Label32.Size = New System.Drawing.Size(66, 13)
    Me.Label32.TabIndex = 255
    Me.Label32.Tag = "tag_prdesconto"
    Me.Label32.Text = "% Desconto"
    '
    'Panel28
    '
    Me.Panel28.Controls.Add(Me.txt_VlOutras)
    Me.Panel28.Controls.Add(Me.Label34)
    Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel28.Location = New System.Drawing.Point(0, 840)
    Me.Panel28.Name = "Panel28"
    Me.Panel28.Size = New System.Drawing.Size(1310, 24)
    Me.Panel28.TabIndex = 43
    Me.Panel28.Tag = "tag_vloutras"
    '
    'txt_VlOutras
    '
    Me.txt_VlOutras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_VlOutras.Location = New System.Drawing.Point(168, 3)
    Me.txt_VlOutras.Name = "txt_VlOutras"
    Me.txt_VlOutras.Size = New System.Drawing.Size(86, 21)
    Me.txt_VlOutras.TabIndex = 45
    Me.txt_VlOutras.Tag = "tag_vloutras"
    Me.txt_VlOutras.Text = "0,00"
    Me.txt_VlOutras.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label34
    '
    Me.Label34.AutoSize = True
    Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label34.Location = New System.Drawing.Point(72, 7)
    Me.Label34.Name = "Label34"
    Me.Label34.Size = New System.Drawing.Size(78, 13)
    Me.Label34.TabIndex = 221
    Me.Label34.Tag = "tag_vloutras"
    Me.Label34.Text = "Outros Valores"
    '
    'Panel29
    '
    Me.Panel29.Controls.Add(Me.txt_NrVolumes)
    Me.Panel29.Controls.Add(Me.Label42)
    Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel29.Location = New System.Drawing.Point(0, 864)
    Me.Panel29.Name = "Panel29"
    Me.Panel29.Size = New System.Drawing.Size(1310, 24)
    Me.Panel29.TabIndex = 45
    Me.Panel29.Tag = "tag_nrvolumes"
    '
    'txt_NrVolumes
    '
    Me.txt_NrVolumes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_NrVolumes.Location = New System.Drawing.Point(168, 3)
    Me.txt_NrVolumes.Name = "txt_NrVolumes"
    Me.txt_NrVolumes.Size = New System.Drawing.Size(86, 21)
    Me.txt_NrVolumes.TabIndex = 46
    Me.txt_NrVolumes.Tag = "tag_nrvolumes"
    Me.txt_NrVolumes.Text = "0,00"
    Me.txt_NrVolumes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label42
    '
    Me.Label42.AutoSize = True
    Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label42.Location = New System.Drawing.Point(73, 7)
    Me.Label42.Name = "Label42"
    Me.Label42.Size = New System.Drawing.Size(77, 13)
    Me.Label42.TabIndex = 219
    Me.Label42.Tag = "tag_nrvolumes"
    Me.Label42.Text = "Qtde. Volumes"
    '
    'Panel30
    '
    Me.Panel30.Controls.Add(Me.txt_NrPeso_Liquido)
    Me.Panel30.Controls.Add(Me.Label40)
    Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel30.Location = New System.Drawing.Point(0, 888)
    Me.Panel30.Name = "Panel30"
    Me.Panel30.Size = New System.Drawing.Size(1310, 24)
    Me.Panel30.TabIndex = 47
    Me.Panel30.Tag = "tag_nrpeso_liquido"
    '
    'txt_NrPeso_Liquido
    '
    Me.txt_NrPeso_Liquido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_NrPeso_Liquido.Location = New System.Drawing.Point(168, 3)
    Me.txt_NrPeso_Liquido.Name = "txt_NrPeso_Liquido"
    Me.txt_NrPeso_Liquido.Size = New System.Drawing.Size(86, 21)
    Me.txt_NrPeso_Liquido.TabIndex = 47
    Me.txt_NrPeso_Liquido.Tag = "tag_nrpeso_liquido"
    Me.txt_NrPeso_Liquido.Text = "0,00"
    Me.txt_NrPeso_Liquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label40
    '
    Me.Label40.AutoSize = True
    Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label40.Location = New System.Drawing.Point(84, 7)
    Me.Label40.Name = "Label40"
    Me.Label40.Size = New System.Drawing.Size(66, 13)
    Me.Label40.TabIndex = 253
    Me.Label40.Tag = "tag_nrpeso_liquido"
    Me.Label40.Text = "Peso Liquido"
    '
    'Panel31
    '
    Me.Panel31.Controls.Add(Me.txt_NrPeso_Bruto)
    Me.Panel31.Controls.Add(Me.Label41)
    Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel31.Location = New System.Drawing.Point(0, 912)
    Me.Panel31.Name = "Panel31"
    Me.Panel31.Size = New System.Drawing.Size(1310, 24)
    Me.Panel31.TabIndex = 49
    Me.Panel31.Tag = "tag_nrpeso_bruto"
    '
    'txt_NrPeso_Bruto
    '
    Me.txt_NrPeso_Bruto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_NrPeso_Bruto.Location = New System.Drawing.Point(168, 3)
    Me.txt_NrPeso_Bruto.Name = "txt_NrPeso_Bruto"
    Me.txt_NrPeso_Bruto.Size = New System.Drawing.Size(86, 21)
    Me.txt_NrPeso_Bruto.TabIndex = 48
    Me.txt_NrPeso_Bruto.Tag = "tag_nrpeso_bruto"
    Me.txt_NrPeso_Bruto.Text = "0,00"
    Me.txt_NrPeso_Bruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label41
    '
    Me.Label41.AutoSize = True
    Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label41.Location = New System.Drawing.Point(91, 7)
    Me.Label41.Name = "Label41"
    Me.Label41.Size = New System.Drawing.Size(59, 13)
    Me.Label41.TabIndex = 252
    Me.Label41.Tag = "tag_nrpeso_bruto"
    Me.Label41.Text = "Peso Bruto"
    '
    'Panel32
    '
    Me.Panel32.Controls.Add(Me.txt_VlCotacao)
    Me.Panel32.Controls.Add(Me.Label16)
    Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel32.Location = New System.Drawing.Point(0, 936)
    Me.Panel32.Name = "Panel32"
    Me.Panel32.Size = New System.Drawing.Size(1310, 24)
    Me.Panel32.TabIndex = 51
    Me.Panel32.Tag = "tag_vlcotacao"
    '
    'txt_VlCotacao
    '
    Me.txt_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_VlCotacao.Location = New System.Drawing.Point(168, 3)
    Me.txt_VlCotacao.Name = "txt_VlCotacao"
    Me.txt_VlCotacao.Size = New System.Drawing.Size(86, 21)
    Me.txt_VlCotacao.TabIndex = 49
    Me.txt_VlCotacao.Tag = "tag_vlcotacao"
    Me.txt_VlCotacao.Text = "0,00"
    Me.txt_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label16
    '
    Me.Label16.AutoSize = True
    Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label16.Location = New System.Drawing.Point(68, 7)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(82, 13)
    Me.Label16.TabIndex = 235
    Me.Label16.Tag = "tag_vlcotacao"
    Me.Label16.Text = "Cotação Moeda"
    '
    'Panel33
    '
    Me.Panel33.Controls.Add(Me.txt_NrQuilometro_Inicial)
    Me.Panel33.Controls.Add(Me.Label33)
    Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel33.Location = New System.Drawing.Point(0, 960)
    Me.Panel33.Name = "Panel33"
    Me.Panel33.Size = New System.Drawing.Size(1310, 24)
    Me.Panel33.TabIndex = 53
    Me.Panel33.Tag = "tag_NrQuilometro_Inicial"
    '
    'txt_NrQuilometro_Inicial
    '
    Me.txt_NrQuilometro_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_NrQuilometro_Inicial.Location = New System.Drawing.Point(168, 3)
    Me.txt_NrQuilometro_Inicial.Name = "txt_NrQuilometro_Inicial"
    Me.txt_NrQuilometro_Inicial.Size = New System.Drawing.Size(86, 21)
    Me.txt_NrQuilometro_Inicial.TabIndex = 50
    Me.txt_NrQuilometro_Inicial.Tag = "tag_NrQuilometro_Inicial"
    Me.txt_NrQuilometro_Inicial.Text = "0,00"
    Me.txt_NrQuilometro_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label33
    '
    Me.Label33.AutoSize = True
    Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label33.Location = New System.Drawing.Point(99, 7)
    Me.Label33.Name = "Label33"
    Me.Label33.Size = New System.Drawing.Size(51, 13)
    Me.Label33.TabIndex = 259
    Me.Label33.Tag = "tag_NrQuilometro_Inicial"
    Me.Label33.Text = "Km Inicial"
    '
    'Panel34
    '
    Me.Panel34.Controls.Add(Me.txt_NrQuilometro_Final)
    Me.Panel34.Controls.Add(Me.Label36)
    Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel34.Location = New System.Drawing.Point(0, 984)
    Me.Panel34.Name = "Panel34"
    Me.Panel34.Size = New System.Drawing.Size(1310, 24)
    Me.Panel34.TabIndex = 55
    Me.Panel34.Tag = "tag_NrQuilometro_Final"
    '
    'txt_NrQuilometro_Final
    '
    Me.txt_NrQuilometro_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_NrQuilometro_Final.Location = New System.Drawing.Point(168, 3)
    Me.txt_NrQuilometro_Final.Name = "txt_NrQuilometro_Final"
    Me.txt_NrQuilometro_Final.Size = New System.Drawing.Size(86, 21)
    Me.txt_NrQuilometro_Final.TabIndex = 51
    Me.txt_NrQuilometro_Final.Tag = "tag_NrQuilometro_Final"
    Me.txt_NrQuilometro_Final.Text = "0,00"
    Me.txt_NrQuilometro_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label36
    '
    Me.Label36.AutoSize = True
    Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label36.Location = New System.Drawing.Point(104, 7)
    Me.Label36.Name = "Label36"
    Me.Label36.Size = New System.Drawing.Size(46, 13)
    Me.Label36.TabIndex = 258
    Me.Label36.Tag = "tag_NrQuilometro_Final"
    Me.Label36.Text = "Km Final"
    '
    'Panel35
    '
    Me.Panel35.Controls.Add(Me.lbl_Obs)
    Me.Panel35.Controls.Add(Me.btn_Mensagens)
    Me.Panel35.Controls.Add(Me.txt_OBS)
    Me.Panel35.Controls.Add(Me.Label2)
    Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel35.Location = New System.Drawing.Point(0, 1008)
    Me.Panel35.Name = "Panel35"
    Me.Panel35.Size = New System.Drawing.Size(1310, 35)
    Me.Panel35.TabIndex = 57
    Me.Panel35.Tag = "tag_obs"
    '
    'lbl_Obs
    '
    Me.lbl_Obs.AutoSize = True
    Me.lbl_Obs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Obs.Location = New System.Drawing.Point(289, 9)
    Me.lbl_Obs.Name = "lbl_Obs"
    Me.lbl_Obs.Size = New System.Drawing.Size(0, 13)
    Me.lbl_Obs.TabIndex = 67
    '
    'btn_Mensagens
    '
    Me.btn_Mensagens.Location = New System.Drawing.Point(855, 8)
    Me.btn_Mensagens.Name = "btn_Mensagens"
    Me.btn_Mensagens.Size = New System.Drawing.Size(29, 23)
    Me.btn_Mensagens.TabIndex = 66
    Me.btn_Mensagens.Text = "..."
    Me.btn_Mensagens.UseVisualStyleBackColor = True
    '
    'Panel36
    '
    Me.Panel36.Controls.Add(Me.txt_Observacoes_Internas)
    Me.Panel36.Controls.Add(Me.Label19)
    Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel36.Location = New System.Drawing.Point(0, 1043)
    Me.Panel36.Name = "Panel36"
    Me.Panel36.Size = New System.Drawing.Size(1310, 41)
    Me.Panel36.TabIndex = 59
    Me.Panel36.Tag = "tag_observacoes_internas"
    '
    'pnl_Principal
    '
    Me.pnl_Principal.AutoScroll = True
    Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
    Me.pnl_Principal.Controls.Add(Me.Panel9)
    Me.pnl_Principal.Controls.Add(Me.Panel36)
    Me.pnl_Principal.Controls.Add(Me.Panel35)
    Me.pnl_Principal.Controls.Add(Me.Panel34)
    Me.pnl_Principal.Controls.Add(Me.Panel33)
    Me.pnl_Principal.Controls.Add(Me.Panel32)
    Me.pnl_Principal.Controls.Add(Me.Panel31)
    Me.pnl_Principal.Controls.Add(Me.Panel30)
    Me.pnl_Principal.Controls.Add(Me.Panel29)
    Me.pnl_Principal.Controls.Add(Me.Panel28)
    Me.pnl_Principal.Controls.Add(Me.Panel27)
    Me.pnl_Principal.Controls.Add(Me.Panel26)
    Me.pnl_Principal.Controls.Add(Me.pnlValorFreteFob)
    Me.pnl_Principal.Controls.Add(Me.Panel25)
    Me.pnl_Principal.Controls.Add(Me.pnlIntermediadorPagador)
    Me.pnl_Principal.Controls.Add(Me.pnlEntidadeIntermediador)
    Me.pnl_Principal.Controls.Add(Me.pnl_Tabela_Preco)
    Me.pnl_Principal.Controls.Add(Me.Panel37)
    Me.pnl_Principal.Controls.Add(Me.Panel24)
    Me.pnl_Principal.Controls.Add(Me.Panel23)
    Me.pnl_Principal.Controls.Add(Me.Panel22)
    Me.pnl_Principal.Controls.Add(Me.pnlEnderecoEntrega)
    Me.pnl_Principal.Controls.Add(Me.Panel21)
    Me.pnl_Principal.Controls.Add(Me.Panel20)
    Me.pnl_Principal.Controls.Add(Me.Panel19)
    Me.pnl_Principal.Controls.Add(Me.Panel18)
    Me.pnl_Principal.Controls.Add(Me.Panel17)
    Me.pnl_Principal.Controls.Add(Me.Panel16)
    Me.pnl_Principal.Controls.Add(Me.Panel15)
    Me.pnl_Principal.Controls.Add(Me.Panel14)
    Me.pnl_Principal.Controls.Add(Me.Panel13)
    Me.pnl_Principal.Controls.Add(Me.Panel12)
    Me.pnl_Principal.Controls.Add(Me.Panel11)
    Me.pnl_Principal.Controls.Add(Me.Panel38)
    Me.pnl_Principal.Controls.Add(Me.Panel10)
    Me.pnl_Principal.Controls.Add(Me.pnl_PrazoEntrega)
    Me.pnl_Principal.Controls.Add(Me.Panel8)
    Me.pnl_Principal.Controls.Add(Me.Panel7)
    Me.pnl_Principal.Controls.Add(Me.Panel6)
    Me.pnl_Principal.Controls.Add(Me.Panel5)
    Me.pnl_Principal.Controls.Add(Me.Panel4)
    Me.pnl_Principal.Controls.Add(Me.Panel3)
    Me.pnl_Principal.Controls.Add(Me.Panel2)
    Me.pnl_Principal.Controls.Add(Me.Panel1)
    Me.pnl_Principal.Controls.Add(Me.lay_Produto)
    Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
    Me.pnl_Principal.Name = "pnl_Principal"
    Me.pnl_Principal.Size = New System.Drawing.Size(1327, 585)
    Me.pnl_Principal.TabIndex = 1
    '
    'Panel9
    '
    Me.Panel9.Controls.Add(Me.txtUltimaClassificacao)
    Me.Panel9.Controls.Add(Me.Label17)
    Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel9.Location = New System.Drawing.Point(0, 1084)
    Me.Panel9.Name = "Panel9"
    Me.Panel9.Size = New System.Drawing.Size(1310, 24)
    Me.Panel9.TabIndex = 192
    Me.Panel9.Tag = ""
    Me.Panel9.Visible = False
    '
    'txtUltimaClassificacao
    '
    Me.txtUltimaClassificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtUltimaClassificacao.Location = New System.Drawing.Point(168, 3)
    Me.txtUltimaClassificacao.Name = "txtUltimaClassificacao"
    Me.txtUltimaClassificacao.Size = New System.Drawing.Size(86, 21)
    Me.txtUltimaClassificacao.TabIndex = 51
    Me.txtUltimaClassificacao.Tag = "tag_NrQuilometro_Final"
    Me.txtUltimaClassificacao.Text = "0,00"
    Me.txtUltimaClassificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label17
    '
    Me.Label17.AutoSize = True
    Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label17.Location = New System.Drawing.Point(50, 7)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(100, 13)
    Me.Label17.TabIndex = 258
    Me.Label17.Tag = ""
    Me.Label17.Text = "Ultima Classificação"
    '
    'pnlValorFreteFob
    '
    Me.pnlValorFreteFob.Controls.Add(Me.txtValorFreteFOB)
    Me.pnlValorFreteFob.Controls.Add(Me.Label11)
    Me.pnlValorFreteFob.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlValorFreteFob.Location = New System.Drawing.Point(0, 768)
    Me.pnlValorFreteFob.Name = "pnlValorFreteFob"
    Me.pnlValorFreteFob.Size = New System.Drawing.Size(1310, 24)
    Me.pnlValorFreteFob.TabIndex = 60
    Me.pnlValorFreteFob.Tag = "tag_vlfretefob"
    '
    'txtValorFreteFOB
    '
    Me.txtValorFreteFOB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtValorFreteFOB.Location = New System.Drawing.Point(168, 3)
    Me.txtValorFreteFOB.Name = "txtValorFreteFOB"
    Me.txtValorFreteFOB.Size = New System.Drawing.Size(86, 21)
    Me.txtValorFreteFOB.TabIndex = 42
    Me.txtValorFreteFOB.Tag = "tag_vlfretefob"
    Me.txtValorFreteFOB.Text = "0,00"
    Me.txtValorFreteFOB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label11.Location = New System.Drawing.Point(67, 7)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(83, 13)
    Me.Label11.TabIndex = 73
    Me.Label11.Tag = "tag_vlfretefob"
    Me.Label11.Text = "Valor Frete FOB"
    '
    'pnlIntermediadorPagador
    '
    Me.pnlIntermediadorPagador.Controls.Add(Me.txtIntermediadorPagador)
    Me.pnlIntermediadorPagador.Controls.Add(Me.btnIntermediadorPagador)
    Me.pnlIntermediadorPagador.Controls.Add(Me.lblIntermediadorPagador)
    Me.pnlIntermediadorPagador.Controls.Add(Me.Label24)
    Me.pnlIntermediadorPagador.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlIntermediadorPagador.Location = New System.Drawing.Point(0, 720)
    Me.pnlIntermediadorPagador.Name = "pnlIntermediadorPagador"
    Me.pnlIntermediadorPagador.Size = New System.Drawing.Size(1310, 24)
    Me.pnlIntermediadorPagador.TabIndex = 194
    '
    'txtIntermediadorPagador
    '
    Me.txtIntermediadorPagador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtIntermediadorPagador.Location = New System.Drawing.Point(168, 2)
    Me.txtIntermediadorPagador.Name = "txtIntermediadorPagador"
    Me.txtIntermediadorPagador.Size = New System.Drawing.Size(60, 21)
    Me.txtIntermediadorPagador.TabIndex = 252
    Me.txtIntermediadorPagador.Tag = ""
    Me.txtIntermediadorPagador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btnIntermediadorPagador
    '
    Me.btnIntermediadorPagador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnIntermediadorPagador.Location = New System.Drawing.Point(228, 1)
    Me.btnIntermediadorPagador.Name = "btnIntermediadorPagador"
    Me.btnIntermediadorPagador.Size = New System.Drawing.Size(25, 23)
    Me.btnIntermediadorPagador.TabIndex = 253
    Me.btnIntermediadorPagador.TabStop = False
    Me.btnIntermediadorPagador.Tag = ""
    Me.btnIntermediadorPagador.Text = "..."
    Me.btnIntermediadorPagador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnIntermediadorPagador.UseVisualStyleBackColor = True
    '
    'lblIntermediadorPagador
    '
    Me.lblIntermediadorPagador.AutoSize = True
    Me.lblIntermediadorPagador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblIntermediadorPagador.Location = New System.Drawing.Point(255, 6)
    Me.lblIntermediadorPagador.Name = "lblIntermediadorPagador"
    Me.lblIntermediadorPagador.Size = New System.Drawing.Size(173, 13)
    Me.lblIntermediadorPagador.TabIndex = 254
    Me.lblIntermediadorPagador.Text = "INTERMEDIADOR PAGAMENTO"
    '
    'Label24
    '
    Me.Label24.AutoSize = True
    Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label24.Location = New System.Drawing.Point(16, 6)
    Me.Label24.Name = "Label24"
    Me.Label24.Size = New System.Drawing.Size(132, 13)
    Me.Label24.TabIndex = 251
    Me.Label24.Tag = ""
    Me.Label24.Text = "Intermediador Pagamento"
    '
    'pnlEntidadeIntermediador
    '
    Me.pnlEntidadeIntermediador.Controls.Add(Me.txtEntidadeIntermediador)
    Me.pnlEntidadeIntermediador.Controls.Add(Me.btnEntidadeIntermediador)
    Me.pnlEntidadeIntermediador.Controls.Add(Me.lblEntidadeIntermediador)
    Me.pnlEntidadeIntermediador.Controls.Add(Me.Label54)
    Me.pnlEntidadeIntermediador.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlEntidadeIntermediador.Location = New System.Drawing.Point(0, 696)
    Me.pnlEntidadeIntermediador.Name = "pnlEntidadeIntermediador"
    Me.pnlEntidadeIntermediador.Size = New System.Drawing.Size(1310, 24)
    Me.pnlEntidadeIntermediador.TabIndex = 193
    Me.pnlEntidadeIntermediador.Tag = ""
    '
    'txtEntidadeIntermediador
    '
    Me.txtEntidadeIntermediador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtEntidadeIntermediador.Location = New System.Drawing.Point(168, 2)
    Me.txtEntidadeIntermediador.Name = "txtEntidadeIntermediador"
    Me.txtEntidadeIntermediador.Size = New System.Drawing.Size(60, 21)
    Me.txtEntidadeIntermediador.TabIndex = 248
    Me.txtEntidadeIntermediador.Tag = ""
    Me.txtEntidadeIntermediador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btnEntidadeIntermediador
    '
    Me.btnEntidadeIntermediador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnEntidadeIntermediador.Location = New System.Drawing.Point(228, 1)
    Me.btnEntidadeIntermediador.Name = "btnEntidadeIntermediador"
    Me.btnEntidadeIntermediador.Size = New System.Drawing.Size(25, 23)
    Me.btnEntidadeIntermediador.TabIndex = 249
    Me.btnEntidadeIntermediador.TabStop = False
    Me.btnEntidadeIntermediador.Tag = ""
    Me.btnEntidadeIntermediador.Text = "..."
    Me.btnEntidadeIntermediador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnEntidadeIntermediador.UseVisualStyleBackColor = True
    '
    'lblEntidadeIntermediador
    '
    Me.lblEntidadeIntermediador.AutoSize = True
    Me.lblEntidadeIntermediador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblEntidadeIntermediador.Location = New System.Drawing.Point(255, 6)
    Me.lblEntidadeIntermediador.Name = "lblEntidadeIntermediador"
    Me.lblEntidadeIntermediador.Size = New System.Drawing.Size(159, 13)
    Me.lblEntidadeIntermediador.TabIndex = 250
    Me.lblEntidadeIntermediador.Text = "ENTIDADE INTERMEDIADOR"
    '
    'Label54
    '
    Me.Label54.AutoSize = True
    Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label54.Location = New System.Drawing.Point(30, 6)
    Me.Label54.Name = "Label54"
    Me.Label54.Size = New System.Drawing.Size(120, 13)
    Me.Label54.TabIndex = 86
    Me.Label54.Tag = ""
    Me.Label54.Text = "Entidade Intermediador"
    '
    'pnl_Tabela_Preco
    '
    Me.pnl_Tabela_Preco.Controls.Add(Me.lkb_Tabela_Preco)
    Me.pnl_Tabela_Preco.Controls.Add(Me.txt_Tabela_Preco)
    Me.pnl_Tabela_Preco.Controls.Add(Me.btn_Tabela_Preco)
    Me.pnl_Tabela_Preco.Controls.Add(Me.lbl_Tabela_Preco)
    Me.pnl_Tabela_Preco.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnl_Tabela_Preco.Location = New System.Drawing.Point(0, 672)
    Me.pnl_Tabela_Preco.Name = "pnl_Tabela_Preco"
    Me.pnl_Tabela_Preco.Size = New System.Drawing.Size(1310, 24)
    Me.pnl_Tabela_Preco.TabIndex = 35
    Me.pnl_Tabela_Preco.Tag = "tag_Tabela_Preco"
    '
    'lkb_Tabela_Preco
    '
    Me.lkb_Tabela_Preco.AutoSize = True
    Me.lkb_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lkb_Tabela_Preco.LinkColor = System.Drawing.Color.Black
    Me.lkb_Tabela_Preco.Location = New System.Drawing.Point(81, 7)
    Me.lkb_Tabela_Preco.Name = "lkb_Tabela_Preco"
    Me.lkb_Tabela_Preco.Size = New System.Drawing.Size(69, 13)
    Me.lkb_Tabela_Preco.TabIndex = 297
    Me.lkb_Tabela_Preco.TabStop = True
    Me.lkb_Tabela_Preco.Tag = "tag_Tabela_Preco"
    Me.lkb_Tabela_Preco.Text = "Tabela Preço"
    '
    'txt_Tabela_Preco
    '
    Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Tabela_Preco.Location = New System.Drawing.Point(168, 3)
    Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
    Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
    Me.txt_Tabela_Preco.TabIndex = 244
    Me.txt_Tabela_Preco.Tag = "tag_Tabela_Preco"
    Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_Tabela_Preco
    '
    Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Tabela_Preco.Location = New System.Drawing.Point(228, 2)
    Me.btn_Tabela_Preco.Name = "btn_Tabela_Preco"
    Me.btn_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
    Me.btn_Tabela_Preco.TabIndex = 245
    Me.btn_Tabela_Preco.TabStop = False
    Me.btn_Tabela_Preco.Tag = "tag_Tabela_Preco"
    Me.btn_Tabela_Preco.Text = "..."
    Me.btn_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Tabela_Preco.UseVisualStyleBackColor = True
    '
    'lbl_Tabela_Preco
    '
    Me.lbl_Tabela_Preco.AutoSize = True
    Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(255, 7)
    Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
    Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(88, 13)
    Me.lbl_Tabela_Preco.TabIndex = 247
    Me.lbl_Tabela_Preco.Text = "TABELA PRECO"
    '
    'Panel37
    '
    Me.Panel37.Controls.Add(Me.lkb_Obra)
    Me.Panel37.Controls.Add(Me.txt_Obra)
    Me.Panel37.Controls.Add(Me.btn_Obra)
    Me.Panel37.Controls.Add(Me.lbl_Obra)
    Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel37.Location = New System.Drawing.Point(0, 648)
    Me.Panel37.Name = "Panel37"
    Me.Panel37.Size = New System.Drawing.Size(1310, 24)
    Me.Panel37.TabIndex = 33
    Me.Panel37.Tag = "tag_Obra"
    '
    'lkb_Obra
    '
    Me.lkb_Obra.AutoSize = True
    Me.lkb_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lkb_Obra.LinkColor = System.Drawing.Color.Black
    Me.lkb_Obra.Location = New System.Drawing.Point(119, 7)
    Me.lkb_Obra.Name = "lkb_Obra"
    Me.lkb_Obra.Size = New System.Drawing.Size(31, 13)
    Me.lkb_Obra.TabIndex = 295
    Me.lkb_Obra.TabStop = True
    Me.lkb_Obra.Tag = "tag_Obra"
    Me.lkb_Obra.Text = "Obra"
    '
    'txt_Obra
    '
    Me.txt_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Obra.Location = New System.Drawing.Point(168, 3)
    Me.txt_Obra.Name = "txt_Obra"
    Me.txt_Obra.Size = New System.Drawing.Size(60, 21)
    Me.txt_Obra.TabIndex = 31
    Me.txt_Obra.Tag = "tag_Obra"
    Me.txt_Obra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_Obra
    '
    Me.btn_Obra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Obra.Location = New System.Drawing.Point(228, 2)
    Me.btn_Obra.Name = "btn_Obra"
    Me.btn_Obra.Size = New System.Drawing.Size(25, 23)
    Me.btn_Obra.TabIndex = 32
    Me.btn_Obra.TabStop = False
    Me.btn_Obra.Tag = "tag_Obra"
    Me.btn_Obra.Text = "..."
    Me.btn_Obra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Obra.UseVisualStyleBackColor = True
    '
    'lbl_Obra
    '
    Me.lbl_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Obra.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Obra.Name = "lbl_Obra"
    Me.lbl_Obra.Size = New System.Drawing.Size(200, 13)
    Me.lbl_Obra.TabIndex = 267
    Me.lbl_Obra.Text = "OBRA"
    '
    'pnlEnderecoEntrega
    '
    Me.pnlEnderecoEntrega.Controls.Add(Me.txtEnderecoEntrega)
    Me.pnlEnderecoEntrega.Controls.Add(Me.btnEnderecoEntrega)
    Me.pnlEnderecoEntrega.Controls.Add(Me.lblEnderecoEntrega)
    Me.pnlEnderecoEntrega.Controls.Add(Me.Label50)
    Me.pnlEnderecoEntrega.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlEnderecoEntrega.Location = New System.Drawing.Point(0, 552)
    Me.pnlEnderecoEntrega.Name = "pnlEnderecoEntrega"
    Me.pnlEnderecoEntrega.Size = New System.Drawing.Size(1310, 24)
    Me.pnlEnderecoEntrega.TabIndex = 191
    Me.pnlEnderecoEntrega.Tag = ""
    '
    'txtEnderecoEntrega
    '
    Me.txtEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtEnderecoEntrega.Location = New System.Drawing.Point(168, 3)
    Me.txtEnderecoEntrega.Name = "txtEnderecoEntrega"
    Me.txtEnderecoEntrega.Size = New System.Drawing.Size(60, 21)
    Me.txtEnderecoEntrega.TabIndex = 252
    Me.txtEnderecoEntrega.Tag = "tag_Tabela_Preco"
    Me.txtEnderecoEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btnEnderecoEntrega
    '
    Me.btnEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnEnderecoEntrega.Location = New System.Drawing.Point(228, 2)
    Me.btnEnderecoEntrega.Name = "btnEnderecoEntrega"
    Me.btnEnderecoEntrega.Size = New System.Drawing.Size(25, 23)
    Me.btnEnderecoEntrega.TabIndex = 253
    Me.btnEnderecoEntrega.TabStop = False
    Me.btnEnderecoEntrega.Tag = "tag_Tabela_Preco"
    Me.btnEnderecoEntrega.Text = "..."
    Me.btnEnderecoEntrega.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnEnderecoEntrega.UseVisualStyleBackColor = True
    '
    'lblEnderecoEntrega
    '
    Me.lblEnderecoEntrega.AutoSize = True
    Me.lblEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblEnderecoEntrega.Location = New System.Drawing.Point(257, 7)
    Me.lblEnderecoEntrega.Name = "lblEnderecoEntrega"
    Me.lblEnderecoEntrega.Size = New System.Drawing.Size(133, 13)
    Me.lblEnderecoEntrega.TabIndex = 254
    Me.lblEnderecoEntrega.Text = "ENDEREÇO DE ENTREGA"
    '
    'Label50
    '
    Me.Label50.AutoSize = True
    Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label50.Location = New System.Drawing.Point(40, 7)
    Me.Label50.Name = "Label50"
    Me.Label50.Size = New System.Drawing.Size(108, 13)
    Me.Label50.TabIndex = 251
    Me.Label50.Tag = ""
    Me.Label50.Text = "Endereço de Entrega"
    '
    'Panel38
    '
    Me.Panel38.Controls.Add(Me.lkb_Tipo_Pedido)
    Me.Panel38.Controls.Add(Me.txt_Tipo_Pedido)
    Me.Panel38.Controls.Add(Me.btn_Tipo_Pedido)
    Me.Panel38.Controls.Add(Me.lbl_Tipo_Pedido)
    Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel38.Location = New System.Drawing.Point(0, 264)
    Me.Panel38.Name = "Panel38"
    Me.Panel38.Size = New System.Drawing.Size(1310, 24)
    Me.Panel38.TabIndex = 11
    Me.Panel38.Tag = "tag_Tipo_Pedido"
    '
    'lkb_Tipo_Pedido
    '
    Me.lkb_Tipo_Pedido.AutoSize = True
    Me.lkb_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lkb_Tipo_Pedido.LinkColor = System.Drawing.Color.Black
    Me.lkb_Tipo_Pedido.Location = New System.Drawing.Point(73, 7)
    Me.lkb_Tipo_Pedido.Name = "lkb_Tipo_Pedido"
    Me.lkb_Tipo_Pedido.Size = New System.Drawing.Size(77, 13)
    Me.lkb_Tipo_Pedido.TabIndex = 296
    Me.lkb_Tipo_Pedido.TabStop = True
    Me.lkb_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
    Me.lkb_Tipo_Pedido.Text = "Tipo de Pedido"
    '
    'txt_Tipo_Pedido
    '
    Me.txt_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Tipo_Pedido.Location = New System.Drawing.Point(168, 3)
    Me.txt_Tipo_Pedido.Name = "txt_Tipo_Pedido"
    Me.txt_Tipo_Pedido.Size = New System.Drawing.Size(60, 21)
    Me.txt_Tipo_Pedido.TabIndex = 31
    Me.txt_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
    Me.txt_Tipo_Pedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_Tipo_Pedido
    '
    Me.btn_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Tipo_Pedido.Location = New System.Drawing.Point(228, 2)
    Me.btn_Tipo_Pedido.Name = "btn_Tipo_Pedido"
    Me.btn_Tipo_Pedido.Size = New System.Drawing.Size(25, 23)
    Me.btn_Tipo_Pedido.TabIndex = 32
    Me.btn_Tipo_Pedido.TabStop = False
    Me.btn_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
    Me.btn_Tipo_Pedido.Text = "..."
    Me.btn_Tipo_Pedido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Tipo_Pedido.UseVisualStyleBackColor = True
    '
    'lbl_Tipo_Pedido
    '
    Me.lbl_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Tipo_Pedido.Location = New System.Drawing.Point(254, 7)
    Me.lbl_Tipo_Pedido.Name = "lbl_Tipo_Pedido"
    Me.lbl_Tipo_Pedido.Size = New System.Drawing.Size(200, 13)
    Me.lbl_Tipo_Pedido.TabIndex = 267
    Me.lbl_Tipo_Pedido.Text = "TIPO DE PEDIDO"
    '
    'stb_Usuarios
    '
    Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
    Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt, Me.lab_UsuarioAutorizou_Credito, Me.ed_UsuarioAutorizou_Credito, Me.lbl_UsuarioAutorizou_Credito, Me.lab_UsuarioAutorizou_Restricao, Me.ed_UsuarioAutorizou_Restricao, Me.lbl_UsuarioAutorizou_Restricao})
    Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
    Me.stb_Usuarios.Name = "stb_Usuarios"
    Me.stb_Usuarios.Size = New System.Drawing.Size(1327, 22)
    Me.stb_Usuarios.TabIndex = 2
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
    'lab_UsuarioAutorizou_Credito
    '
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
    'lab_UsuarioAutorizou_Restricao
    '
    Me.lab_UsuarioAutorizou_Restricao.Name = "lab_UsuarioAutorizou_Restricao"
    Me.lab_UsuarioAutorizou_Restricao.Size = New System.Drawing.Size(118, 17)
    Me.lab_UsuarioAutorizou_Restricao.Text = " Restrição Autorizada"
    '
    'ed_UsuarioAutorizou_Restricao
    '
    Me.ed_UsuarioAutorizou_Restricao.Name = "ed_UsuarioAutorizou_Restricao"
    Me.ed_UsuarioAutorizou_Restricao.Size = New System.Drawing.Size(31, 17)
    Me.ed_UsuarioAutorizou_Restricao.Text = " por "
    '
    'lbl_UsuarioAutorizou_Restricao
    '
    Me.lbl_UsuarioAutorizou_Restricao.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_UsuarioAutorizou_Restricao.Name = "lbl_UsuarioAutorizou_Restricao"
    Me.lbl_UsuarioAutorizou_Restricao.Size = New System.Drawing.Size(165, 15)
    Me.lbl_UsuarioAutorizou_Restricao.Text = "Usuário Autorizou Restrição "
    '
    'frm_Pedidos
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1327, 746)
    Me.Controls.Add(Me.pnl_Principal)
    Me.Controls.Add(Me.stb_Usuarios)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.bar_Menu)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.KeyPreview = True
    Me.Name = "frm_Pedidos"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Tag = "1"
    Me.Text = "Emissão de Pedidos"
    Me.bar_Menu.ResumeLayout(False)
    Me.bar_Menu.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.lay_Produto.ResumeLayout(False)
    Me.lay_Produto.PerformLayout()
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.Panel3.ResumeLayout(False)
    Me.Panel3.PerformLayout()
    Me.Panel4.ResumeLayout(False)
    Me.Panel4.PerformLayout()
    Me.Panel5.ResumeLayout(False)
    Me.Panel5.PerformLayout()
    Me.Panel6.ResumeLayout(False)
    Me.Panel6.PerformLayout()
    Me.Panel7.ResumeLayout(False)
    Me.Panel7.PerformLayout()
    Me.Panel8.ResumeLayout(False)
    Me.Panel8.PerformLayout()
    Me.pnl_PrazoEntrega.ResumeLayout(False)
    Me.pnl_PrazoEntrega.PerformLayout()
    Me.Panel10.ResumeLayout(False)
    Me.Panel10.PerformLayout()
    Me.Panel11.ResumeLayout(False)
    Me.Panel11.PerformLayout()
    Me.Panel12.ResumeLayout(False)
    Me.Panel12.PerformLayout()
    Me.Panel13.ResumeLayout(False)
    Me.Panel13.PerformLayout()
    Me.Panel14.ResumeLayout(False)
    Me.Panel14.PerformLayout()
    Me.Panel15.ResumeLayout(False)
    Me.Panel15.PerformLayout()
    Me.Panel16.ResumeLayout(False)
    Me.Panel16.PerformLayout()
    Me.Panel17.ResumeLayout(False)
    Me.Panel17.PerformLayout()
    Me.Panel18.ResumeLayout(False)
    Me.Panel18.PerformLayout()
    Me.Panel19.ResumeLayout(False)
    Me.Panel19.PerformLayout()
    Me.Panel20.ResumeLayout(False)
    Me.Panel20.PerformLayout()
    Me.Panel21.ResumeLayout(False)
    Me.Panel21.PerformLayout()
    Me.Panel22.ResumeLayout(False)
    Me.Panel22.PerformLayout()
    Me.Panel23.ResumeLayout(False)
    Me.Panel23.PerformLayout()
    Me.Panel24.ResumeLayout(False)
    Me.Panel24.PerformLayout()
    Me.Panel25.ResumeLayout(False)
    Me.Panel25.PerformLayout()
    Me.Panel26.ResumeLayout(False)
    Me.Panel26.PerformLayout()
    Me.Panel27.ResumeLayout(False)
    Me.Panel27.PerformLayout()
    Me.Panel28.ResumeLayout(False)
    Me.Panel28.PerformLayout()
    Me.Panel29.ResumeLayout(False)
    Me.Panel29.PerformLayout()
    Me.Panel30.ResumeLayout(False)
    Me.Panel30.PerformLayout()
    Me.Panel31.ResumeLayout(False)
    Me.Panel31.PerformLayout()
    Me.Panel32.ResumeLayout(False)
    Me.Panel32.PerformLayout()
    Me.Panel33.ResumeLayout(False)
    Me.Panel33.PerformLayout()
    Me.Panel34.ResumeLayout(False)
    Me.Panel34.PerformLayout()
    Me.Panel35.ResumeLayout(False)
    Me.Panel35.PerformLayout()
    Me.Panel36.ResumeLayout(False)
    Me.Panel36.PerformLayout()
    Me.pnl_Principal.ResumeLayout(False)
    Me.Panel9.ResumeLayout(False)
    Me.Panel9.PerformLayout()
    Me.pnlValorFreteFob.ResumeLayout(False)
    Me.pnlValorFreteFob.PerformLayout()
    Me.pnlIntermediadorPagador.ResumeLayout(False)
    Me.pnlIntermediadorPagador.PerformLayout()
    Me.pnlEntidadeIntermediador.ResumeLayout(False)
    Me.pnlEntidadeIntermediador.PerformLayout()
    Me.pnl_Tabela_Preco.ResumeLayout(False)
    Me.pnl_Tabela_Preco.PerformLayout()
    Me.Panel37.ResumeLayout(False)
    Me.Panel37.PerformLayout()
    Me.pnlEnderecoEntrega.ResumeLayout(False)
    Me.pnlEnderecoEntrega.PerformLayout()
    Me.Panel38.ResumeLayout(False)
    Me.Panel38.PerformLayout()
    Me.stb_Usuarios.ResumeLayout(False)
    Me.stb_Usuarios.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

    End Sub
End Class
