Partial Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Notas_Faturamento))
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
        Me.btnDeclaracaoDeCompra = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.btn_Detalhamento_Itens = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Servicos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Parcelas = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetalhamentoDePagamentosAntecipadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_DocumentosDeArrecadacaoReferenciados = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDetalhamentoTalroLix = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCotaViajante = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnConsultaCotacaoDolar = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnviarNotaTalroLixHomologacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEntregaVenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCancelarNotaTalroLix = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnReprocessarVendaTalroLix = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Complementares = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReferenciarDFeEnteGovernamentalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_InformacoesDeExportacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Integracao_Contabil = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_GerarGNRESubstituicaoTributaria = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Verificar_Estoque = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Reprocessar_Contas_AReceber = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Vincular_Contratos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Contratos_Vinculados = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_UF_Consumo_Produtos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Limpar_Zerar_Quantidade_Entrega = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Reprocessar_Faturamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnIntegrarMivorioZen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDevolucaoRapida = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.InformaçõesAgropecuáriasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Nota = New System.Windows.Forms.ToolStripButton()
        Me.btn_Visualiza = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_VisualizarNF = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_VisualizarDanfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_VisualizarDanfeSimplificado = New System.Windows.Forms.ToolStripMenuItem()
        Me.PréVisualizarDanfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_CancelaNF = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_NFE = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nfe_Detalhes = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_ConsultaNFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Consulta_ReciboNFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Carta_Correcao_Eletronica = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnInsucessoNaEntrega = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NFe_VisualizarXML = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_NFeConsultaDisponiblidadeDosServicosOnLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NFeConsultaRelacaoDosWebServicesOnLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_DisponibilizarArquivoXMLNFeViaFTP = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NFe_ReEnviar_XML_Cancelamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_ConsultaSituacaoNFSe = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ConsultaLoteNFSe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.FormulárioGuiaTráfegoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Duplicata = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Refaz_Contabilizacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Boleto = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Receituario = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Importar_Dados = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Custos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Ajustar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Gerar_Financeiro = New System.Windows.Forms.ToolStripButton()
        Me.btnEnviarEDoc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Registro_Bloqueado_Edicao = New System.Windows.Forms.ToolStripButton()
        Me.btnCalc = New System.Windows.Forms.ToolStripButton()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_Transportador = New System.Windows.Forms.Label()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.ed_VlBase_ICMS = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.ed_VlICMS = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.ed_VlBase_ICMS_Subst = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.ed_VlICMS_Subst = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel43 = New System.Windows.Forms.Panel()
        Me.ed_VlIPI = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.ed_VlFcpSt = New System.Windows.Forms.TextBox()
        Me.lbVlFcpSt = New System.Windows.Forms.Label()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.ed_VlAproxTributos = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.ed_VlRetencoes_Produtos = New System.Windows.Forms.TextBox()
        Me.lab_VlRetencoes_Produtos = New System.Windows.Forms.Label()
        Me.Panel47 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Descontos = New System.Windows.Forms.TextBox()
        Me.Panel48 = New System.Windows.Forms.Panel()
        Me.ed_VlRetencoes = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Panel49 = New System.Windows.Forms.Panel()
        Me.ed_VlFunrural = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel62 = New System.Windows.Forms.Panel()
        Me.ed_VlFUST = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Panel63 = New System.Windows.Forms.Panel()
        Me.ed_VlFunttel = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Panel50 = New System.Windows.Forms.Panel()
        Me.ed_VlProdutos = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Panel51 = New System.Windows.Forms.Panel()
        Me.ed_VlServicos = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Panel52 = New System.Windows.Forms.Panel()
        Me.ed_ValorBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Panel53 = New System.Windows.Forms.Panel()
        Me.ed_ValorImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Panel54 = New System.Windows.Forms.Panel()
        Me.ed_ValorBaseIbsCbs = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Panel55 = New System.Windows.Forms.Panel()
        Me.ed_ValorIbsMunicipal = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Panel56 = New System.Windows.Forms.Panel()
        Me.ed_ValorIbsEstadual = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Panel57 = New System.Windows.Forms.Panel()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.ed_ValorCbs = New System.Windows.Forms.TextBox()
        Me.Panel58 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtTotalMoeda = New System.Windows.Forms.TextBox()
        Me.Panel59 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_VlTotalNF = New System.Windows.Forms.TextBox()
        Me.Panel60 = New System.Windows.Forms.Panel()
        Me.ed_VlTotal_Materiais_Contrato = New System.Windows.Forms.TextBox()
        Me.lab_VlTotal_Materiais_Contrato = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ed_NrItens = New System.Windows.Forms.TextBox()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.txt_VlDesconto = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txt_VlOutras = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_VlFrete_NF = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_VlSeguro = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Hora_Saida = New System.Windows.Forms.TextBox()
        Me.txt_Especie = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
        Me.txt_DtSaida = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.ed_NrProtocoloNFE = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtUltimaClassificacao = New System.Windows.Forms.TextBox()
        Me.LabelUltimaClassificacao = New System.Windows.Forms.Label()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.btn_Mensagem_ICMS_TRR = New System.Windows.Forms.Button()
        Me.btn_Regra_OBS = New System.Windows.Forms.Button()
        Me.pnlLocalRetirada = New System.Windows.Forms.Panel()
        Me.txtLocalRetirada = New System.Windows.Forms.TextBox()
        Me.btnLocalRetirada = New System.Windows.Forms.Button()
        Me.lblLocalRetirada = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.pnl_TabelaContabil = New System.Windows.Forms.Panel()
        Me.txt_TabelaContabil = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_TabelaContabil = New System.Windows.Forms.Button()
        Me.lbl_TabelaContabil = New System.Windows.Forms.Label()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.txt_OBSSped = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_OBSSped = New System.Windows.Forms.Button()
        Me.lbl_OBSSped = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtObra = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.btnObra = New System.Windows.Forms.Button()
        Me.lblObra = New System.Windows.Forms.Label()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.txt_UF_Embarque = New System.Windows.Forms.TextBox()
        Me.lab_UF_Embarque = New System.Windows.Forms.Label()
        Me.lbl_UF_Embarque = New System.Windows.Forms.Label()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.txt_Local_Embarque = New System.Windows.Forms.TextBox()
        Me.lab_Local_Embarque = New System.Windows.Forms.Label()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.txt_Lacres = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.txt_PrDesconto_Financeiro = New System.Windows.Forms.TextBox()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.txt_VlCotacao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.pnl_Desconto = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.txt_tomador_Frete = New System.Windows.Forms.TextBox()
        Me.lbl_tomador_Frete = New System.Windows.Forms.Label()
        Me.btn_tomador_Frete = New System.Windows.Forms.Button()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.txt_VlFrete_FOB = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.ed_NrPeso_Destino = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.txt_NrPeso_Bruto = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.txt_NrPeso_Liquido = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.txt_QtdeVolumes = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.txt_NrOrdemCarregamento = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.txt_NrVolumes = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txt_CdOrdemServico = New System.Windows.Forms.TextBox()
        Me.lab_CdOrdemServico = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.txt_NrOrdemCompra = New System.Windows.Forms.TextBox()
        Me.lab_NrOrdemCompra = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbIntegradoEdoc = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Pnl_Destino_Operacao = New System.Windows.Forms.Panel()
        Me.cmb_Nr_Destino_Operacao = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlDispensadoLicicacao = New System.Windows.Forms.Panel()
        Me.cmbDispensadoLicicacao = New System.Windows.Forms.ComboBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.pnl_Ind_Pres = New System.Windows.Forms.Panel()
        Me.cmb_Nr_Ind_Pres = New System.Windows.Forms.ComboBox()
        Me.Label300 = New System.Windows.Forms.Label()
        Me.pnlIntermediadorPagamento = New System.Windows.Forms.Panel()
        Me.txtIntermediadorPagador = New System.Windows.Forms.TextBox()
        Me.btnIntermediadorPagador = New System.Windows.Forms.Button()
        Me.lblIntermediadorPagador = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.pnlEntidadeIntermediador = New System.Windows.Forms.Panel()
        Me.txtEntidadeIntermediador = New System.Windows.Forms.TextBox()
        Me.btnEntidadeIntermediador = New System.Windows.Forms.Button()
        Me.lblEntidadeIntermediador = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmbIntermediadorMarketplace = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.pnl_Tabela_Preco = New System.Windows.Forms.Panel()
        Me.lkb_Tabela_Preco = New System.Windows.Forms.LinkLabel()
        Me.txt_Tabela_Preco = New System.Windows.Forms.TextBox()
        Me.btn_Tabela_Preco = New System.Windows.Forms.Button()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.lkb_Indicador_Venda = New System.Windows.Forms.LinkLabel()
        Me.txt_Vendedor_Indicador_Venda = New System.Windows.Forms.TextBox()
        Me.btn_Indicador_Venda = New System.Windows.Forms.Button()
        Me.lbl_Vendedor_Indicador_Venda = New System.Windows.Forms.Label()
        Me.Panel_Moeda = New System.Windows.Forms.Panel()
        Me.lkb_Moeda = New System.Windows.Forms.LinkLabel()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.pnlIntermediarioServico = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_IntermediarioServico = New System.Windows.Forms.TextBox()
        Me.btn_IntermediarioServico = New System.Windows.Forms.Button()
        Me.lbl_IntermediarioServico = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.txt_Transportador_Redespacho = New System.Windows.Forms.TextBox()
        Me.lbl_Transportador_Redespacho = New System.Windows.Forms.Label()
        Me.btn_Transportador_Redespacho = New System.Windows.Forms.Button()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Panel61 = New System.Windows.Forms.Panel()
        Me.txtDtPrevisaoEntrega = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.lkb_Veiculo = New System.Windows.Forms.LinkLabel()
        Me.txt_Veiculo = New System.Windows.Forms.TextBox()
        Me.lbl_Veiculo = New System.Windows.Forms.Label()
        Me.btn_Veiculo = New System.Windows.Forms.Button()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.lkb_Transportador = New System.Windows.Forms.LinkLabel()
        Me.pnlEnderecoEntrega = New System.Windows.Forms.Panel()
        Me.txtEnderecoEntrega = New System.Windows.Forms.TextBox()
        Me.btnEnderecoEntrega = New System.Windows.Forms.Button()
        Me.lblEnderecoEntrega = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.lbl_Convenio = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.txt_DtCompetencia = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbl_Orcamento = New System.Windows.Forms.LinkLabel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.btnFormasMultiplasPagamento = New System.Windows.Forms.Button()
        Me.lkCidadePrestacaoServico = New System.Windows.Forms.LinkLabel()
        Me.txtCidade = New System.Windows.Forms.TextBox()
        Me.btnCidade = New System.Windows.Forms.Button()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.lbl_RPS = New System.Windows.Forms.Label()
        Me.lay_Produto = New System.Windows.Forms.Panel()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txtTipoOperacao = New System.Windows.Forms.TextBox()
        Me.lblTipoOperacao = New System.Windows.Forms.Label()
        Me.btnTipoOperacao = New System.Windows.Forms.Button()
        Me.lkbUnidadeProdutiva = New System.Windows.Forms.Label()
        Me.txtUnidadeProdutiva = New System.Windows.Forms.TextBox()
        Me.lblDescricaoUnidadeProdutiva = New System.Windows.Forms.Label()
        Me.btnUnidadeProdutiva = New System.Windows.Forms.Button()
        Me.FatAutorizado = New System.Windows.Forms.Label()
        Me.cmb_Aut_Fat = New System.Windows.Forms.ComboBox()
        Me.gbxRecebimentoDiversasMoedas = New System.Windows.Forms.GroupBox()
        Me.lkbMoeda = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dgvCotacao = New System.Windows.Forms.DataGridView()
        Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Moeda = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cotação = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valor_recebido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valor_Convertido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_REMOVER_CONVERSAO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CD_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtValorRecebido = New System.Windows.Forms.TextBox()
        Me.lblValorRecebido = New System.Windows.Forms.Label()
        Me.cmbMoeda = New System.Windows.Forms.ComboBox()
        Me.lblSaldoReceber = New System.Windows.Forms.Label()
        Me.lblSaldo = New System.Windows.Forms.Label()
        Me.lblValorReceber = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.ed_Status_NFE = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.ed_NFE = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txt_Tipo_NFe = New System.Windows.Forms.TextBox()
        Me.lbl_Tipo_NFe = New System.Windows.Forms.Label()
        Me.ed_Documento = New System.Windows.Forms.TextBox()
        Me.btn_Tipo_NFe = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txt_SerieNF = New System.Windows.Forms.TextBox()
        Me.lbl_Cod_Modelo = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ed_Status = New System.Windows.Forms.TextBox()
        Me.lbl_SerieNF = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.btn_SerieNF = New System.Windows.Forms.Button()
        Me.lkb_Filial = New System.Windows.Forms.LinkLabel()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.txt_Cliente = New System.Windows.Forms.TextBox()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.btn_Cliente = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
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
        Me.CepService1 = New dalroLor.CEP.CEPService()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.Panel48.SuspendLayout()
        Me.Panel49.SuspendLayout()
        Me.Panel62.SuspendLayout()
        Me.Panel63.SuspendLayout()
        Me.Panel50.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.Panel53.SuspendLayout()
        Me.Panel54.SuspendLayout()
        Me.Panel55.SuspendLayout()
        Me.Panel56.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.Panel58.SuspendLayout()
        Me.Panel59.SuspendLayout()
        Me.Panel60.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.pnlLocalRetirada.SuspendLayout()
        Me.pnl_TabelaContabil.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.pnl_Desconto.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Pnl_Destino_Operacao.SuspendLayout()
        Me.pnlDispensadoLicicacao.SuspendLayout()
        Me.pnl_Ind_Pres.SuspendLayout()
        Me.pnlIntermediadorPagamento.SuspendLayout()
        Me.pnlEntidadeIntermediador.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnl_Tabela_Preco.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel_Moeda.SuspendLayout()
        Me.pnlIntermediarioServico.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel61.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.pnlEnderecoEntrega.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.lay_Produto.SuspendLayout()
        Me.gbxRecebimentoDiversasMoedas.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvCotacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Detalhamento, Me.ToolStripSeparator2, Me.btn_Nota, Me.btn_Visualiza, Me.ToolStripSeparator3, Me.btn_CancelaNF, Me.ToolStripSeparator5, Me.btn_NFE, Me.btn_Nfe_Detalhes, Me.ToolStripSeparator4, Me.btn_Duplicata, Me.ToolStripSeparator6, Me.btn_Refaz_Contabilizacao, Me.btn_Boleto, Me.ToolStripSeparator7, Me.btn_Receituario, Me.ToolStripSeparator9, Me.btn_Importar_Doc, Me.btn_Importar_Dados, Me.ToolStripSeparator10, Me.btn_Custos, Me.btn_Ajustar, Me.ToolStripSeparator11, Me.btn_Copiar, Me.ToolStripSeparator12, Me.btn_Historico_Alteracoes, Me.btn_Gerar_Financeiro, Me.btnEnviarEDoc, Me.btn_Registro_Bloqueado_Edicao, Me.btnCalc})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1370, 25)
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
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ImprimirLancamentoAtual, Me.btn_ImprimirEtiquetaNF, Me.btn_ImprimirEtiquetaMateriais, Me.btn_ImprimirEtiquetaNF_Volumes, Me.btn_ImprimirFatura, Me.btn_ImprimirLaudo, Me.btn_Imprimir_Numeros_Serie, Me.ToolStripMenuItem9, Me.btn_Imprimir_Romaneio, Me.btnDeclaracaoDeCompra})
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
        'btnDeclaracaoDeCompra
        '
        Me.btnDeclaracaoDeCompra.Name = "btnDeclaracaoDeCompra"
        Me.btnDeclaracaoDeCompra.Size = New System.Drawing.Size(248, 22)
        Me.btnDeclaracaoDeCompra.Text = "Declaração de Compra"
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
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Itens, Me.btn_Detalhamento_Servicos, Me.btn_Detalhamento_Parcelas, Me.DetalhamentoDePagamentosAntecipadosToolStripMenuItem, Me.btn_DocumentosDeArrecadacaoReferenciados, Me.btnDetalhamentoTalroLix, Me.btnCotaViajante, Me.btnConsultaCotacaoDolar, Me.btnEnviarNotaTalroLixHomologacao, Me.btnEntregaVenda, Me.btnCancelarNotaTalroLix, Me.btnReprocessarVendaTalroLix, Me.ToolStripMenuItem1, Me.btn_Complementares, Me.ToolStripMenuItem3, Me.ReferenciarDFeEnteGovernamentalToolStripMenuItem, Me.ToolStripMenuItem12, Me.btn_InformacoesDeExportacao, Me.btn_Integracao_Contabil, Me.ToolStripMenuItem8, Me.btn_GerarGNRESubstituicaoTributaria, Me.btn_Verificar_Estoque, Me.ToolStripMenuItem7, Me.btn_Reprocessar_Contas_AReceber, Me.ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem, Me.ToolStripMenuItem11, Me.btn_Vincular_Contratos, Me.btn_Contratos_Vinculados, Me.btn_UF_Consumo_Produtos, Me.btn_Limpar_Zerar_Quantidade_Entrega, Me.btn_Reprocessar_Faturamento, Me.ToolStripSeparator8, Me.btnIntegrarMivorioZen, Me.ToolStripSeparator13, Me.btnDevolucaoRapida, Me.ToolStripMenuItem10, Me.InformaçõesAgropecuáriasToolStripMenuItem})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Detalhamento_Itens
        '
        Me.btn_Detalhamento_Itens.Name = "btn_Detalhamento_Itens"
        Me.btn_Detalhamento_Itens.Size = New System.Drawing.Size(389, 22)
        Me.btn_Detalhamento_Itens.Text = "Detalhamento de Itens"
        Me.btn_Detalhamento_Itens.ToolTipText = "Lançamento dos Produtos deste Lançamento"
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
        'DetalhamentoDePagamentosAntecipadosToolStripMenuItem
        '
        Me.DetalhamentoDePagamentosAntecipadosToolStripMenuItem.Name = "DetalhamentoDePagamentosAntecipadosToolStripMenuItem"
        Me.DetalhamentoDePagamentosAntecipadosToolStripMenuItem.Size = New System.Drawing.Size(389, 22)
        Me.DetalhamentoDePagamentosAntecipadosToolStripMenuItem.Text = "Detalhamento de Pagamentos Antecipados"
        '
        'btn_DocumentosDeArrecadacaoReferenciados
        '
        Me.btn_DocumentosDeArrecadacaoReferenciados.Name = "btn_DocumentosDeArrecadacaoReferenciados"
        Me.btn_DocumentosDeArrecadacaoReferenciados.Size = New System.Drawing.Size(389, 22)
        Me.btn_DocumentosDeArrecadacaoReferenciados.Text = "Documentos de Arrecadação Referenciados"
        '
        'btnDetalhamentoTalroLix
        '
        Me.btnDetalhamentoTalroLix.Name = "btnDetalhamentoTalroLix"
        Me.btnDetalhamentoTalroLix.Size = New System.Drawing.Size(389, 22)
        Me.btnDetalhamentoTalroLix.Text = "Detalhamento TalroLix"
        Me.btnDetalhamentoTalroLix.Visible = False
        '
        'btnCotaViajante
        '
        Me.btnCotaViajante.Name = "btnCotaViajante"
        Me.btnCotaViajante.Size = New System.Drawing.Size(389, 22)
        Me.btnCotaViajante.Text = "Consulta de Cota Viajante"
        Me.btnCotaViajante.Visible = False
        '
        'btnConsultaCotacaoDolar
        '
        Me.btnConsultaCotacaoDolar.Name = "btnConsultaCotacaoDolar"
        Me.btnConsultaCotacaoDolar.Size = New System.Drawing.Size(389, 22)
        Me.btnConsultaCotacaoDolar.Text = "Consulta de Cotação Dolar"
        Me.btnConsultaCotacaoDolar.Visible = False
        '
        'btnEnviarNotaTalroLixHomologacao
        '
        Me.btnEnviarNotaTalroLixHomologacao.Name = "btnEnviarNotaTalroLixHomologacao"
        Me.btnEnviarNotaTalroLixHomologacao.Size = New System.Drawing.Size(389, 22)
        Me.btnEnviarNotaTalroLixHomologacao.Text = "Enviar Venda Homologação TalroLix"
        Me.btnEnviarNotaTalroLixHomologacao.Visible = False
        '
        'btnEntregaVenda
        '
        Me.btnEntregaVenda.Name = "btnEntregaVenda"
        Me.btnEntregaVenda.Size = New System.Drawing.Size(389, 22)
        Me.btnEntregaVenda.Text = "Entregar Venda para Viajante"
        Me.btnEntregaVenda.Visible = False
        '
        'btnCancelarNotaTalroLix
        '
        Me.btnCancelarNotaTalroLix.Name = "btnCancelarNotaTalroLix"
        Me.btnCancelarNotaTalroLix.Size = New System.Drawing.Size(389, 22)
        Me.btnCancelarNotaTalroLix.Text = "Cancelar Nota TalroLix"
        Me.btnCancelarNotaTalroLix.Visible = False
        '
        'btnReprocessarVendaTalroLix
        '
        Me.btnReprocessarVendaTalroLix.Name = "btnReprocessarVendaTalroLix"
        Me.btnReprocessarVendaTalroLix.Size = New System.Drawing.Size(389, 22)
        Me.btnReprocessarVendaTalroLix.Text = "Reprocessar Venda TalroLix"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(386, 6)
        '
        'btn_Complementares
        '
        Me.btn_Complementares.Name = "btn_Complementares"
        Me.btn_Complementares.Size = New System.Drawing.Size(389, 22)
        Me.btn_Complementares.Text = "Complementares"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(386, 6)
        '
        'ReferenciarDFeEnteGovernamentalToolStripMenuItem
        '
        Me.ReferenciarDFeEnteGovernamentalToolStripMenuItem.Name = "ReferenciarDFeEnteGovernamentalToolStripMenuItem"
        Me.ReferenciarDFeEnteGovernamentalToolStripMenuItem.Size = New System.Drawing.Size(389, 22)
        Me.ReferenciarDFeEnteGovernamentalToolStripMenuItem.Text = "Referenciar DF-e Ente Governamental"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(386, 6)
        '
        'btn_InformacoesDeExportacao
        '
        Me.btn_InformacoesDeExportacao.Name = "btn_InformacoesDeExportacao"
        Me.btn_InformacoesDeExportacao.Size = New System.Drawing.Size(389, 22)
        Me.btn_InformacoesDeExportacao.Text = "Informações de Exportação"
        '
        'btn_Integracao_Contabil
        '
        Me.btn_Integracao_Contabil.Name = "btn_Integracao_Contabil"
        Me.btn_Integracao_Contabil.Size = New System.Drawing.Size(389, 22)
        Me.btn_Integracao_Contabil.Text = "Integração Contábil"
        Me.btn_Integracao_Contabil.ToolTipText = "Geraçao da Integração deste Lançamento"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(386, 6)
        '
        'btn_GerarGNRESubstituicaoTributaria
        '
        Me.btn_GerarGNRESubstituicaoTributaria.Name = "btn_GerarGNRESubstituicaoTributaria"
        Me.btn_GerarGNRESubstituicaoTributaria.Size = New System.Drawing.Size(389, 22)
        Me.btn_GerarGNRESubstituicaoTributaria.Text = "Gerar GNRE Substituição Tributária"
        '
        'btn_Verificar_Estoque
        '
        Me.btn_Verificar_Estoque.Name = "btn_Verificar_Estoque"
        Me.btn_Verificar_Estoque.Size = New System.Drawing.Size(389, 22)
        Me.btn_Verificar_Estoque.Text = "Verificar Estoque"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(386, 6)
        '
        'btn_Reprocessar_Contas_AReceber
        '
        Me.btn_Reprocessar_Contas_AReceber.Name = "btn_Reprocessar_Contas_AReceber"
        Me.btn_Reprocessar_Contas_AReceber.Size = New System.Drawing.Size(389, 22)
        Me.btn_Reprocessar_Contas_AReceber.Text = "Reprocessar Contas a Receber"
        '
        'ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem
        '
        Me.ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem.Name = "ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem"
        Me.ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem.Size = New System.Drawing.Size(389, 22)
        Me.ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem.Text = "Reprocessar Estoque do Lançamento Atual"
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
        'btn_UF_Consumo_Produtos
        '
        Me.btn_UF_Consumo_Produtos.Name = "btn_UF_Consumo_Produtos"
        Me.btn_UF_Consumo_Produtos.Size = New System.Drawing.Size(389, 22)
        Me.btn_UF_Consumo_Produtos.Text = "Informar UF/Estado de Consumo dos Produtos"
        '
        'btn_Limpar_Zerar_Quantidade_Entrega
        '
        Me.btn_Limpar_Zerar_Quantidade_Entrega.Name = "btn_Limpar_Zerar_Quantidade_Entrega"
        Me.btn_Limpar_Zerar_Quantidade_Entrega.Size = New System.Drawing.Size(389, 22)
        Me.btn_Limpar_Zerar_Quantidade_Entrega.Text = "Limpar/Zerar Quantidade de Entrega dos Produtos"
        '
        'btn_Reprocessar_Faturamento
        '
        Me.btn_Reprocessar_Faturamento.Name = "btn_Reprocessar_Faturamento"
        Me.btn_Reprocessar_Faturamento.Size = New System.Drawing.Size(389, 22)
        Me.btn_Reprocessar_Faturamento.Text = "Reprocessar Lançamento (re-faturar)"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(386, 6)
        '
        'btnIntegrarMivorioZen
        '
        Me.btnIntegrarMivorioZen.Name = "btnIntegrarMivorioZen"
        Me.btnIntegrarMivorioZen.Size = New System.Drawing.Size(389, 22)
        Me.btnIntegrarMivorioZen.Text = "Enviar XML Q-Drive"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(386, 6)
        Me.ToolStripSeparator13.Visible = False
        '
        'btnDevolucaoRapida
        '
        Me.btnDevolucaoRapida.Name = "btnDevolucaoRapida"
        Me.btnDevolucaoRapida.Size = New System.Drawing.Size(389, 22)
        Me.btnDevolucaoRapida.Text = "Devolução Rápida"
        Me.btnDevolucaoRapida.Visible = False
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(386, 6)
        '
        'InformaçõesAgropecuáriasToolStripMenuItem
        '
        Me.InformaçõesAgropecuáriasToolStripMenuItem.Name = "InformaçõesAgropecuáriasToolStripMenuItem"
        Me.InformaçõesAgropecuáriasToolStripMenuItem.Size = New System.Drawing.Size(389, 22)
        Me.InformaçõesAgropecuáriasToolStripMenuItem.Text = "Informações Agropecuárias"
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
        Me.btn_Visualiza.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_VisualizarNF, Me.btn_VisualizarDanfe, Me.btn_VisualizarDanfeSimplificado, Me.PréVisualizarDanfeToolStripMenuItem})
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
        'PréVisualizarDanfeToolStripMenuItem
        '
        Me.PréVisualizarDanfeToolStripMenuItem.Name = "PréVisualizarDanfeToolStripMenuItem"
        Me.PréVisualizarDanfeToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.PréVisualizarDanfeToolStripMenuItem.Text = "Reimpressão Danfe (XML)"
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
        Me.btn_Nfe_Detalhes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ConsultaNFE, Me.btn_Consulta_ReciboNFE, Me.btn_Carta_Correcao_Eletronica, Me.btnInsucessoNaEntrega, Me.btn_NFe_VisualizarXML, Me.ToolStripMenuItem6, Me.btn_NFeConsultaDisponiblidadeDosServicosOnLine, Me.btn_NFeConsultaRelacaoDosWebServicesOnLine, Me.ToolStripMenuItem2, Me.btn_DisponibilizarArquivoXMLNFeViaFTP, Me.btn_NFe_ReEnviar_XML_Cancelamento, Me.ToolStripMenuItem4, Me.btn_ConsultaSituacaoNFSe, Me.btn_ConsultaLoteNFSe, Me.ToolStripMenuItem5, Me.FormulárioGuiaTráfegoToolStripMenuItem})
        Me.btn_Nfe_Detalhes.Image = CType(resources.GetObject("btn_Nfe_Detalhes.Image"), System.Drawing.Image)
        Me.btn_Nfe_Detalhes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nfe_Detalhes.Name = "btn_Nfe_Detalhes"
        Me.btn_Nfe_Detalhes.Size = New System.Drawing.Size(29, 22)
        Me.btn_Nfe_Detalhes.ToolTipText = "Detalhamento"
        '
        'btn_ConsultaNFE
        '
        Me.btn_ConsultaNFE.Name = "btn_ConsultaNFE"
        Me.btn_ConsultaNFE.Size = New System.Drawing.Size(344, 22)
        Me.btn_ConsultaNFE.Text = "NF-e Consulta OnLine"
        '
        'btn_Consulta_ReciboNFE
        '
        Me.btn_Consulta_ReciboNFE.Name = "btn_Consulta_ReciboNFE"
        Me.btn_Consulta_ReciboNFE.Size = New System.Drawing.Size(344, 22)
        Me.btn_Consulta_ReciboNFE.Text = "NF-e Consulta Status"
        '
        'btn_Carta_Correcao_Eletronica
        '
        Me.btn_Carta_Correcao_Eletronica.Name = "btn_Carta_Correcao_Eletronica"
        Me.btn_Carta_Correcao_Eletronica.Size = New System.Drawing.Size(344, 22)
        Me.btn_Carta_Correcao_Eletronica.Text = "Carta de Correção Eletrônica CC-e"
        '
        'btnInsucessoNaEntrega
        '
        Me.btnInsucessoNaEntrega.Enabled = False
        Me.btnInsucessoNaEntrega.Name = "btnInsucessoNaEntrega"
        Me.btnInsucessoNaEntrega.Size = New System.Drawing.Size(344, 22)
        Me.btnInsucessoNaEntrega.Text = "Insucesso na Entrega"
        '
        'btn_NFe_VisualizarXML
        '
        Me.btn_NFe_VisualizarXML.Name = "btn_NFe_VisualizarXML"
        Me.btn_NFe_VisualizarXML.Size = New System.Drawing.Size(344, 22)
        Me.btn_NFe_VisualizarXML.Text = "NF-e Visualizar XML"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(341, 6)
        '
        'btn_NFeConsultaDisponiblidadeDosServicosOnLine
        '
        Me.btn_NFeConsultaDisponiblidadeDosServicosOnLine.Name = "btn_NFeConsultaDisponiblidadeDosServicosOnLine"
        Me.btn_NFeConsultaDisponiblidadeDosServicosOnLine.Size = New System.Drawing.Size(344, 22)
        Me.btn_NFeConsultaDisponiblidadeDosServicosOnLine.Text = "NF-e Consulta Disponibilidade dos Serviços OnLine"
        '
        'btn_NFeConsultaRelacaoDosWebServicesOnLine
        '
        Me.btn_NFeConsultaRelacaoDosWebServicesOnLine.Name = "btn_NFeConsultaRelacaoDosWebServicesOnLine"
        Me.btn_NFeConsultaRelacaoDosWebServicesOnLine.Size = New System.Drawing.Size(344, 22)
        Me.btn_NFeConsultaRelacaoDosWebServicesOnLine.Text = "NF-e Consulta Relação dos WebServices OnLine"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(341, 6)
        '
        'btn_DisponibilizarArquivoXMLNFeViaFTP
        '
        Me.btn_DisponibilizarArquivoXMLNFeViaFTP.Name = "btn_DisponibilizarArquivoXMLNFeViaFTP"
        Me.btn_DisponibilizarArquivoXMLNFeViaFTP.Size = New System.Drawing.Size(344, 22)
        Me.btn_DisponibilizarArquivoXMLNFeViaFTP.Text = "NF-e Disponibilizar Arquivo XML Via FTP"
        '
        'btn_NFe_ReEnviar_XML_Cancelamento
        '
        Me.btn_NFe_ReEnviar_XML_Cancelamento.Name = "btn_NFe_ReEnviar_XML_Cancelamento"
        Me.btn_NFe_ReEnviar_XML_Cancelamento.Size = New System.Drawing.Size(344, 22)
        Me.btn_NFe_ReEnviar_XML_Cancelamento.Text = "NF-e Re-Enviar XML Cancelamento"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(341, 6)
        '
        'btn_ConsultaSituacaoNFSe
        '
        Me.btn_ConsultaSituacaoNFSe.Name = "btn_ConsultaSituacaoNFSe"
        Call Me.InitializeComponentPart2()
        Call Me.InitializeComponentPart3()
        Call Me.InitializeComponentPart4()
        Call Me.InitializeComponentPart5()
    End Sub

End Class
