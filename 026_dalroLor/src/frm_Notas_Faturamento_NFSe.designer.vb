Partial Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Notas_Faturamento_NFSe))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_ImprimirLancamentoAtual = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirFatura = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.btn_Detalhamento_Servicos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Parcelas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_DetalhamentoInformacaoExterior = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Integracao_Contabil = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportarXMLNFSeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Reprocessar_Contas_AReceber = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Vincular_Contratos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Contratos_Vinculados = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_DMED = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Nota = New System.Windows.Forms.ToolStripButton()
        Me.btn_Visualiza = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_VisualizarNF = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_VisualizarDanfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReimpressaoDanfeXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnJsonZip = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.VisualizarXMLNFSeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VisualizarPDFNFSeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_CancelaNF = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_NFE = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nfe_Detalhes = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_ConsultaSituacaoNFSe = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ConsultaLoteNFSe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Duplicata = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Refaz_Contabilizacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Boleto = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Importar_Dados = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Custos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Ajustar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Gerar_Financeiro = New System.Windows.Forms.ToolStripButton()
        Me.btnEnviarEDoc = New System.Windows.Forms.ToolStripButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ed_ValorCbs = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ed_ValorIbsEstadual = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ed_ValorBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ed_ValorImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ed_ValorBaseIbsCbs = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ed_ValorIbsMunicipal = New System.Windows.Forms.TextBox()
        Me.lab_VlTotal_Materiais_Contrato = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Materiais_Contrato = New System.Windows.Forms.TextBox()
        Me.lab_VlRetencoes_Produtos = New System.Windows.Forms.Label()
        Me.ed_VlRetencoes_Produtos = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Descontos = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.ed_VlRetencoes = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.ed_VlServicos = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_VlTotalNF = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ed_NrItens = New System.Windows.Forms.TextBox()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.txt_VlDesconto = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ed_NFE = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.ed_Status_NFE = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.ed_NrProtocoloNFE = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbIntegradoEdoc = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_TabelaContabil = New System.Windows.Forms.TextBox()
        Me.btn_TabelaContabil = New System.Windows.Forms.Button()
        Me.lbl_TabelaContabil = New System.Windows.Forms.Label()
        Me.txt_VlCotacao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lkb_Tabela_Preco = New System.Windows.Forms.LinkLabel()
        Me.txt_Tabela_Preco = New System.Windows.Forms.TextBox()
        Me.btn_Tabela_Preco = New System.Windows.Forms.Button()
        Me.lbl_RPS = New System.Windows.Forms.Label()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.btn_Mensagem_ICMS_TRR = New System.Windows.Forms.Button()
        Me.lkb_Moeda = New System.Windows.Forms.LinkLabel()
        Me.txt_OBSSped = New System.Windows.Forms.TextBox()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.btn_OBSSped = New System.Windows.Forms.Button()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.lbl_OBSSped = New System.Windows.Forms.Label()
        Me.lkb_Indicador_Venda = New System.Windows.Forms.LinkLabel()
        Me.btn_Regra_OBS = New System.Windows.Forms.Button()
        Me.lbl_Vendedor_Indicador_Venda = New System.Windows.Forms.Label()
        Me.txt_Vendedor_Indicador_Venda = New System.Windows.Forms.TextBox()
        Me.btn_Indicador_Venda = New System.Windows.Forms.Button()
        Me.pnl_TipoNotaFinalidade = New System.Windows.Forms.Panel()
        Me.cmb_TipoNotaFinalidade = New System.Windows.Forms.ComboBox()
        Me.lb_TipoNotaFinalidade = New System.Windows.Forms.Label()
        Me.pnlFinalidadeNFSe = New System.Windows.Forms.Panel()
        Me.lbl_FinalidadeNFSeDescricao = New System.Windows.Forms.Label()
        Me.lb_FinalidadeNFSe = New System.Windows.Forms.Label()
        Me.txt_FinalidadeNFSe = New System.Windows.Forms.TextBox()
        Me.btn_FinalidadeNFSe = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txtTipoOperacao = New System.Windows.Forms.TextBox()
        Me.lblTipoOperacao = New System.Windows.Forms.Label()
        Me.btnTipoOperacao = New System.Windows.Forms.Button()
        Me.btnFormasMultiplasPagamento = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_IntermediarioServico = New System.Windows.Forms.TextBox()
        Me.btn_IntermediarioServico = New System.Windows.Forms.Button()
        Me.lbl_IntermediarioServico = New System.Windows.Forms.Label()
        Me.txt_DtCompetencia = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lkb_Cidade_Prestacao_Servico = New System.Windows.Forms.LinkLabel()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.lkb_Filial = New System.Windows.Forms.LinkLabel()
        Me.txt_Cidade = New System.Windows.Forms.TextBox()
        Me.btn_Cidade = New System.Windows.Forms.Button()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.lbl_Orcamento = New System.Windows.Forms.LinkLabel()
        Me.lkb_Cliente = New System.Windows.Forms.LinkLabel()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.txt_SerieNF = New System.Windows.Forms.TextBox()
        Me.btn_SerieNF = New System.Windows.Forms.Button()
        Me.lbl_SerieNF = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbl_Cod_Modelo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ed_Status = New System.Windows.Forms.TextBox()
        Me.txt_Cliente = New System.Windows.Forms.TextBox()
        Me.btn_Cliente = New System.Windows.Forms.Button()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ed_Documento = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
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
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnl_IntermediadorPagamento = New System.Windows.Forms.Panel()
        Me.txt_IntermediadorPagamento = New System.Windows.Forms.TextBox()
        Me.lb_IntermediadorPagamento = New System.Windows.Forms.Label()
        Me.btn_IntermediadorPagamento = New System.Windows.Forms.Button()
        Me.lbl_IntermediadorPagamentoDescricao = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnl_TipoNotaFinalidade.SuspendLayout()
        Me.pnlFinalidadeNFSe.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnl_IntermediadorPagamento.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Detalhamento, Me.ToolStripSeparator2, Me.btn_Nota, Me.btn_Visualiza, Me.ToolStripSeparator3, Me.btn_CancelaNF, Me.ToolStripSeparator5, Me.btn_NFE, Me.btn_Nfe_Detalhes, Me.ToolStripSeparator4, Me.btn_Duplicata, Me.ToolStripSeparator6, Me.btn_Refaz_Contabilizacao, Me.btn_Boleto, Me.ToolStripSeparator7, Me.btn_Importar_Doc, Me.btn_Importar_Dados, Me.ToolStripSeparator10, Me.btn_Custos, Me.btn_Ajustar, Me.btn_Copiar, Me.ToolStripSeparator12, Me.btn_Historico_Alteracoes, Me.btn_Gerar_Financeiro, Me.btnEnviarEDoc})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1144, 25)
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
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ImprimirLancamentoAtual, Me.btn_ImprimirFatura})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_ImprimirLancamentoAtual
        '
        Me.btn_ImprimirLancamentoAtual.Name = "btn_ImprimirLancamentoAtual"
        Me.btn_ImprimirLancamentoAtual.Size = New System.Drawing.Size(220, 22)
        Me.btn_ImprimirLancamentoAtual.Text = "Imprimir Lançamento Atual"
        '
        'btn_ImprimirFatura
        '
        Me.btn_ImprimirFatura.Name = "btn_ImprimirFatura"
        Me.btn_ImprimirFatura.Size = New System.Drawing.Size(220, 22)
        Me.btn_ImprimirFatura.Text = "Imprimir Fatura"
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
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Servicos, Me.btn_Detalhamento_Parcelas, Me.btn_DetalhamentoInformacaoExterior, Me.ToolStripMenuItem1, Me.btn_Integracao_Contabil, Me.ToolStripSeparator9, Me.ImportarXMLNFSeToolStripMenuItem, Me.ToolStripMenuItem8, Me.btn_Reprocessar_Contas_AReceber, Me.ToolStripMenuItem11, Me.btn_Vincular_Contratos, Me.btn_Contratos_Vinculados, Me.ToolStripMenuItem2, Me.btn_DMED})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Detalhamento_Servicos
        '
        Me.btn_Detalhamento_Servicos.Name = "btn_Detalhamento_Servicos"
        Me.btn_Detalhamento_Servicos.Size = New System.Drawing.Size(389, 22)
        Me.btn_Detalhamento_Servicos.Text = "Detalhamento de Serviços"
        Me.btn_Detalhamento_Servicos.ToolTipText = "Lançamento dos Serviços deste Lançamento"
        '
        'btn_Detalhamento_Parcelas
        '
        Me.btn_Detalhamento_Parcelas.Name = "btn_Detalhamento_Parcelas"
        Me.btn_Detalhamento_Parcelas.Size = New System.Drawing.Size(389, 22)
        Me.btn_Detalhamento_Parcelas.Text = "Detalhamento de Parcelas"
        Me.btn_Detalhamento_Parcelas.ToolTipText = "Lançamento Financeiro deste Lançamento"
        '
        'btn_DetalhamentoInformacaoExterior
        '
        Me.btn_DetalhamentoInformacaoExterior.Name = "btn_DetalhamentoInformacaoExterior"
        Me.btn_DetalhamentoInformacaoExterior.Size = New System.Drawing.Size(389, 22)
        Me.btn_DetalhamentoInformacaoExterior.Text = "Detalhamento de Informações Exterior"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(386, 6)
        '
        'btn_Integracao_Contabil
        '
        Me.btn_Integracao_Contabil.Name = "btn_Integracao_Contabil"
        Me.btn_Integracao_Contabil.Size = New System.Drawing.Size(389, 22)
        Me.btn_Integracao_Contabil.Text = "Integração Contábil"
        Me.btn_Integracao_Contabil.ToolTipText = "Geraçao da Integração deste Lançamento"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(386, 6)
        '
        'ImportarXMLNFSeToolStripMenuItem
        '
        Me.ImportarXMLNFSeToolStripMenuItem.Name = "ImportarXMLNFSeToolStripMenuItem"
        Me.ImportarXMLNFSeToolStripMenuItem.Size = New System.Drawing.Size(389, 22)
        Me.ImportarXMLNFSeToolStripMenuItem.Text = "Importar XML NFS-e"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(386, 6)
        '
        'btn_Reprocessar_Contas_AReceber
        '
        Me.btn_Reprocessar_Contas_AReceber.Name = "btn_Reprocessar_Contas_AReceber"
        Me.btn_Reprocessar_Contas_AReceber.Size = New System.Drawing.Size(389, 22)
        Me.btn_Reprocessar_Contas_AReceber.Text = "Reprocessar Contas a Receber"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(386, 6)
        '
        'btn_Vincular_Contratos
        '
        Me.btn_Vincular_Contratos.Name = "btn_Vincular_Contratos"
        Me.btn_Vincular_Contratos.Size = New System.Drawing.Size(389, 22)
        Me.btn_Vincular_Contratos.Text = "Vincular Contratos"
        '
        'btn_Contratos_Vinculados
        '
        Me.btn_Contratos_Vinculados.Name = "btn_Contratos_Vinculados"
        Me.btn_Contratos_Vinculados.Size = New System.Drawing.Size(389, 22)
        Me.btn_Contratos_Vinculados.Text = "Contratos Vinculados Gerados Automáticamente - Pesquisa"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(386, 6)
        '
        'btn_DMED
        '
        Me.btn_DMED.Name = "btn_DMED"
        Me.btn_DMED.Size = New System.Drawing.Size(389, 22)
        Me.btn_DMED.Text = "DMED - Informações Tomador / Beneficiário"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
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
        Me.btn_Visualiza.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_VisualizarNF, Me.btn_VisualizarDanfe, Me.ReimpressaoDanfeXMLToolStripMenuItem, Me.ToolStripMenuItem3, Me.btnJsonZip, Me.ToolStripSeparator8, Me.VisualizarXMLNFSeToolStripMenuItem, Me.VisualizarPDFNFSeToolStripMenuItem})
        Me.btn_Visualiza.Image = CType(resources.GetObject("btn_Visualiza.Image"), System.Drawing.Image)
        Me.btn_Visualiza.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Visualiza.Name = "btn_Visualiza"
        Me.btn_Visualiza.Size = New System.Drawing.Size(29, 22)
        Me.btn_Visualiza.Text = "Pré Visualização de Documentos"
        '
        'btn_VisualizarNF
        '
        Me.btn_VisualizarNF.Name = "btn_VisualizarNF"
        Me.btn_VisualizarNF.Size = New System.Drawing.Size(210, 22)
        Me.btn_VisualizarNF.Text = "Pré-Visualizar NF"
        '
        'btn_VisualizarDanfe
        '
        Me.btn_VisualizarDanfe.Name = "btn_VisualizarDanfe"
        Me.btn_VisualizarDanfe.Size = New System.Drawing.Size(210, 22)
        Me.btn_VisualizarDanfe.Text = "Pré-Visualizar Danfe"
        '
        'ReimpressaoDanfeXMLToolStripMenuItem
        '
        Me.ReimpressaoDanfeXMLToolStripMenuItem.Name = "ReimpressaoDanfeXMLToolStripMenuItem"
        Me.ReimpressaoDanfeXMLToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ReimpressaoDanfeXMLToolStripMenuItem.Text = "Reimpressão Danfe (XML)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(207, 6)
        '
        'btnJsonZip
        '
        Me.btnJsonZip.Name = "btnJsonZip"
        Me.btnJsonZip.Size = New System.Drawing.Size(210, 22)
        Me.btnJsonZip.Text = "Arquivos Json (ZIP)"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(207, 6)
        '
        'VisualizarXMLNFSeToolStripMenuItem
        '
        Me.VisualizarXMLNFSeToolStripMenuItem.Name = "VisualizarXMLNFSeToolStripMenuItem"
        Me.VisualizarXMLNFSeToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.VisualizarXMLNFSeToolStripMenuItem.Text = "Visualizar XML NFS-e"
        Me.VisualizarXMLNFSeToolStripMenuItem.Visible = False
        '
        'VisualizarPDFNFSeToolStripMenuItem
        '
        Me.VisualizarPDFNFSeToolStripMenuItem.Name = "VisualizarPDFNFSeToolStripMenuItem"
        Me.VisualizarPDFNFSeToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.VisualizarPDFNFSeToolStripMenuItem.Text = "Visualizar PDF NFS-e"
        Me.VisualizarPDFNFSeToolStripMenuItem.Visible = False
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
        Me.btn_Nfe_Detalhes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ConsultaSituacaoNFSe, Me.btn_ConsultaLoteNFSe})
        Me.btn_Nfe_Detalhes.Image = CType(resources.GetObject("btn_Nfe_Detalhes.Image"), System.Drawing.Image)
        Me.btn_Nfe_Detalhes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nfe_Detalhes.Name = "btn_Nfe_Detalhes"
        Me.btn_Nfe_Detalhes.Size = New System.Drawing.Size(29, 22)
        Me.btn_Nfe_Detalhes.ToolTipText = "Detalhamento"
        '
        'btn_ConsultaSituacaoNFSe
        '
        Me.btn_ConsultaSituacaoNFSe.Name = "btn_ConsultaSituacaoNFSe"
        Me.btn_ConsultaSituacaoNFSe.Size = New System.Drawing.Size(204, 22)
        Me.btn_ConsultaSituacaoNFSe.Text = "NFS-e Consulta Situação"
        '
        'btn_ConsultaLoteNFSe
        '
        Me.btn_ConsultaLoteNFSe.Name = "btn_ConsultaLoteNFSe"
        Me.btn_ConsultaLoteNFSe.Size = New System.Drawing.Size(204, 22)
        Me.btn_ConsultaLoteNFSe.Text = "NFS-e Consulta Lote"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Duplicata
        '
        Me.btn_Duplicata.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Duplicata.Image = CType(resources.GetObject("btn_Duplicata.Image"), System.Drawing.Image)
        Me.btn_Duplicata.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Duplicata.Name = "btn_Duplicata"
        Me.btn_Duplicata.Size = New System.Drawing.Size(23, 22)
        Me.btn_Duplicata.Text = "Impressão de Duplicata"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Refaz_Contabilizacao
        '
        Me.btn_Refaz_Contabilizacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Refaz_Contabilizacao.Image = CType(resources.GetObject("btn_Refaz_Contabilizacao.Image"), System.Drawing.Image)
        Me.btn_Refaz_Contabilizacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Refaz_Contabilizacao.Name = "btn_Refaz_Contabilizacao"
        Me.btn_Refaz_Contabilizacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Refaz_Contabilizacao.Text = "Refazer Contabilização do Lançamento Atual"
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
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
        'btn_Ajustar
        '
        Me.btn_Ajustar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajustar.Image = CType(resources.GetObject("btn_Ajustar.Image"), System.Drawing.Image)
        Me.btn_Ajustar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajustar.Name = "btn_Ajustar"
        Me.btn_Ajustar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajustar.ToolTipText = "Ajuste de Base de Impostos"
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
        'btn_Gerar_Financeiro
        '
        Me.btn_Gerar_Financeiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Financeiro.Image = CType(resources.GetObject("btn_Gerar_Financeiro.Image"), System.Drawing.Image)
        Me.btn_Gerar_Financeiro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Financeiro.Name = "btn_Gerar_Financeiro"
        Me.btn_Gerar_Financeiro.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Financeiro.ToolTipText = "Gerar Financeiro Títulos a Receber"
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(77, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Complemento"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ed_ValorCbs)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.ed_ValorIbsEstadual)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.ed_ValorBaseImpostoSeletivo)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.ed_ValorImpostoSeletivo)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.ed_ValorBaseIbsCbs)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.ed_ValorIbsMunicipal)
        Me.GroupBox1.Controls.Add(Me.lab_VlTotal_Materiais_Contrato)
        Me.GroupBox1.Controls.Add(Me.ed_VlTotal_Materiais_Contrato)
        Me.GroupBox1.Controls.Add(Me.lab_VlRetencoes_Produtos)
        Me.GroupBox1.Controls.Add(Me.ed_VlRetencoes_Produtos)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ed_VlTotal_Descontos)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.ed_VlRetencoes)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.ed_VlServicos)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.ed_VlTotalNF)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.ed_NrItens)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 715)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1144, 110)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valores Totais do Lançamento"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(667, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 126
        Me.Label4.Text = "VL. CBS"
        '
        'ed_ValorCbs
        '
        Me.ed_ValorCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorCbs.Location = New System.Drawing.Point(601, 77)
        Me.ed_ValorCbs.Name = "ed_ValorCbs"
        Me.ed_ValorCbs.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorCbs.TabIndex = 125
        Me.ed_ValorCbs.Text = "0,00"
        Me.ed_ValorCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(513, 61)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(85, 13)
        Me.Label13.TabIndex = 124
        Me.Label13.Text = "VL. IBS Estadual"
        '
        'ed_ValorIbsEstadual
        '
        Me.ed_ValorIbsEstadual.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsEstadual.Location = New System.Drawing.Point(488, 77)
        Me.ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
        Me.ed_ValorIbsEstadual.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorIbsEstadual.TabIndex = 123
        Me.ed_ValorIbsEstadual.Text = "0,00"
        Me.ed_ValorIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(45, 61)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(104, 13)
        Me.Label14.TabIndex = 122
        Me.Label14.Text = "VL. Base Imp. Selet."
        '
        'ed_ValorBaseImpostoSeletivo
        '
        Me.ed_ValorBaseImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseImpostoSeletivo.Location = New System.Drawing.Point(36, 77)
        Me.ed_ValorBaseImpostoSeletivo.Name = "ed_ValorBaseImpostoSeletivo"
        Me.ed_ValorBaseImpostoSeletivo.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorBaseImpostoSeletivo.TabIndex = 121
        Me.ed_ValorBaseImpostoSeletivo.Text = "0,00"
        Me.ed_ValorBaseImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(154, 61)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(105, 13)
        Me.Label15.TabIndex = 120
        Me.Label15.Text = "VL. Imposto Seletivo"
        '
        'ed_ValorImpostoSeletivo
        '
        Me.ed_ValorImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorImpostoSeletivo.Location = New System.Drawing.Point(149, 77)
        Me.ed_ValorImpostoSeletivo.Name = "ed_ValorImpostoSeletivo"
        Me.ed_ValorImpostoSeletivo.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorImpostoSeletivo.TabIndex = 119
        Me.ed_ValorImpostoSeletivo.Text = "0,00"
        Me.ed_ValorImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(276, 61)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 13)
        Me.Label16.TabIndex = 118
        Me.Label16.Text = "VL. Base IBS / CBS"
        '
        'ed_ValorBaseIbsCbs
        '
        Me.ed_ValorBaseIbsCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseIbsCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseIbsCbs.Location = New System.Drawing.Point(262, 77)
        Me.ed_ValorBaseIbsCbs.Name = "ed_ValorBaseIbsCbs"
        Me.ed_ValorBaseIbsCbs.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorBaseIbsCbs.TabIndex = 117
        Me.ed_ValorBaseIbsCbs.Text = "0,00"
        Me.ed_ValorBaseIbsCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(398, 61)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(87, 13)
        Me.Label17.TabIndex = 116
        Me.Label17.Text = "VL. IBS Municipal"
        '
        'ed_ValorIbsMunicipal
        '
        Me.ed_ValorIbsMunicipal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsMunicipal.Location = New System.Drawing.Point(375, 77)
        Me.ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
        Me.ed_ValorIbsMunicipal.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorIbsMunicipal.TabIndex = 115
        Me.ed_ValorIbsMunicipal.Text = "0,00"
        Me.ed_ValorIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlTotal_Materiais_Contrato
        '
        Me.lab_VlTotal_Materiais_Contrato.AutoSize = True
        Me.lab_VlTotal_Materiais_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlTotal_Materiais_Contrato.Location = New System.Drawing.Point(634, 17)
        Me.lab_VlTotal_Materiais_Contrato.Name = "lab_VlTotal_Materiais_Contrato"
        Me.lab_VlTotal_Materiais_Contrato.Size = New System.Drawing.Size(77, 13)
        Me.lab_VlTotal_Materiais_Contrato.TabIndex = 114
        Me.lab_VlTotal_Materiais_Contrato.Text = "VL. Mat. Cont."
        Me.lab_VlTotal_Materiais_Contrato.Visible = False
        '
        'ed_VlTotal_Materiais_Contrato
        '
        Me.ed_VlTotal_Materiais_Contrato.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal_Materiais_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Materiais_Contrato.Location = New System.Drawing.Point(601, 33)
        Me.ed_VlTotal_Materiais_Contrato.Name = "ed_VlTotal_Materiais_Contrato"
        Me.ed_VlTotal_Materiais_Contrato.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlTotal_Materiais_Contrato.TabIndex = 113
        Me.ed_VlTotal_Materiais_Contrato.Text = "0,00"
        Me.ed_VlTotal_Materiais_Contrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ed_VlTotal_Materiais_Contrato.Visible = False
        '
        'lab_VlRetencoes_Produtos
        '
        Me.lab_VlRetencoes_Produtos.AutoSize = True
        Me.lab_VlRetencoes_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlRetencoes_Produtos.Location = New System.Drawing.Point(522, 17)
        Me.lab_VlRetencoes_Produtos.Name = "lab_VlRetencoes_Produtos"
        Me.lab_VlRetencoes_Produtos.Size = New System.Drawing.Size(75, 13)
        Me.lab_VlRetencoes_Produtos.TabIndex = 112
        Me.lab_VlRetencoes_Produtos.Text = "VL. Ret. Prod."
        Me.lab_VlRetencoes_Produtos.Visible = False
        '
        'ed_VlRetencoes_Produtos
        '
        Me.ed_VlRetencoes_Produtos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlRetencoes_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlRetencoes_Produtos.Location = New System.Drawing.Point(488, 33)
        Me.ed_VlRetencoes_Produtos.Name = "ed_VlRetencoes_Produtos"
        Me.ed_VlRetencoes_Produtos.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlRetencoes_Produtos.TabIndex = 111
        Me.ed_VlRetencoes_Produtos.Text = "0,00"
        Me.ed_VlRetencoes_Produtos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ed_VlRetencoes_Produtos.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(51, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 106
        Me.Label7.Text = "VL. Desconto Total"
        '
        'ed_VlTotal_Descontos
        '
        Me.ed_VlTotal_Descontos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal_Descontos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Descontos.Location = New System.Drawing.Point(36, 33)
        Me.ed_VlTotal_Descontos.Name = "ed_VlTotal_Descontos"
        Me.ed_VlTotal_Descontos.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlTotal_Descontos.TabIndex = 105
        Me.ed_VlTotal_Descontos.Text = "0,00"
        Me.ed_VlTotal_Descontos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(182, 17)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(76, 13)
        Me.Label44.TabIndex = 104
        Me.Label44.Text = "VL. Retenções"
        '
        'ed_VlRetencoes
        '
        Me.ed_VlRetencoes.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlRetencoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlRetencoes.Location = New System.Drawing.Point(149, 33)
        Me.ed_VlRetencoes.Name = "ed_VlRetencoes"
        Me.ed_VlRetencoes.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlRetencoes.TabIndex = 103
        Me.ed_VlRetencoes.Text = "0,00"
        Me.ed_VlRetencoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(309, 17)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(65, 13)
        Me.Label37.TabIndex = 102
        Me.Label37.Text = "VL. Serviços"
        '
        'ed_VlServicos
        '
        Me.ed_VlServicos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlServicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlServicos.Location = New System.Drawing.Point(262, 33)
        Me.ed_VlServicos.Name = "ed_VlServicos"
        Me.ed_VlServicos.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlServicos.TabIndex = 101
        Me.ed_VlServicos.Text = "0,00"
        Me.ed_VlServicos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(422, 17)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(65, 13)
        Me.Label25.TabIndex = 98
        Me.Label25.Text = "VL. Total NF"
        '
        'ed_VlTotalNF
        '
        Me.ed_VlTotalNF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotalNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotalNF.Location = New System.Drawing.Point(375, 33)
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
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(165, 2)
        Me.txt_OBS.MaxLength = 2000
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(700, 75)
        Me.txt_OBS.TabIndex = 0
        Me.txt_OBS.Tag = "tag_obs"
        '
        'txt_VlDesconto
        '
        Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto.Location = New System.Drawing.Point(165, 124)
        Me.txt_VlDesconto.Name = "txt_VlDesconto"
        Me.txt_VlDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDesconto.TabIndex = 6
        Me.txt_VlDesconto.Tag = "tag_vldesconto"
        Me.txt_VlDesconto.Text = "0,00"
        Me.txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(70, 127)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(79, 13)
        Me.Label30.TabIndex = 79
        Me.Label30.Tag = "tag_vldesconto"
        Me.Label30.Text = "Valor Desconto"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(89, 30)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(60, 13)
        Me.Label31.TabIndex = 96
        Me.Label31.Text = "Chave NFE"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ed_NFE
        '
        Me.ed_NFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NFE.Location = New System.Drawing.Point(165, 27)
        Me.ed_NFE.Name = "ed_NFE"
        Me.ed_NFE.Size = New System.Drawing.Size(520, 21)
        Me.ed_NFE.TabIndex = 1
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(89, 54)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(60, 13)
        Me.Label32.TabIndex = 98
        Me.Label32.Text = "Status NFE"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ed_Status_NFE
        '
        Me.ed_Status_NFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Status_NFE.Location = New System.Drawing.Point(165, 51)
        Me.ed_Status_NFE.Name = "ed_Status_NFE"
        Me.ed_Status_NFE.Size = New System.Drawing.Size(520, 21)
        Me.ed_Status_NFE.TabIndex = 2
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(97, 78)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(52, 13)
        Me.Label36.TabIndex = 101
        Me.Label36.Text = "Protocolo"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ed_NrProtocoloNFE
        '
        Me.ed_NrProtocoloNFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrProtocoloNFE.Location = New System.Drawing.Point(165, 75)
        Me.ed_NrProtocoloNFE.Name = "ed_NrProtocoloNFE"
        Me.ed_NrProtocoloNFE.Size = New System.Drawing.Size(520, 21)
        Me.ed_NrProtocoloNFE.TabIndex = 3
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 15)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.pnl_IntermediadorPagamento)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.pnl_TipoNotaFinalidade)
        Me.pnl_Principal.Controls.Add(Me.pnlFinalidadeNFSe)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1144, 690)
        Me.pnl_Principal.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmbIntegradoEdoc)
        Me.Panel2.Controls.Add(Me.Label52)
        Me.Panel2.Controls.Add(Me.txt_VlDesconto)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.ed_NFE)
        Me.Panel2.Controls.Add(Me.Label31)
        Me.Panel2.Controls.Add(Me.ed_Status_NFE)
        Me.Panel2.Controls.Add(Me.Label32)
        Me.Panel2.Controls.Add(Me.ed_NrProtocoloNFE)
        Me.Panel2.Controls.Add(Me.Label36)
        Me.Panel2.Controls.Add(Me.lbl_RPS)
        Me.Panel2.Controls.Add(Me.txt_OBSSped)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.btn_OBSSped)
        Me.Panel2.Controls.Add(Me.lbl_OBSSped)
        Me.Panel2.Controls.Add(Me.lkb_Indicador_Venda)
        Me.Panel2.Controls.Add(Me.lbl_Vendedor_Indicador_Venda)
        Me.Panel2.Controls.Add(Me.txt_Vendedor_Indicador_Venda)
        Me.Panel2.Controls.Add(Me.btn_Indicador_Venda)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 385)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1127, 171)
        Me.Panel2.TabIndex = 436
        '
        'cmbIntegradoEdoc
        '
        Me.cmbIntegradoEdoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntegradoEdoc.Enabled = False
        Me.cmbIntegradoEdoc.FormattingEnabled = True
        Me.cmbIntegradoEdoc.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIntegradoEdoc.Location = New System.Drawing.Point(165, 3)
        Me.cmbIntegradoEdoc.Name = "cmbIntegradoEdoc"
        Me.cmbIntegradoEdoc.Size = New System.Drawing.Size(85, 21)
        Me.cmbIntegradoEdoc.TabIndex = 0
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(68, 6)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(81, 13)
        Me.Label52.TabIndex = 428
        Me.Label52.Tag = "tag_Destino_Operacao"
        Me.Label52.Text = "Integrado Edoc"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(68, 155)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 421
        Me.Label8.Tag = ""
        Me.Label8.Text = "Tabela Contábil"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_TabelaContabil
        '
        Me.txt_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TabelaContabil.Location = New System.Drawing.Point(165, 152)
        Me.txt_TabelaContabil.Name = "txt_TabelaContabil"
        Me.txt_TabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_TabelaContabil.TabIndex = 8
        Me.txt_TabelaContabil.Tag = "tag_TabelaContabil"
        Me.txt_TabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_TabelaContabil
        '
        Me.btn_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaContabil.Location = New System.Drawing.Point(225, 151)
        Me.btn_TabelaContabil.Name = "btn_TabelaContabil"
        Me.btn_TabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaContabil.TabIndex = 9
        Me.btn_TabelaContabil.TabStop = False
        Me.btn_TabelaContabil.Tag = ""
        Me.btn_TabelaContabil.Text = "..."
        Me.btn_TabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaContabil.UseVisualStyleBackColor = True
        '
        'lbl_TabelaContabil
        '
        Me.lbl_TabelaContabil.AutoSize = True
        Me.lbl_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TabelaContabil.Location = New System.Drawing.Point(256, 155)
        Me.lbl_TabelaContabil.Name = "lbl_TabelaContabil"
        Me.lbl_TabelaContabil.Size = New System.Drawing.Size(104, 13)
        Me.lbl_TabelaContabil.TabIndex = 420
        Me.lbl_TabelaContabil.Text = "TABELACONTABIL"
        '
        'txt_VlCotacao
        '
        Me.txt_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCotacao.Location = New System.Drawing.Point(165, 104)
        Me.txt_VlCotacao.Name = "txt_VlCotacao"
        Me.txt_VlCotacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCotacao.TabIndex = 5
        Me.txt_VlCotacao.Tag = "tag_vlcotacao"
        Me.txt_VlCotacao.Text = "0,00"
        Me.txt_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(67, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 417
        Me.Label5.Tag = "tag_vlcotacao"
        Me.Label5.Text = "Cotação Moeda"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lkb_Tabela_Preco
        '
        Me.lkb_Tabela_Preco.AutoSize = True
        Me.lkb_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Tabela_Preco.LinkColor = System.Drawing.Color.Black
        Me.lkb_Tabela_Preco.Location = New System.Drawing.Point(80, 131)
        Me.lkb_Tabela_Preco.Name = "lkb_Tabela_Preco"
        Me.lkb_Tabela_Preco.Size = New System.Drawing.Size(69, 13)
        Me.lkb_Tabela_Preco.TabIndex = 415
        Me.lkb_Tabela_Preco.TabStop = True
        Me.lkb_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.lkb_Tabela_Preco.Text = "Tabela Preço"
        Me.lkb_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_Tabela_Preco
        '
        Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela_Preco.Location = New System.Drawing.Point(165, 128)
        Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tabela_Preco.TabIndex = 6
        Me.txt_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Tabela_Preco
        '
        Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tabela_Preco.Location = New System.Drawing.Point(225, 127)
        Me.btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        Me.btn_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tabela_Preco.TabIndex = 7
        Me.btn_Tabela_Preco.TabStop = False
        Me.btn_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.btn_Tabela_Preco.Text = "..."
        Me.btn_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tabela_Preco.UseVisualStyleBackColor = True
        '
        'lbl_RPS
        '
        Me.lbl_RPS.AutoSize = True
        Me.lbl_RPS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_RPS.Location = New System.Drawing.Point(691, 78)
        Me.lbl_RPS.Name = "lbl_RPS"
        Me.lbl_RPS.Size = New System.Drawing.Size(29, 13)
        Me.lbl_RPS.TabIndex = 25
        Me.lbl_RPS.Text = "RPS"
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.AutoSize = True
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(256, 131)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Tabela_Preco.TabIndex = 414
        Me.lbl_Tabela_Preco.Text = "TABELA PRECO"
        '
        'btn_Mensagem_ICMS_TRR
        '
        Me.btn_Mensagem_ICMS_TRR.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Mensagem_ICMS_TRR.Location = New System.Drawing.Point(869, 3)
        Me.btn_Mensagem_ICMS_TRR.Name = "btn_Mensagem_ICMS_TRR"
        Me.btn_Mensagem_ICMS_TRR.Size = New System.Drawing.Size(25, 23)
        Me.btn_Mensagem_ICMS_TRR.TabIndex = 1
        Me.btn_Mensagem_ICMS_TRR.TabStop = False
        Me.btn_Mensagem_ICMS_TRR.Text = "..."
        Me.btn_Mensagem_ICMS_TRR.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Mensagem_ICMS_TRR.UseVisualStyleBackColor = True
        '
        'lkb_Moeda
        '
        Me.lkb_Moeda.AutoSize = True
        Me.lkb_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Moeda.LinkColor = System.Drawing.Color.Black
        Me.lkb_Moeda.Location = New System.Drawing.Point(110, 83)
        Me.lkb_Moeda.Name = "lkb_Moeda"
        Me.lkb_Moeda.Size = New System.Drawing.Size(39, 13)
        Me.lkb_Moeda.TabIndex = 411
        Me.lkb_Moeda.TabStop = True
        Me.lkb_Moeda.Tag = "tag_Moeda"
        Me.lkb_Moeda.Text = "Moeda"
        Me.lkb_Moeda.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_OBSSped
        '
        Me.txt_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSSped.Location = New System.Drawing.Point(165, 148)
        Me.txt_OBSSped.MaxLength = 7
        Me.txt_OBSSped.Name = "txt_OBSSped"
        Me.txt_OBSSped.Size = New System.Drawing.Size(60, 21)
        Me.txt_OBSSped.TabIndex = 7
        Me.txt_OBSSped.Tag = "tag_obssped"
        Me.txt_OBSSped.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(165, 80)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 3
        Me.txt_Moeda.Tag = "tag_Moeda"
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(84, 151)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 13)
        Me.Label9.TabIndex = 250
        Me.Label9.Tag = "tag_obssped"
        Me.Label9.Text = "Observação"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(225, 79)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 4
        Me.btn_Moeda.Tag = "tag_Moeda"
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'btn_OBSSped
        '
        Me.btn_OBSSped.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OBSSped.Location = New System.Drawing.Point(225, 147)
        Me.btn_OBSSped.Name = "btn_OBSSped"
        Me.btn_OBSSped.Size = New System.Drawing.Size(25, 23)
        Me.btn_OBSSped.TabIndex = 8
        Me.btn_OBSSped.Tag = "tag_obssped"
        Me.btn_OBSSped.Text = "..."
        Me.btn_OBSSped.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_OBSSped.UseVisualStyleBackColor = True
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(256, 83)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 410
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'lbl_OBSSped
        '
        Me.lbl_OBSSped.AutoSize = True
        Me.lbl_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OBSSped.Location = New System.Drawing.Point(256, 151)
        Me.lbl_OBSSped.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lbl_OBSSped.Name = "lbl_OBSSped"
        Me.lbl_OBSSped.Size = New System.Drawing.Size(550, 13)
        Me.lbl_OBSSped.TabIndex = 31
        Me.lbl_OBSSped.Tag = ""
        Me.lbl_OBSSped.Text = "OBSERVACAO"
        '
        'lkb_Indicador_Venda
        '
        Me.lkb_Indicador_Venda.AutoSize = True
        Me.lkb_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Indicador_Venda.LinkColor = System.Drawing.Color.Black
        Me.lkb_Indicador_Venda.Location = New System.Drawing.Point(64, 102)
        Me.lkb_Indicador_Venda.Name = "lkb_Indicador_Venda"
        Me.lkb_Indicador_Venda.Size = New System.Drawing.Size(85, 13)
        Me.lkb_Indicador_Venda.TabIndex = 405
        Me.lkb_Indicador_Venda.TabStop = True
        Me.lkb_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.lkb_Indicador_Venda.Text = "Indicador Venda"
        Me.lkb_Indicador_Venda.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btn_Regra_OBS
        '
        Me.btn_Regra_OBS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_OBS.Location = New System.Drawing.Point(869, 29)
        Me.btn_Regra_OBS.Name = "btn_Regra_OBS"
        Me.btn_Regra_OBS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_OBS.TabIndex = 2
        Me.btn_Regra_OBS.TabStop = False
        Me.btn_Regra_OBS.Text = "..."
        Me.btn_Regra_OBS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_OBS.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor_Indicador_Venda
        '
        Me.lbl_Vendedor_Indicador_Venda.AutoSize = True
        Me.lbl_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(256, 102)
        Me.lbl_Vendedor_Indicador_Venda.Name = "lbl_Vendedor_Indicador_Venda"
        Me.lbl_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(171, 13)
        Me.lbl_Vendedor_Indicador_Venda.TabIndex = 269
        Me.lbl_Vendedor_Indicador_Venda.Text = "VENDEDOR INDICADOR VENDA"
        '
        'txt_Vendedor_Indicador_Venda
        '
        Me.txt_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(165, 99)
        Me.txt_Vendedor_Indicador_Venda.Name = "txt_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor_Indicador_Venda.TabIndex = 4
        Me.txt_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Indicador_Venda
        '
        Me.btn_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Indicador_Venda.Location = New System.Drawing.Point(225, 98)
        Me.btn_Indicador_Venda.Name = "btn_Indicador_Venda"
        Me.btn_Indicador_Venda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Indicador_Venda.TabIndex = 5
        Me.btn_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.btn_Indicador_Venda.Text = "..."
        Me.btn_Indicador_Venda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Indicador_Venda.UseVisualStyleBackColor = True
        '
        'pnl_TipoNotaFinalidade
        '
        Me.pnl_TipoNotaFinalidade.Controls.Add(Me.cmb_TipoNotaFinalidade)
        Me.pnl_TipoNotaFinalidade.Controls.Add(Me.lb_TipoNotaFinalidade)
        Me.pnl_TipoNotaFinalidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_TipoNotaFinalidade.Location = New System.Drawing.Point(0, 361)
        Me.pnl_TipoNotaFinalidade.Name = "pnl_TipoNotaFinalidade"
        Me.pnl_TipoNotaFinalidade.Size = New System.Drawing.Size(1127, 24)
        Me.pnl_TipoNotaFinalidade.TabIndex = 438
        Me.pnl_TipoNotaFinalidade.Visible = False
        '
        'cmb_TipoNotaFinalidade
        '
        Me.cmb_TipoNotaFinalidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TipoNotaFinalidade.Enabled = False
        Me.cmb_TipoNotaFinalidade.FormattingEnabled = True
        Me.cmb_TipoNotaFinalidade.Location = New System.Drawing.Point(165, 2)
        Me.cmb_TipoNotaFinalidade.Name = "cmb_TipoNotaFinalidade"
        Me.cmb_TipoNotaFinalidade.Size = New System.Drawing.Size(293, 21)
        Me.cmb_TipoNotaFinalidade.TabIndex = 0
        '
        'lb_TipoNotaFinalidade
        '
        Me.lb_TipoNotaFinalidade.AutoSize = True
        Me.lb_TipoNotaFinalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_TipoNotaFinalidade.Location = New System.Drawing.Point(45, 5)
        Me.lb_TipoNotaFinalidade.Name = "lb_TipoNotaFinalidade"
        Me.lb_TipoNotaFinalidade.Size = New System.Drawing.Size(104, 13)
        Me.lb_TipoNotaFinalidade.TabIndex = 430
        Me.lb_TipoNotaFinalidade.Tag = ""
        Me.lb_TipoNotaFinalidade.Text = "Tipo Nota Finalidade"
        Me.lb_TipoNotaFinalidade.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlFinalidadeNFSe
        '
        Me.pnlFinalidadeNFSe.Controls.Add(Me.lbl_FinalidadeNFSeDescricao)
        Me.pnlFinalidadeNFSe.Controls.Add(Me.lb_FinalidadeNFSe)
        Me.pnlFinalidadeNFSe.Controls.Add(Me.txt_FinalidadeNFSe)
        Me.pnlFinalidadeNFSe.Controls.Add(Me.btn_FinalidadeNFSe)
        Me.pnlFinalidadeNFSe.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFinalidadeNFSe.Location = New System.Drawing.Point(0, 337)
        Me.pnlFinalidadeNFSe.Name = "pnlFinalidadeNFSe"
        Me.pnlFinalidadeNFSe.Size = New System.Drawing.Size(1127, 24)
        Me.pnlFinalidadeNFSe.TabIndex = 437
        '
        'lbl_FinalidadeNFSeDescricao
        '
        Me.lbl_FinalidadeNFSeDescricao.AutoSize = True
        Me.lbl_FinalidadeNFSeDescricao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FinalidadeNFSeDescricao.Location = New System.Drawing.Point(257, 5)
        Me.lbl_FinalidadeNFSeDescricao.Name = "lbl_FinalidadeNFSeDescricao"
        Me.lbl_FinalidadeNFSeDescricao.Size = New System.Drawing.Size(201, 13)
        Me.lbl_FinalidadeNFSeDescricao.TabIndex = 480
        Me.lbl_FinalidadeNFSeDescricao.Text = "[Descrição da Finalidade da NFS-e]"
        '
        'lb_FinalidadeNFSe
        '
        Me.lb_FinalidadeNFSe.AutoSize = True
        Me.lb_FinalidadeNFSe.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lb_FinalidadeNFSe.Location = New System.Drawing.Point(47, 5)
        Me.lb_FinalidadeNFSe.Name = "lb_FinalidadeNFSe"
        Me.lb_FinalidadeNFSe.Size = New System.Drawing.Size(102, 13)
        Me.lb_FinalidadeNFSe.TabIndex = 479
        Me.lb_FinalidadeNFSe.Text = "Finalidade da NFS-e"
        Me.lb_FinalidadeNFSe.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_FinalidadeNFSe
        '
        Me.txt_FinalidadeNFSe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FinalidadeNFSe.Location = New System.Drawing.Point(165, 2)
        Me.txt_FinalidadeNFSe.Name = "txt_FinalidadeNFSe"
        Me.txt_FinalidadeNFSe.Size = New System.Drawing.Size(60, 21)
        Me.txt_FinalidadeNFSe.TabIndex = 0
        Me.txt_FinalidadeNFSe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FinalidadeNFSe
        '
        Me.btn_FinalidadeNFSe.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FinalidadeNFSe.Location = New System.Drawing.Point(226, 1)
        Me.btn_FinalidadeNFSe.Name = "btn_FinalidadeNFSe"
        Me.btn_FinalidadeNFSe.Size = New System.Drawing.Size(25, 23)
        Me.btn_FinalidadeNFSe.TabIndex = 1
        Me.btn_FinalidadeNFSe.TabStop = False
        Me.btn_FinalidadeNFSe.Text = "..."
        Me.btn_FinalidadeNFSe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FinalidadeNFSe.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label64)
        Me.Panel1.Controls.Add(Me.txtTipoOperacao)
        Me.Panel1.Controls.Add(Me.lblTipoOperacao)
        Me.Panel1.Controls.Add(Me.btnTipoOperacao)
        Me.Panel1.Controls.Add(Me.btnFormasMultiplasPagamento)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txt_IntermediarioServico)
        Me.Panel1.Controls.Add(Me.btn_IntermediarioServico)
        Me.Panel1.Controls.Add(Me.lbl_IntermediarioServico)
        Me.Panel1.Controls.Add(Me.txt_DtCompetencia)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lkb_Cidade_Prestacao_Servico)
        Me.Panel1.Controls.Add(Me.lkb_Carteira)
        Me.Panel1.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.Panel1.Controls.Add(Me.lkb_Filial)
        Me.Panel1.Controls.Add(Me.txt_Cidade)
        Me.Panel1.Controls.Add(Me.btn_Cidade)
        Me.Panel1.Controls.Add(Me.lbl_Cidade)
        Me.Panel1.Controls.Add(Me.lbl_Orcamento)
        Me.Panel1.Controls.Add(Me.lkb_Cliente)
        Me.Panel1.Controls.Add(Me.txt_Codigo)
        Me.Panel1.Controls.Add(Me.lbl_Cod)
        Me.Panel1.Controls.Add(Me.txt_SerieNF)
        Me.Panel1.Controls.Add(Me.btn_SerieNF)
        Me.Panel1.Controls.Add(Me.lbl_SerieNF)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.lbl_Cod_Modelo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txt_DtEmissao)
        Me.Panel1.Controls.Add(Me.lbl_Status)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.ed_Status)
        Me.Panel1.Controls.Add(Me.txt_Cliente)
        Me.Panel1.Controls.Add(Me.btn_Cliente)
        Me.Panel1.Controls.Add(Me.lbl_Cliente)
        Me.Panel1.Controls.Add(Me.ed_Filial)
        Me.Panel1.Controls.Add(Me.btn_Filial)
        Me.Panel1.Controls.Add(Me.lbl_Filial)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.ed_Documento)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txt_Carteira)
        Me.Panel1.Controls.Add(Me.btn_Carteira)
        Me.Panel1.Controls.Add(Me.lbl_Carteira)
        Me.Panel1.Controls.Add(Me.txt_FrPagto)
        Me.Panel1.Controls.Add(Me.btn_FrPagto)
        Me.Panel1.Controls.Add(Me.lbl_FrPagto)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1127, 315)
        Me.Panel1.TabIndex = 435
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(26, 55)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(123, 13)
        Me.Label64.TabIndex = 481
        Me.Label64.Text = "Tipo Op. Ente Público"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTipoOperacao
        '
        Me.txtTipoOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoOperacao.Location = New System.Drawing.Point(165, 52)
        Me.txtTipoOperacao.Name = "txtTipoOperacao"
        Me.txtTipoOperacao.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoOperacao.TabIndex = 3
        Me.txtTipoOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTipoOperacao
        '
        Me.lblTipoOperacao.AutoSize = True
        Me.lblTipoOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoOperacao.Location = New System.Drawing.Point(256, 55)
        Me.lblTipoOperacao.Name = "lblTipoOperacao"
        Me.lblTipoOperacao.Size = New System.Drawing.Size(177, 13)
        Me.lblTipoOperacao.TabIndex = 480
        Me.lblTipoOperacao.Text = "TIPO OPERAÇÃO ENTE PÚBLICO"
        '
        'btnTipoOperacao
        '
        Me.btnTipoOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoOperacao.Location = New System.Drawing.Point(225, 51)
        Me.btnTipoOperacao.Name = "btnTipoOperacao"
        Me.btnTipoOperacao.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoOperacao.TabIndex = 4
        Me.btnTipoOperacao.TabStop = False
        Me.btnTipoOperacao.Text = "..."
        Me.btnTipoOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoOperacao.UseVisualStyleBackColor = True
        '
        'btnFormasMultiplasPagamento
        '
        Me.btnFormasMultiplasPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormasMultiplasPagamento.Location = New System.Drawing.Point(249, 171)
        Me.btnFormasMultiplasPagamento.Name = "btnFormasMultiplasPagamento"
        Me.btnFormasMultiplasPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btnFormasMultiplasPagamento.TabIndex = 477
        Me.btnFormasMultiplasPagamento.TabStop = False
        Me.btnFormasMultiplasPagamento.Text = "..."
        Me.btnFormasMultiplasPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormasMultiplasPagamento.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(40, 223)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(109, 13)
        Me.Label11.TabIndex = 476
        Me.Label11.Text = "Intermediário Serviço"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_IntermediarioServico
        '
        Me.txt_IntermediarioServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IntermediarioServico.Location = New System.Drawing.Point(165, 220)
        Me.txt_IntermediarioServico.Name = "txt_IntermediarioServico"
        Me.txt_IntermediarioServico.Size = New System.Drawing.Size(60, 21)
        Me.txt_IntermediarioServico.TabIndex = 16
        Me.txt_IntermediarioServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_IntermediarioServico
        '
        Me.btn_IntermediarioServico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_IntermediarioServico.Location = New System.Drawing.Point(225, 219)
        Me.btn_IntermediarioServico.Name = "btn_IntermediarioServico"
        Me.btn_IntermediarioServico.Size = New System.Drawing.Size(25, 23)
        Me.btn_IntermediarioServico.TabIndex = 17
        Me.btn_IntermediarioServico.TabStop = False
        Me.btn_IntermediarioServico.Text = "..."
        Me.btn_IntermediarioServico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_IntermediarioServico.UseVisualStyleBackColor = True
        '
        'lbl_IntermediarioServico
        '
        Me.lbl_IntermediarioServico.AutoSize = True
        Me.lbl_IntermediarioServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_IntermediarioServico.Location = New System.Drawing.Point(256, 223)
        Me.lbl_IntermediarioServico.Name = "lbl_IntermediarioServico"
        Me.lbl_IntermediarioServico.Size = New System.Drawing.Size(149, 13)
        Me.lbl_IntermediarioServico.TabIndex = 475
        Me.lbl_IntermediarioServico.Text = "INTERMEDIÁRIO SERVIÇO"
        '
        'txt_DtCompetencia
        '
        Me.txt_DtCompetencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtCompetencia.Location = New System.Drawing.Point(165, 268)
        Me.txt_DtCompetencia.MaxLength = 8
        Me.txt_DtCompetencia.Name = "txt_DtCompetencia"
        Me.txt_DtCompetencia.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtCompetencia.TabIndex = 19
        Me.txt_DtCompetencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(54, 271)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 472
        Me.Label3.Text = "Data Competência"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lkb_Cidade_Prestacao_Servico
        '
        Me.lkb_Cidade_Prestacao_Servico.AutoSize = True
        Me.lkb_Cidade_Prestacao_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Cidade_Prestacao_Servico.LinkColor = System.Drawing.Color.Black
        Me.lkb_Cidade_Prestacao_Servico.Location = New System.Drawing.Point(20, 199)
        Me.lkb_Cidade_Prestacao_Servico.Name = "lkb_Cidade_Prestacao_Servico"
        Me.lkb_Cidade_Prestacao_Servico.Size = New System.Drawing.Size(129, 13)
        Me.lkb_Cidade_Prestacao_Servico.TabIndex = 470
        Me.lkb_Cidade_Prestacao_Servico.TabStop = True
        Me.lkb_Cidade_Prestacao_Servico.Tag = "tag_Cidade"
        Me.lkb_Cidade_Prestacao_Servico.Text = "Cidade Prestação Serviço"
        Me.lkb_Cidade_Prestacao_Servico.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lkb_Carteira
        '
        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(96, 151)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(53, 13)
        Me.lkb_Carteira.TabIndex = 469
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Text = "Carteira"
        Me.lkb_Carteira.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lkb_Forma_Pagamento
        '
        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(38, 175)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(111, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 468
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
        Me.lkb_Forma_Pagamento.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lkb_Filial
        '
        Me.lkb_Filial.AutoSize = True
        Me.lkb_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Filial.LinkColor = System.Drawing.Color.Black
        Me.lkb_Filial.Location = New System.Drawing.Point(117, 79)
        Me.lkb_Filial.Name = "lkb_Filial"
        Me.lkb_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lkb_Filial.TabIndex = 467
        Me.lkb_Filial.TabStop = True
        Me.lkb_Filial.Text = "Filial"
        Me.lkb_Filial.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_Cidade
        '
        Me.txt_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade.Location = New System.Drawing.Point(165, 196)
        Me.txt_Cidade.Name = "txt_Cidade"
        Me.txt_Cidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade.TabIndex = 14
        Me.txt_Cidade.Tag = "tag_Cidade"
        Me.txt_Cidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Cidade
        '
        Me.btn_Cidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade.Location = New System.Drawing.Point(225, 195)
        Me.btn_Cidade.Name = "btn_Cidade"
        Me.btn_Cidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade.TabIndex = 15
        Me.btn_Cidade.TabStop = False
        Me.btn_Cidade.Tag = "tag_Cidade"
        Me.btn_Cidade.Text = "..."
        Me.btn_Cidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade.UseVisualStyleBackColor = True
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(256, 199)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(ORIGEM_ORCAMENTO, 13)
        Me.lbl_Cidade.TabIndex = 466
        Me.lbl_Cidade.Text = "CIDADE"
        '
        'lbl_Orcamento
        '
        Me.lbl_Orcamento.AutoSize = True
        Me.lbl_Orcamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Orcamento.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lbl_Orcamento.Location = New System.Drawing.Point(257, 247)
        Me.lbl_Orcamento.Name = "lbl_Orcamento"
        Me.lbl_Orcamento.Size = New System.Drawing.Size(76, 13)
        Me.lbl_Orcamento.TabIndex = 456
        Me.lbl_Orcamento.TabStop = True
        Me.lbl_Orcamento.Text = "ORÇAMENTO"
        '
        'lkb_Cliente
        '
        Me.lkb_Cliente.AutoSize = True
        Me.lkb_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Cliente.LinkColor = System.Drawing.Color.Black
        Me.lkb_Cliente.Location = New System.Drawing.Point(103, 31)
        Me.lkb_Cliente.Name = "lkb_Cliente"
        Me.lkb_Cliente.Size = New System.Drawing.Size(46, 13)
        Me.lkb_Cliente.TabIndex = 465
        Me.lkb_Cliente.TabStop = True
        Me.lkb_Cliente.Text = "Cliente"
        Me.lkb_Cliente.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(165, 4)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 0
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(231, 7)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 436
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'txt_SerieNF
        '
        Me.txt_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SerieNF.Location = New System.Drawing.Point(165, 124)
        Me.txt_SerieNF.Name = "txt_SerieNF"
        Me.txt_SerieNF.Size = New System.Drawing.Size(60, 21)
        Me.txt_SerieNF.TabIndex = 8
        Me.txt_SerieNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_SerieNF
        '
        Me.btn_SerieNF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SerieNF.Location = New System.Drawing.Point(225, 123)
        Me.btn_SerieNF.Name = "btn_SerieNF"
        Me.btn_SerieNF.Size = New System.Drawing.Size(25, 23)
        Me.btn_SerieNF.TabIndex = 9
        Me.btn_SerieNF.TabStop = False
        Me.btn_SerieNF.Text = "..."
        Me.btn_SerieNF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SerieNF.UseVisualStyleBackColor = True
        '
        'lbl_SerieNF
        '
        Me.lbl_SerieNF.AutoSize = True
        Me.lbl_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SerieNF.Location = New System.Drawing.Point(256, 127)
        Me.lbl_SerieNF.Name = "lbl_SerieNF"
        Me.lbl_SerieNF.Size = New System.Drawing.Size(114, 13)
        Me.lbl_SerieNF.TabIndex = 451
        Me.lbl_SerieNF.Text = "SERIE NOTA FISCAL"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(50, 127)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 13)
        Me.Label10.TabIndex = 464
        Me.Label10.Text = "Série Nota Fiscal"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_Cod_Modelo
        '
        Me.lbl_Cod_Modelo.AutoSize = True
        Me.lbl_Cod_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod_Modelo.Location = New System.Drawing.Point(256, 295)
        Me.lbl_Cod_Modelo.Name = "lbl_Cod_Modelo"
        Me.lbl_Cod_Modelo.Size = New System.Drawing.Size(79, 13)
        Me.lbl_Cod_Modelo.TabIndex = 458
        Me.lbl_Cod_Modelo.Text = "CÓD MODELO"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(72, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 438
        Me.Label1.Text = "Lançamento"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_DtEmissao
        '
        Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao.Location = New System.Drawing.Point(165, 244)
        Me.txt_DtEmissao.Name = "txt_DtEmissao"
        Me.txt_DtEmissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao.TabIndex = 18
        Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(231, 103)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 444
        Me.lbl_Status.Text = "STATUS"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(105, 103)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 13)
        Me.Label24.TabIndex = 463
        Me.Label24.Text = "Status"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ed_Status
        '
        Me.ed_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Status.Location = New System.Drawing.Point(165, 100)
        Me.ed_Status.Name = "ed_Status"
        Me.ed_Status.Size = New System.Drawing.Size(60, 21)
        Me.ed_Status.TabIndex = 7
        Me.ed_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Cliente
        '
        Me.txt_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cliente.Location = New System.Drawing.Point(165, 28)
        Me.txt_Cliente.Name = "txt_Cliente"
        Me.txt_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cliente.TabIndex = 1
        Me.txt_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Cliente
        '
        Me.btn_Cliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cliente.Location = New System.Drawing.Point(225, 27)
        Me.btn_Cliente.Name = "btn_Cliente"
        Me.btn_Cliente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cliente.TabIndex = 2
        Me.btn_Cliente.TabStop = False
        Me.btn_Cliente.Text = "..."
        Me.btn_Cliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cliente.UseVisualStyleBackColor = True
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(256, 31)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Cliente.TabIndex = 441
        Me.lbl_Cliente.Text = "CLIENTE"
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(165, 76)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 5
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(225, 75)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 6
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(256, 79)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 445
        Me.lbl_Filial.Text = "FILIAL"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(66, 247)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 462
        Me.Label12.Text = "Data Emissão"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ed_Documento
        '
        Me.ed_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Documento.Location = New System.Drawing.Point(165, 292)
        Me.ed_Documento.Name = "ed_Documento"
        Me.ed_Documento.Size = New System.Drawing.Size(85, 21)
        Me.ed_Documento.TabIndex = 20
        Me.ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(43, 295)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 461
        Me.Label6.Text = "Documento Fiscal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(165, 148)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 10
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(225, 147)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 11
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(256, 151)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 459
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(165, 172)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 12
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(225, 171)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 13
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(280, 175)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 460
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt, Me.lab_UsuarioAutorizou_Credito, Me.ed_UsuarioAutorizou_Credito, Me.lbl_UsuarioAutorizou_Credito})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1127, 22)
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
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_OBS)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.btn_Regra_OBS)
        Me.Panel3.Controls.Add(Me.lbl_Moeda)
        Me.Panel3.Controls.Add(Me.btn_Moeda)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.txt_Moeda)
        Me.Panel3.Controls.Add(Me.lkb_Moeda)
        Me.Panel3.Controls.Add(Me.txt_TabelaContabil)
        Me.Panel3.Controls.Add(Me.btn_Mensagem_ICMS_TRR)
        Me.Panel3.Controls.Add(Me.lbl_Tabela_Preco)
        Me.Panel3.Controls.Add(Me.btn_TabelaContabil)
        Me.Panel3.Controls.Add(Me.btn_Tabela_Preco)
        Me.Panel3.Controls.Add(Me.txt_Tabela_Preco)
        Me.Panel3.Controls.Add(Me.lbl_TabelaContabil)
        Me.Panel3.Controls.Add(Me.lkb_Tabela_Preco)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.txt_VlCotacao)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 580)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1127, 185)
        Me.Panel3.TabIndex = 439
        '
        'pnl_IntermediadorPagamento
        '
        Me.pnl_IntermediadorPagamento.Controls.Add(Me.txt_IntermediadorPagamento)
        Me.pnl_IntermediadorPagamento.Controls.Add(Me.lb_IntermediadorPagamento)
        Me.pnl_IntermediadorPagamento.Controls.Add(Me.btn_IntermediadorPagamento)
        Me.pnl_IntermediadorPagamento.Controls.Add(Me.lbl_IntermediadorPagamentoDescricao)
        Me.pnl_IntermediadorPagamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_IntermediadorPagamento.Location = New System.Drawing.Point(0, 556)
        Me.pnl_IntermediadorPagamento.Name = "pnl_IntermediadorPagamento"
        Me.pnl_IntermediadorPagamento.Size = New System.Drawing.Size(1127, 24)
        Me.pnl_IntermediadorPagamento.TabIndex = 440
        Me.pnl_IntermediadorPagamento.Tag = "tag_IntermediadorPagamento"
        '
        'txt_IntermediadorPagamento
        '
        Me.txt_IntermediadorPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IntermediadorPagamento.Location = New System.Drawing.Point(165, 2)
        Me.txt_IntermediadorPagamento.MaxLength = 7
        Me.txt_IntermediadorPagamento.Name = "txt_IntermediadorPagamento"
        Me.txt_IntermediadorPagamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_IntermediadorPagamento.TabIndex = 0
        Me.txt_IntermediadorPagamento.Tag = "tag_IntermediadorPagamento"
        Me.txt_IntermediadorPagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lb_IntermediadorPagamento
        '
        Me.lb_IntermediadorPagamento.AutoSize = True
        Me.lb_IntermediadorPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_IntermediadorPagamento.Location = New System.Drawing.Point(17, 5)
        Me.lb_IntermediadorPagamento.Name = "lb_IntermediadorPagamento"
        Me.lb_IntermediadorPagamento.Size = New System.Drawing.Size(132, 13)
        Me.lb_IntermediadorPagamento.TabIndex = 254
        Me.lb_IntermediadorPagamento.Tag = "tag_IntermediadorPagamento"
        Me.lb_IntermediadorPagamento.Text = "Intermediador Pagamento"
        Me.lb_IntermediadorPagamento.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btn_IntermediadorPagamento
        '
        Me.btn_IntermediadorPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_IntermediadorPagamento.Location = New System.Drawing.Point(225, 1)
        Me.btn_IntermediadorPagamento.Name = "btn_IntermediadorPagamento"
        Me.btn_IntermediadorPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_IntermediadorPagamento.TabIndex = 1
        Me.btn_IntermediadorPagamento.Tag = "tag_IntermediadorPagamento"
        Me.btn_IntermediadorPagamento.Text = "..."
        Me.btn_IntermediadorPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_IntermediadorPagamento.UseVisualStyleBackColor = True
        '
        'lbl_IntermediadorPagamentoDescricao
        '
        Me.lbl_IntermediadorPagamentoDescricao.AutoSize = True
        Me.lbl_IntermediadorPagamentoDescricao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_IntermediadorPagamentoDescricao.Location = New System.Drawing.Point(256, 5)
        Me.lbl_IntermediadorPagamentoDescricao.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lbl_IntermediadorPagamentoDescricao.Name = "lbl_IntermediadorPagamentoDescricao"
        Me.lbl_IntermediadorPagamentoDescricao.Size = New System.Drawing.Size(550, 13)
        Me.lbl_IntermediadorPagamentoDescricao.TabIndex = 253
        Me.lbl_IntermediadorPagamentoDescricao.Tag = "tag_IntermediadorPagamento"
        Me.lbl_IntermediadorPagamentoDescricao.Text = "[Descrição do Intermediador de Pagamento]"
        '
        'frm_Notas_Faturamento_NFSe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1144, 825)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Notas_Faturamento_NFSe"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Nota Fiscal de Venda de Serviços - NFSe"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnl_TipoNotaFinalidade.ResumeLayout(False)
        Me.pnl_TipoNotaFinalidade.PerformLayout()
        Me.pnlFinalidadeNFSe.ResumeLayout(False)
        Me.pnlFinalidadeNFSe.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnl_IntermediadorPagamento.ResumeLayout(False)
        Me.pnl_IntermediadorPagamento.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
