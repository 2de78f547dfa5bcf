Partial Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Outras_Notas))
        bar_Menu = New System.Windows.Forms.ToolStrip()
        btn_Novo = New System.Windows.Forms.ToolStripButton()
        btn_Editar = New System.Windows.Forms.ToolStripButton()
        btn_Excluir = New System.Windows.Forms.ToolStripButton()
        separador1 = New System.Windows.Forms.ToolStripSeparator()
        btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        btn_ImprimirLancamentoAtual = New System.Windows.Forms.ToolStripMenuItem()
        btn_ImprimirEtiquetasNF = New System.Windows.Forms.ToolStripMenuItem()
        btn_ImprimirEtiquetasMateriais = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        btn_Emitir_Comprovante_Adiantamento = New System.Windows.Forms.ToolStripMenuItem()
        btn_Imprimir_Romaneio = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        btn_ImprimirContrato = New System.Windows.Forms.ToolStripMenuItem()
        btn_ImprimirDistrato = New System.Windows.Forms.ToolStripMenuItem()
        btnDeclaracaoDeCompra = New System.Windows.Forms.ToolStripMenuItem()
        separador2 = New System.Windows.Forms.ToolStripSeparator()
        btn_Salvar = New System.Windows.Forms.ToolStripButton()
        btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        separador3 = New System.Windows.Forms.ToolStripSeparator()
        btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        btn_Informacao = New System.Windows.Forms.ToolStripButton()
        separador4 = New System.Windows.Forms.ToolStripSeparator()
        btn_Sair = New System.Windows.Forms.ToolStripButton()
        btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        btn_Detalhamento_Itens = New System.Windows.Forms.ToolStripMenuItem()
        btn_Detalhamento_Servicos = New System.Windows.Forms.ToolStripMenuItem()
        btn_Detalhamento_Parcelas = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        btn_ImportarNFe = New System.Windows.Forms.ToolStripMenuItem()
        btn_InformacoesDeExportacao = New System.Windows.Forms.ToolStripMenuItem()
        btn_Integracao_Contabil = New System.Windows.Forms.ToolStripMenuItem()
        btn_InformacoesDeImportacao = New System.Windows.Forms.ToolStripMenuItem()
        btnDevolucaoTalroLix = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        btn_Informar_Chegada_Mercadoria = New System.Windows.Forms.ToolStripMenuItem()
        btn_Estornar_Chegada_Mercadoria = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        btn_Complementares = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        btn_Detalhamento_Referenciar_NFe = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        btn_Gerar_Ordem_Servico = New System.Windows.Forms.ToolStripMenuItem()
        btn_Gerar_Ordem_Servico_Individual = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        btnGerarNotaProdutoIndustrializado = New System.Windows.Forms.ToolStripMenuItem()
        btn_Gerar_NF_Transferencia = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        btn_Lancamentos_Importados = New System.Windows.Forms.ToolStripMenuItem()
        btn_Verificar_Estoque = New System.Windows.Forms.ToolStripMenuItem()
        btn_UF_Consumo_Produtos = New System.Windows.Forms.ToolStripMenuItem()
        btn_Reprocessar_Faturamento = New System.Windows.Forms.ToolStripMenuItem()
        btn_Ajustar_Valores_Rateados = New System.Windows.Forms.ToolStripMenuItem()
        btn_Atualizar_Ficha_Tecnica = New System.Windows.Forms.ToolStripMenuItem()
        ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        btnIntegrarMivorioZen = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        InformaçõesAgropecuáriasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        btn_Nota = New System.Windows.Forms.ToolStripButton()
        btn_Visualiza = New System.Windows.Forms.ToolStripDropDownButton()
        btn_VisualizarNF = New System.Windows.Forms.ToolStripMenuItem()
        btn_VisualizarDanfe = New System.Windows.Forms.ToolStripMenuItem()
        btn_VisualizarDanfeSimplficado = New System.Windows.Forms.ToolStripMenuItem()
        ReimpressaoDanfeXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        btn_CancelaNF = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        btn_NFE = New System.Windows.Forms.ToolStripButton()
        btn_Nfe_Detalhes = New System.Windows.Forms.ToolStripDropDownButton()
        btn_ConsultaNFE = New System.Windows.Forms.ToolStripMenuItem()
        btn_Consulta_ReciboNFE = New System.Windows.Forms.ToolStripMenuItem()
        btn_Carta_Correcao_Eletronica = New System.Windows.Forms.ToolStripMenuItem()
        btn_NFe_VisualizarXML = New System.Windows.Forms.ToolStripMenuItem()
        btn_ReferenciarNFe = New System.Windows.Forms.ToolStripMenuItem()
        btn_ReferenciarNF_Produtor_Rural = New System.Windows.Forms.ToolStripMenuItem()
        ReferênciarCupomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        btn_NFeConsultaDisponiblidadeDosServicosOnLine = New System.Windows.Forms.ToolStripMenuItem()
        btn_NFeConsultaRelacaoDosWebServicesOnLine = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        btn_DisponibilizarArquivoXMLNFeViaFTP = New System.Windows.Forms.ToolStripMenuItem()
        btn_NFe_ReEnviar_XML_Cancelamento = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        FormularioGuiaTrafegoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        btn_Boleto = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        btn_Receituario = New System.Windows.Forms.ToolStripButton()
        btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        btn_Importar_Dados = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        btn_Ajustar = New System.Windows.Forms.ToolStripButton()
        btn_Copiar = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        btn_Custos = New System.Windows.Forms.ToolStripButton()
        btn_Markup = New System.Windows.Forms.ToolStripButton()
        btnEnviarEDoc = New System.Windows.Forms.ToolStripButton()
        btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        btn_Registro_Bloqueado_Edicao = New System.Windows.Forms.ToolStripButton()
        Label1 = New System.Windows.Forms.Label()
        lbl_Entidade = New System.Windows.Forms.Label()
        btn_Entidade = New System.Windows.Forms.Button()
        txt_Entidade = New System.Windows.Forms.TextBox()
        lbl_Filial = New System.Windows.Forms.Label()
        btn_Filial = New System.Windows.Forms.Button()
        ed_Filial = New System.Windows.Forms.TextBox()
        Label6 = New System.Windows.Forms.Label()
        ed_Documento = New System.Windows.Forms.TextBox()
        lbl_Carteira = New System.Windows.Forms.Label()
        btn_Carteira = New System.Windows.Forms.Button()
        txt_Carteira = New System.Windows.Forms.TextBox()
        lbl_FrPagto = New System.Windows.Forms.Label()
        btn_FrPagto = New System.Windows.Forms.Button()
        txt_FrPagto = New System.Windows.Forms.TextBox()
        lbl_Transportador = New System.Windows.Forms.Label()
        btn_Transportador = New System.Windows.Forms.Button()
        txt_Transportador = New System.Windows.Forms.TextBox()
        Label2 = New System.Windows.Forms.Label()
        txt_OBS = New System.Windows.Forms.TextBox()
        txt_VlDesconto = New System.Windows.Forms.TextBox()
        Label33 = New System.Windows.Forms.Label()
        txt_VlOutras = New System.Windows.Forms.TextBox()
        Label34 = New System.Windows.Forms.Label()
        Label35 = New System.Windows.Forms.Label()
        txt_VlFrete_NF = New System.Windows.Forms.TextBox()
        Label30 = New System.Windows.Forms.Label()
        txt_VlSeguro = New System.Windows.Forms.TextBox()
        lab_Hora_Saida = New System.Windows.Forms.Label()
        txt_Hora_Saida = New System.Windows.Forms.TextBox()
        txt_Especie = New System.Windows.Forms.TextBox()
        Label14 = New System.Windows.Forms.Label()
        txt_Marca = New System.Windows.Forms.TextBox()
        Label15 = New System.Windows.Forms.Label()
        lbl_Status = New System.Windows.Forms.Label()
        Label24 = New System.Windows.Forms.Label()
        ed_Status = New System.Windows.Forms.TextBox()
        txt_DtEmissao = New System.Windows.Forms.TextBox()
        txt_DtLancamento = New System.Windows.Forms.TextBox()
        Label31 = New System.Windows.Forms.Label()
        Label32 = New System.Windows.Forms.Label()
        lbl_TipoDoc = New System.Windows.Forms.Label()
        btn_TipoDoc = New System.Windows.Forms.Button()
        txt_TipoDoc = New System.Windows.Forms.TextBox()
        lbl_Operacao = New System.Windows.Forms.Label()
        ed_Lancamento_Faturamento = New System.Windows.Forms.TextBox()
        Label11 = New System.Windows.Forms.Label()
        ed_Status_NFE = New System.Windows.Forms.TextBox()
        Label36 = New System.Windows.Forms.Label()
        ed_NFE = New System.Windows.Forms.TextBox()
        txt_DtSaida = New System.Windows.Forms.TextBox()
        lab_DtSaida = New System.Windows.Forms.Label()
        Label38 = New System.Windows.Forms.Label()
        ed_NrProtocoloNFE = New System.Windows.Forms.TextBox()
        Label40 = New System.Windows.Forms.Label()
        txt_NrPeso_Liquido = New System.Windows.Forms.TextBox()
        txt_NrPeso_Bruto = New System.Windows.Forms.TextBox()
        Label41 = New System.Windows.Forms.Label()
        Label42 = New System.Windows.Forms.Label()
        txt_QtdeVolumes = New System.Windows.Forms.TextBox()
        txt_Veiculo = New System.Windows.Forms.TextBox()
        btn_Veiculo = New System.Windows.Forms.Button()
        lbl_Veiculo = New System.Windows.Forms.Label()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        Label27 = New System.Windows.Forms.Label()
        ed_NrItens = New System.Windows.Forms.TextBox()
        FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Panel63 = New System.Windows.Forms.Panel()
        ed_VlBase_ICMS = New System.Windows.Forms.TextBox()
        Label29 = New System.Windows.Forms.Label()
        Panel62 = New System.Windows.Forms.Panel()
        ed_VlICMS = New System.Windows.Forms.TextBox()
        Label22 = New System.Windows.Forms.Label()
        Panel61 = New System.Windows.Forms.Panel()
        ed_VlBase_ICMS_Subst = New System.Windows.Forms.TextBox()
        Label26 = New System.Windows.Forms.Label()
        Panel60 = New System.Windows.Forms.Panel()
        Label20 = New System.Windows.Forms.Label()
        ed_VlICMS_Subst = New System.Windows.Forms.TextBox()
        Panel59 = New System.Windows.Forms.Panel()
        ed_VlIPI = New System.Windows.Forms.TextBox()
        Label18 = New System.Windows.Forms.Label()
        Panel58 = New System.Windows.Forms.Panel()
        ed_ValorBasePIS = New System.Windows.Forms.TextBox()
        labelValorBasePIS = New System.Windows.Forms.Label()
        Panel57 = New System.Windows.Forms.Panel()
        ed_ValorPIS = New System.Windows.Forms.TextBox()
        labelValorPIS = New System.Windows.Forms.Label()
        Panel56 = New System.Windows.Forms.Panel()
        lbVlFcpSt = New System.Windows.Forms.Label()
        txtVlFcpSt = New System.Windows.Forms.TextBox()
        Panel55 = New System.Windows.Forms.Panel()
        labelValorBaseCOFINS = New System.Windows.Forms.Label()
        ed_ValorBaseCOFINS = New System.Windows.Forms.TextBox()
        Panel54 = New System.Windows.Forms.Panel()
        labelValorCOFINS = New System.Windows.Forms.Label()
        ed_ValorCOFINS = New System.Windows.Forms.TextBox()
        Panel53 = New System.Windows.Forms.Panel()
        ed_VlRoyaltie = New System.Windows.Forms.TextBox()
        Label47 = New System.Windows.Forms.Label()
        Panel75 = New System.Windows.Forms.Panel()
        ed_VlTotal_Descontos = New System.Windows.Forms.TextBox()
        Label4 = New System.Windows.Forms.Label()
        Panel74 = New System.Windows.Forms.Panel()
        ed_VlFunrural = New System.Windows.Forms.TextBox()
        Label16 = New System.Windows.Forms.Label()
        Panel73 = New System.Windows.Forms.Panel()
        ed_txtValorSenar = New System.Windows.Forms.TextBox()
        Label19 = New System.Windows.Forms.Label()
        Panel72 = New System.Windows.Forms.Panel()
        ed_VlII = New System.Windows.Forms.TextBox()
        Label44 = New System.Windows.Forms.Label()
        Panel76 = New System.Windows.Forms.Panel()
        ed_VlTotalFUST = New System.Windows.Forms.TextBox()
        Label68 = New System.Windows.Forms.Label()
        Panel77 = New System.Windows.Forms.Panel()
        ed_VlTotalFunttel = New System.Windows.Forms.TextBox()
        Label69 = New System.Windows.Forms.Label()
        Panel71 = New System.Windows.Forms.Panel()
        ed_ValorBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        Label65 = New System.Windows.Forms.Label()
        Panel70 = New System.Windows.Forms.Panel()
        ed_ValorImpostoSeletivo = New System.Windows.Forms.TextBox()
        Label64 = New System.Windows.Forms.Label()
        Panel69 = New System.Windows.Forms.Panel()
        ed_ValorBaseIbsCbs = New System.Windows.Forms.TextBox()
        Label62 = New System.Windows.Forms.Label()
        Panel68 = New System.Windows.Forms.Panel()
        ed_ValorIbsMunicipal = New System.Windows.Forms.TextBox()
        Label60 = New System.Windows.Forms.Label()
        Panel67 = New System.Windows.Forms.Panel()
        ed_ValorIbsEstadual = New System.Windows.Forms.TextBox()
        Label63 = New System.Windows.Forms.Label()
        Panel66 = New System.Windows.Forms.Panel()
        ed_ValorCbs = New System.Windows.Forms.TextBox()
        Label61 = New System.Windows.Forms.Label()
        Panel65 = New System.Windows.Forms.Panel()
        ed_VlProdutos = New System.Windows.Forms.TextBox()
        Label28 = New System.Windows.Forms.Label()
        Panel64 = New System.Windows.Forms.Panel()
        ed_VlTotalNF = New System.Windows.Forms.TextBox()
        Label25 = New System.Windows.Forms.Label()
        pnl_Principal = New System.Windows.Forms.Panel()
        Panel48 = New System.Windows.Forms.Panel()
        txtUltimaClassificacao = New System.Windows.Forms.TextBox()
        Label54 = New System.Windows.Forms.Label()
        Panel43 = New System.Windows.Forms.Panel()
        btn_Mensagem_ICMS_TRR = New System.Windows.Forms.Button()
        btn_Regra_OBS = New System.Windows.Forms.Button()
        Panel78 = New System.Windows.Forms.Panel()
        txtIntermediadorPagador = New System.Windows.Forms.TextBox()
        btnIntermediadorPagador = New System.Windows.Forms.Button()
        lblIntermediadorPagador = New System.Windows.Forms.Label()
        Label70 = New System.Windows.Forms.Label()
        pnlEntidadeIntermediador = New System.Windows.Forms.Panel()
        txtEntidadeIntermediador = New System.Windows.Forms.TextBox()
        btnEntidadeIntermediador = New System.Windows.Forms.Button()
        lblEntidadeIntermediador = New System.Windows.Forms.Label()
        Label57 = New System.Windows.Forms.Label()
        Panel50 = New System.Windows.Forms.Panel()
        cmbIntermediadorMarketplace = New System.Windows.Forms.ComboBox()
        Label56 = New System.Windows.Forms.Label()
        Panel42 = New System.Windows.Forms.Panel()
        txt_OBSSped = New System.Windows.Forms.TextBox()
        Label9 = New System.Windows.Forms.Label()
        btn_OBSSped = New System.Windows.Forms.Button()
        lbl_OBSSped = New System.Windows.Forms.Label()
        pnl_TabelaContabil = New System.Windows.Forms.Panel()
        txt_TabelaContabil = New System.Windows.Forms.TextBox()
        Label7 = New System.Windows.Forms.Label()
        btn_TabelaContabil = New System.Windows.Forms.Button()
        lbl_TabelaContabil = New System.Windows.Forms.Label()
        Panel49 = New System.Windows.Forms.Panel()
        txtObra = New System.Windows.Forms.TextBox()
        Label39 = New System.Windows.Forms.Label()
        btnObra = New System.Windows.Forms.Button()
        lblObra = New System.Windows.Forms.Label()
        Panel41 = New System.Windows.Forms.Panel()
        txt_UF_Embarque = New System.Windows.Forms.TextBox()
        lab_UF_Embarque = New System.Windows.Forms.Label()
        lbl_UF_Embarque = New System.Windows.Forms.Label()
        Panel40 = New System.Windows.Forms.Panel()
        txt_Local_Embarque = New System.Windows.Forms.TextBox()
        lab_Local_Embarque = New System.Windows.Forms.Label()
        Panel39 = New System.Windows.Forms.Panel()
        txt_Lacres = New System.Windows.Forms.TextBox()
        Label50 = New System.Windows.Forms.Label()
        Panel44 = New System.Windows.Forms.Panel()
        Label53 = New System.Windows.Forms.Label()
        txt_VlAdicionalUnitario = New System.Windows.Forms.TextBox()
        Label37 = New System.Windows.Forms.Label()
        Panel38 = New System.Windows.Forms.Panel()
        Panel37 = New System.Windows.Forms.Panel()
        Panel36 = New System.Windows.Forms.Panel()
        Panel35 = New System.Windows.Forms.Panel()
        txt_tomador_Frete = New System.Windows.Forms.TextBox()
        lbl_tomador_Frete = New System.Windows.Forms.Label()
        btn_tomador_Frete = New System.Windows.Forms.Button()
        Label13 = New System.Windows.Forms.Label()
        Panel34 = New System.Windows.Forms.Panel()
        txt_VlFrete_FOB = New System.Windows.Forms.TextBox()
        Label49 = New System.Windows.Forms.Label()
        Panel33 = New System.Windows.Forms.Panel()
        Panel32 = New System.Windows.Forms.Panel()
        txt_VlFrete_Conhecimento = New System.Windows.Forms.TextBox()
        Label45 = New System.Windows.Forms.Label()
        Panel31 = New System.Windows.Forms.Panel()
        ed_NrPeso_Destino = New System.Windows.Forms.TextBox()
        Label52 = New System.Windows.Forms.Label()
        Panel30 = New System.Windows.Forms.Panel()
        Panel29 = New System.Windows.Forms.Panel()
        Panel28 = New System.Windows.Forms.Panel()
        Panel27 = New System.Windows.Forms.Panel()
        txt_NrOrdemCarregamento = New System.Windows.Forms.TextBox()
        lab_NrOrdemCompra = New System.Windows.Forms.Label()
        Panel26 = New System.Windows.Forms.Panel()
        txt_NrVolumes = New System.Windows.Forms.TextBox()
        Label8 = New System.Windows.Forms.Label()
        Panel25 = New System.Windows.Forms.Panel()
        txt_NrOrdemCompra = New System.Windows.Forms.TextBox()
        Label5 = New System.Windows.Forms.Label()
        Panel24 = New System.Windows.Forms.Panel()
        Panel23 = New System.Windows.Forms.Panel()
        Panel45 = New System.Windows.Forms.Panel()
        cmbEnviadoEdoc = New System.Windows.Forms.ComboBox()
        Label12 = New System.Windows.Forms.Label()
        Panel46 = New System.Windows.Forms.Panel()
        cmbFinalidadeConsumo = New System.Windows.Forms.ComboBox()
        Label17 = New System.Windows.Forms.Label()
        Pnl_Destino_Operacao = New System.Windows.Forms.Panel()
        cmb_Nr_Destino_Operacao = New System.Windows.Forms.ComboBox()
        Label3 = New System.Windows.Forms.Label()
        pnlDispensadoLicicacao = New System.Windows.Forms.Panel()
        cmbDispensadoLicicacao = New System.Windows.Forms.ComboBox()
        Label71 = New System.Windows.Forms.Label()
        pnl_Ind_Pres = New System.Windows.Forms.Panel()
        cmb_Nr_Ind_Pres = New System.Windows.Forms.ComboBox()
        Label300 = New System.Windows.Forms.Label()
        Panel22 = New System.Windows.Forms.Panel()
        txt_Transportador_Redespacho = New System.Windows.Forms.TextBox()
        lbl_Transportador_Redespacho = New System.Windows.Forms.Label()
        btn_Transportador_Redespacho = New System.Windows.Forms.Button()
        Label51 = New System.Windows.Forms.Label()
        Panel52 = New System.Windows.Forms.Panel()
        txtDtPrevisaoEntrega = New System.Windows.Forms.TextBox()
        Label66 = New System.Windows.Forms.Label()
        Panel21 = New System.Windows.Forms.Panel()
        lkb_Veiculo = New System.Windows.Forms.LinkLabel()
        Panel20 = New System.Windows.Forms.Panel()
        lkb_Transportador = New System.Windows.Forms.LinkLabel()
        pnlEnderecoEntrega = New System.Windows.Forms.Panel()
        Label23 = New System.Windows.Forms.Label()
        txtEnderecoEntrega = New System.Windows.Forms.TextBox()
        lblEnderecoEntrega = New System.Windows.Forms.Label()
        btnEnderecoEntrega = New System.Windows.Forms.Button()
        Panel19 = New System.Windows.Forms.Panel()
        txt_Frete = New System.Windows.Forms.TextBox()
        Label10 = New System.Windows.Forms.Label()
        btn_Frete = New System.Windows.Forms.Button()
        lbl_Frete = New System.Windows.Forms.Label()
        Panel18 = New System.Windows.Forms.Panel()
        Panel17 = New System.Windows.Forms.Panel()
        Panel16 = New System.Windows.Forms.Panel()
        Panel15 = New System.Windows.Forms.Panel()
        Panel14 = New System.Windows.Forms.Panel()
        btnFormasMultiplasPagamento = New System.Windows.Forms.Button()
        lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Panel13 = New System.Windows.Forms.Panel()
        lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Panel12 = New System.Windows.Forms.Panel()
        Panel11 = New System.Windows.Forms.Panel()
        Panel10 = New System.Windows.Forms.Panel()
        pnlMotivoSubstituicao = New System.Windows.Forms.Panel()
        cmbMotivoSubstituicao = New System.Windows.Forms.ComboBox()
        Label58 = New System.Windows.Forms.Label()
        Panel9 = New System.Windows.Forms.Panel()
        txt_Tipo_NFe = New System.Windows.Forms.TextBox()
        lbl_Tipo_NFe = New System.Windows.Forms.Label()
        btn_Tipo_NFe = New System.Windows.Forms.Button()
        Label43 = New System.Windows.Forms.Label()
        pnlFinalidadeNFCom = New System.Windows.Forms.Panel()
        cmbFinalidadeNFCom = New System.Windows.Forms.ComboBox()
        Label59 = New System.Windows.Forms.Label()
        pnlTipoNotaFinalidade = New System.Windows.Forms.Panel()
        cmbTipoNotaFinalidade = New System.Windows.Forms.ComboBox()
        labTipoNotaFinalidade = New System.Windows.Forms.Label()
        Panel8 = New System.Windows.Forms.Panel()
        txt_Finalidade_NFe = New System.Windows.Forms.TextBox()
        lbl_Finalidade_NFe = New System.Windows.Forms.Label()
        btn_Finalidade_NFe = New System.Windows.Forms.Button()
        Label46 = New System.Windows.Forms.Label()
        Panel7 = New System.Windows.Forms.Panel()
        Label21 = New System.Windows.Forms.Label()
        lbl_Solicitacao = New System.Windows.Forms.LinkLabel()
        Panel6 = New System.Windows.Forms.Panel()
        pnlNotaComplementada = New System.Windows.Forms.Panel()
        txtNotaComplementada = New System.Windows.Forms.TextBox()
        Label55 = New System.Windows.Forms.Label()
        btnNotaComplementada = New System.Windows.Forms.Button()
        lblNotaComplementada = New System.Windows.Forms.Label()
        pnlSintegra = New System.Windows.Forms.Panel()
        lblSintegra = New System.Windows.Forms.Label()
        btnSintegra = New System.Windows.Forms.Button()
        txtSintegra = New System.Windows.Forms.TextBox()
        LabelSintegra = New System.Windows.Forms.Label()
        Panel5 = New System.Windows.Forms.Panel()
        txt_SerieNF = New System.Windows.Forms.TextBox()
        Label48 = New System.Windows.Forms.Label()
        lbl_SerieNF = New System.Windows.Forms.Label()
        btn_SerieNF = New System.Windows.Forms.Button()
        Panel4 = New System.Windows.Forms.Panel()
        Panel3 = New System.Windows.Forms.Panel()
        lkb_Filial = New System.Windows.Forms.LinkLabel()
        Panel47 = New System.Windows.Forms.Panel()
        Label_UnidadeProdutiva = New System.Windows.Forms.Label()
        txt_Unidade_Produtiva = New System.Windows.Forms.TextBox()
        lbl_Unidade_Produtiva = New System.Windows.Forms.Label()
        tag_UProdutiva = New System.Windows.Forms.Button()
        Panel51 = New System.Windows.Forms.Panel()
        Label67 = New System.Windows.Forms.Label()
        txtTipoOperacao = New System.Windows.Forms.TextBox()
        btnTipoOperacao = New System.Windows.Forms.Button()
        lblTipoOperacao = New System.Windows.Forms.Label()
        Panel2 = New System.Windows.Forms.Panel()
        lkb_Entidade = New System.Windows.Forms.LinkLabel()
        Panel1 = New System.Windows.Forms.Panel()
        lkb_Tipo_Documento = New System.Windows.Forms.LinkLabel()
        lay_Produto = New System.Windows.Forms.Panel()
        txt_Codigo = New System.Windows.Forms.TextBox()
        lbl_Cod = New System.Windows.Forms.Label()
        stb_Usuarios = New System.Windows.Forms.StatusStrip()
        ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(components)
        ReferenciarDFeEntesGovernamentaisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        bar_Menu.SuspendLayout()
        GroupBox1.SuspendLayout()
        FlowLayoutPanel1.SuspendLayout()
        Panel63.SuspendLayout()
        Panel62.SuspendLayout()
        Panel61.SuspendLayout()
        Panel60.SuspendLayout()
        Panel59.SuspendLayout()
        Panel58.SuspendLayout()
        Panel57.SuspendLayout()
        Panel56.SuspendLayout()
        Panel55.SuspendLayout()
        Panel54.SuspendLayout()
        Panel53.SuspendLayout()
        Panel75.SuspendLayout()
        Panel74.SuspendLayout()
        Panel73.SuspendLayout()
        Panel72.SuspendLayout()
        Panel76.SuspendLayout()
        Panel77.SuspendLayout()
        Panel71.SuspendLayout()
        Panel70.SuspendLayout()
        Panel69.SuspendLayout()
        Panel68.SuspendLayout()
        Panel67.SuspendLayout()
        Panel66.SuspendLayout()
        Panel65.SuspendLayout()
        Panel64.SuspendLayout()
        pnl_Principal.SuspendLayout()
        Panel48.SuspendLayout()
        Panel43.SuspendLayout()
        Panel78.SuspendLayout()
        pnlEntidadeIntermediador.SuspendLayout()
        Panel50.SuspendLayout()
        Panel42.SuspendLayout()
        pnl_TabelaContabil.SuspendLayout()
        Panel49.SuspendLayout()
        Panel41.SuspendLayout()
        Panel40.SuspendLayout()
        Panel39.SuspendLayout()
        Panel44.SuspendLayout()
        Panel38.SuspendLayout()
        Panel37.SuspendLayout()
        Panel36.SuspendLayout()
        Panel35.SuspendLayout()
        Panel34.SuspendLayout()
        Panel33.SuspendLayout()
        Panel32.SuspendLayout()
        Panel31.SuspendLayout()
        Panel30.SuspendLayout()
        Panel29.SuspendLayout()
        Panel28.SuspendLayout()
        Panel27.SuspendLayout()
        Panel26.SuspendLayout()
        Panel25.SuspendLayout()
        Panel24.SuspendLayout()
        Panel23.SuspendLayout()
        Panel45.SuspendLayout()
        Panel46.SuspendLayout()
        Pnl_Destino_Operacao.SuspendLayout()
        pnlDispensadoLicicacao.SuspendLayout()
        pnl_Ind_Pres.SuspendLayout()
        Panel22.SuspendLayout()
        Panel52.SuspendLayout()
        Panel21.SuspendLayout()
        Panel20.SuspendLayout()
        pnlEnderecoEntrega.SuspendLayout()
        Panel19.SuspendLayout()
        Panel18.SuspendLayout()
        Panel17.SuspendLayout()
        Panel16.SuspendLayout()
        Panel15.SuspendLayout()
        Panel14.SuspendLayout()
        Panel13.SuspendLayout()
        Panel12.SuspendLayout()
        Panel11.SuspendLayout()
        Panel10.SuspendLayout()
        pnlMotivoSubstituicao.SuspendLayout()
        Panel9.SuspendLayout()
        pnlFinalidadeNFCom.SuspendLayout()
        pnlTipoNotaFinalidade.SuspendLayout()
        Panel8.SuspendLayout()
        Panel7.SuspendLayout()
        Panel6.SuspendLayout()
        pnlNotaComplementada.SuspendLayout()
        pnlSintegra.SuspendLayout()
        Panel5.SuspendLayout()
        Panel4.SuspendLayout()
        Panel3.SuspendLayout()
        Panel47.SuspendLayout()
        Panel51.SuspendLayout()
        Panel2.SuspendLayout()
        Panel1.SuspendLayout()
        lay_Produto.SuspendLayout()
        stb_Usuarios.SuspendLayout()
        SuspendLayout()
        ' 
        ' bar_Menu
        ' 
        bar_Menu.BackColor = SystemColors.ButtonFace
        bar_Menu.Items.AddRange(New ToolStripItem() {btn_Novo, btn_Editar, btn_Excluir, separador1, btn_Pesquisar, btn_Imprimir, separador2, btn_Salvar, btn_Cancelar, separador3, btn_Ajuda, btn_Informacao, separador4, btn_Sair, btn_Detalhamento, ToolStripSeparator1, ToolStripSeparator2, btn_Nota, btn_Visualiza, ToolStripSeparator3, btn_CancelaNF, ToolStripSeparator5, btn_NFE, btn_Nfe_Detalhes, ToolStripSeparator4, btn_Boleto, ToolStripSeparator10, btn_Receituario, btn_Importar_Doc, btn_Importar_Dados, ToolStripSeparator6, btn_Ajustar, btn_Copiar, ToolStripSeparator7, btn_Custos, btn_Markup, btnEnviarEDoc, btn_Historico_Alteracoes, btn_Registro_Bloqueado_Edicao})
        bar_Menu.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
        bar_Menu.Location = New Point(0, 0)
        bar_Menu.Name = "bar_Menu"
        bar_Menu.RenderMode = ToolStripRenderMode.System
        bar_Menu.Size = New Size(1444, 25)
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
        btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), Image)
        btn_Excluir.ImageTransparentColor = Color.Magenta
        btn_Excluir.Name = "btn_Excluir"
        btn_Excluir.Size = New Size(23, 22)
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
        btn_Imprimir.DropDownItems.AddRange(New ToolStripItem() {btn_ImprimirLancamentoAtual, btn_ImprimirEtiquetasNF, btn_ImprimirEtiquetasMateriais, ToolStripMenuItem8, btn_Emitir_Comprovante_Adiantamento, btn_Imprimir_Romaneio, ToolStripMenuItem11, btn_ImprimirContrato, btn_ImprimirDistrato, btnDeclaracaoDeCompra})
        btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), Image)
        btn_Imprimir.ImageTransparentColor = Color.Magenta
        btn_Imprimir.Name = "btn_Imprimir"
        btn_Imprimir.Size = New Size(29, 22)
        ' 
        ' btn_ImprimirLancamentoAtual
        ' 
        btn_ImprimirLancamentoAtual.Name = "btn_ImprimirLancamentoAtual"
        btn_ImprimirLancamentoAtual.Size = New Size(318, 22)
        btn_ImprimirLancamentoAtual.Text = "Imprimir Lançamento Atual"
        ' 
        ' btn_ImprimirEtiquetasNF
        ' 
        btn_ImprimirEtiquetasNF.Name = "btn_ImprimirEtiquetasNF"
        btn_ImprimirEtiquetasNF.Size = New Size(318, 22)
        btn_ImprimirEtiquetasNF.Text = "Emitir Etiquetas - NF"
        ' 
        ' btn_ImprimirEtiquetasMateriais
        ' 
        btn_ImprimirEtiquetasMateriais.Name = "btn_ImprimirEtiquetasMateriais"
        btn_ImprimirEtiquetasMateriais.Size = New Size(318, 22)
        btn_ImprimirEtiquetasMateriais.Text = "Emitir Etiquetas - Materiais"
        ' 
        ' ToolStripMenuItem8
        ' 
        ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        ToolStripMenuItem8.Size = New Size(315, 6)
        ' 
        ' btn_Emitir_Comprovante_Adiantamento
        ' 
        btn_Emitir_Comprovante_Adiantamento.Name = "btn_Emitir_Comprovante_Adiantamento"
        btn_Emitir_Comprovante_Adiantamento.Size = New Size(318, 22)
        btn_Emitir_Comprovante_Adiantamento.Text = "Emitir Comprovante Adiantamento Financeiro"
        ' 
        ' btn_Imprimir_Romaneio
        ' 
        btn_Imprimir_Romaneio.Name = "btn_Imprimir_Romaneio"
        btn_Imprimir_Romaneio.Size = New Size(318, 22)
        btn_Imprimir_Romaneio.Text = "Imprimir Romaneio"
        ' 
        ' ToolStripMenuItem11
        ' 
        ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        ToolStripMenuItem11.Size = New Size(315, 6)
        ' 
        ' btn_ImprimirContrato
        ' 
        btn_ImprimirContrato.Name = "btn_ImprimirContrato"
        btn_ImprimirContrato.Size = New Size(318, 22)
        btn_ImprimirContrato.Text = "Imprimir Contrato"
        ' 
        ' btn_ImprimirDistrato
        ' 
        btn_ImprimirDistrato.Name = "btn_ImprimirDistrato"
        btn_ImprimirDistrato.Size = New Size(318, 22)
        btn_ImprimirDistrato.Text = "Imprimir Distrato"
        ' 
        ' btnDeclaracaoDeCompra
        ' 
        btnDeclaracaoDeCompra.Name = "btnDeclaracaoDeCompra"
        btnDeclaracaoDeCompra.Size = New Size(318, 22)
        btnDeclaracaoDeCompra.Text = "Relatório Declaração de Compra"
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
        ' btn_Detalhamento
        ' 
        btn_Detalhamento.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Detalhamento.DropDownItems.AddRange(New ToolStripItem() {btn_Detalhamento_Itens, btn_Detalhamento_Servicos, btn_Detalhamento_Parcelas, ToolStripMenuItem1, btn_ImportarNFe, btn_InformacoesDeExportacao, btn_Integracao_Contabil, btn_InformacoesDeImportacao, btnDevolucaoTalroLix, ToolStripMenuItem3, btn_Informar_Chegada_Mercadoria, btn_Estornar_Chegada_Mercadoria, ToolStripMenuItem4, btn_Complementares, ToolStripMenuItem10, btn_Detalhamento_Referenciar_NFe, ReferenciarDFeEntesGovernamentaisToolStripMenuItem, ToolStripMenuItem6, btn_Gerar_Ordem_Servico, btn_Gerar_Ordem_Servico_Individual, ToolStripMenuItem7, btnGerarNotaProdutoIndustrializado, btn_Gerar_NF_Transferencia, ToolStripMenuItem9, btn_Lancamentos_Importados, btn_Verificar_Estoque, btn_UF_Consumo_Produtos, btn_Reprocessar_Faturamento, btn_Ajustar_Valores_Rateados, btn_Atualizar_Ficha_Tecnica, ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem, ToolStripSeparator8, btnIntegrarMivorioZen, ToolStripMenuItem12, InformaçõesAgropecuáriasToolStripMenuItem})
        btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), Image)
        btn_Detalhamento.ImageTransparentColor = Color.Magenta
        btn_Detalhamento.Name = "btn_Detalhamento"
        btn_Detalhamento.Size = New Size(29, 22)
        btn_Detalhamento.ToolTipText = "Detalhamento"
        ' 
        ' btn_Detalhamento_Itens
        ' 
        btn_Detalhamento_Itens.Name = "btn_Detalhamento_Itens"
        btn_Detalhamento_Itens.Size = New Size(321, 22)
        btn_Detalhamento_Itens.Text = "Detalhamento de Itens"
        btn_Detalhamento_Itens.ToolTipText = "Lançamento dos Produtos deste Lançamento"
        ' 
        ' btn_Detalhamento_Servicos
        ' 
        btn_Detalhamento_Servicos.Name = "btn_Detalhamento_Servicos"
        btn_Detalhamento_Servicos.Size = New Size(321, 22)
        btn_Detalhamento_Servicos.Text = "Detalhamento de Serviços"
        btn_Detalhamento_Servicos.ToolTipText = "Lançamento dos Serviços deste Lançamento"
        btn_Detalhamento_Servicos.Visible = False
        ' 
        ' btn_Detalhamento_Parcelas
        ' 
        btn_Detalhamento_Parcelas.Name = "btn_Detalhamento_Parcelas"
        btn_Detalhamento_Parcelas.Size = New Size(321, 22)
        btn_Detalhamento_Parcelas.Text = "Detalhamento de Parcelas"
        btn_Detalhamento_Parcelas.ToolTipText = "Lançamento Financeiro deste Lançamento"
        ' 
        ' ToolStripMenuItem1
        ' 
        ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        ToolStripMenuItem1.Size = New Size(318, 6)
        ' 
        ' btn_ImportarNFe
        ' 
        btn_ImportarNFe.Name = "btn_ImportarNFe"
        btn_ImportarNFe.Size = New Size(321, 22)
        btn_ImportarNFe.Text = "Importar NF-e"
        ' 
        ' btn_InformacoesDeExportacao
        ' 
        btn_InformacoesDeExportacao.Name = "btn_InformacoesDeExportacao"
        btn_InformacoesDeExportacao.Size = New Size(321, 22)
        btn_InformacoesDeExportacao.Text = "Informações de Exportação"
        ' 
        ' btn_Integracao_Contabil
        ' 
        btn_Integracao_Contabil.Name = "btn_Integracao_Contabil"
        btn_Integracao_Contabil.Size = New Size(321, 22)
        btn_Integracao_Contabil.Text = "Integração Contábil"
        btn_Integracao_Contabil.ToolTipText = "Geração da Integração Contábil deste Lançamento"
        ' 
        ' btn_InformacoesDeImportacao
        ' 
        btn_InformacoesDeImportacao.Name = "btn_InformacoesDeImportacao"
        btn_InformacoesDeImportacao.Size = New Size(321, 22)
        btn_InformacoesDeImportacao.Text = "Informações de Importação"
        ' 
        ' btnDevolucaoTalroLix
        ' 
        btnDevolucaoTalroLix.Name = "btnDevolucaoTalroLix"
        btnDevolucaoTalroLix.Size = New Size(321, 22)
        btnDevolucaoTalroLix.Text = "Devolver TalroLix - Reprocessar"
        ' 
        ' ToolStripMenuItem3
        ' 
        ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        ToolStripMenuItem3.Size = New Size(318, 6)
        ' 
        ' btn_Informar_Chegada_Mercadoria
        ' 
        btn_Informar_Chegada_Mercadoria.Enabled = False
        btn_Informar_Chegada_Mercadoria.Name = "btn_Informar_Chegada_Mercadoria"
        btn_Informar_Chegada_Mercadoria.Size = New Size(321, 22)
        btn_Informar_Chegada_Mercadoria.Text = "Informar Chegada da Mercadoria"
        ' 
        ' btn_Estornar_Chegada_Mercadoria
        ' 
        btn_Estornar_Chegada_Mercadoria.Enabled = False
        btn_Estornar_Chegada_Mercadoria.Name = "btn_Estornar_Chegada_Mercadoria"
        btn_Estornar_Chegada_Mercadoria.Size = New Size(321, 22)
        btn_Estornar_Chegada_Mercadoria.Text = "Estornar Chegada da Mercadoria"
        ' 
        ' ToolStripMenuItem4
        ' 
        ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        ToolStripMenuItem4.Size = New Size(318, 6)
        ' 
        ' btn_Complementares
        ' 
        btn_Complementares.Name = "btn_Complementares"
        btn_Complementares.Size = New Size(321, 22)
        btn_Complementares.Text = "Complementares"
        ' 
        ' ToolStripMenuItem10
        ' 
        ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        ToolStripMenuItem10.Size = New Size(318, 6)
        ' 
        ' btn_Detalhamento_Referenciar_NFe
        ' 
        btn_Detalhamento_Referenciar_NFe.Name = "btn_Detalhamento_Referenciar_NFe"
        btn_Detalhamento_Referenciar_NFe.Size = New Size(321, 22)
        btn_Detalhamento_Referenciar_NFe.Text = "Referenciar NF/NF-e"
        ' 
        ' ToolStripMenuItem6
        ' 
        ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        ToolStripMenuItem6.Size = New Size(318, 6)
        ' 
        ' btn_Gerar_Ordem_Servico
        ' 
        btn_Gerar_Ordem_Servico.Name = "btn_Gerar_Ordem_Servico"
        btn_Gerar_Ordem_Servico.Size = New Size(321, 22)
        btn_Gerar_Ordem_Servico.Text = "Gerar Ordem de Serviço"
        ' 
        ' btn_Gerar_Ordem_Servico_Individual
        ' 
        btn_Gerar_Ordem_Servico_Individual.Name = "btn_Gerar_Ordem_Servico_Individual"
        btn_Gerar_Ordem_Servico_Individual.Size = New Size(321, 22)
        btn_Gerar_Ordem_Servico_Individual.Text = "Gerar Ordem de Serviço Individual por Produto"
        ' 
        ' ToolStripMenuItem7
        ' 
        ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        ToolStripMenuItem7.Size = New Size(318, 6)
        ' 
        ' btnGerarNotaProdutoIndustrializado
        ' 
        btnGerarNotaProdutoIndustrializado.Name = "btnGerarNotaProdutoIndustrializado"
        btnGerarNotaProdutoIndustrializado.Size = New Size(321, 22)
        btnGerarNotaProdutoIndustrializado.Text = "Gerar Nota de Venda Produto Industrializado"
        ' 
        ' btn_Gerar_NF_Transferencia
        ' 
        btn_Gerar_NF_Transferencia.Name = "btn_Gerar_NF_Transferencia"
        btn_Gerar_NF_Transferencia.Size = New Size(321, 22)
        btn_Gerar_NF_Transferencia.Text = "Gerar Nota Fiscal de Transferência"
        ' 
        ' ToolStripMenuItem9
        ' 
        ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        ToolStripMenuItem9.Size = New Size(318, 6)
        ' 
        ' btn_Lancamentos_Importados
        ' 
        btn_Lancamentos_Importados.Name = "btn_Lancamentos_Importados"
        btn_Lancamentos_Importados.Size = New Size(321, 22)
        btn_Lancamentos_Importados.Text = "Lançamento/Documentos Importados"
        ' 
        ' btn_Verificar_Estoque
        ' 
        btn_Verificar_Estoque.Name = "btn_Verificar_Estoque"
        btn_Verificar_Estoque.Size = New Size(321, 22)
        btn_Verificar_Estoque.Text = "Verificar Estoque"
        ' 
        ' btn_UF_Consumo_Produtos
        ' 
        btn_UF_Consumo_Produtos.Name = "btn_UF_Consumo_Produtos"
        btn_UF_Consumo_Produtos.Size = New Size(321, 22)
        btn_UF_Consumo_Produtos.Text = "Informar UF/Estado de Consumo dos Produtos"
        btn_UF_Consumo_Produtos.Visible = False
        ' 
        ' btn_Reprocessar_Faturamento
        ' 
        btn_Reprocessar_Faturamento.Name = "btn_Reprocessar_Faturamento"
        btn_Reprocessar_Faturamento.Size = New Size(321, 22)
        btn_Reprocessar_Faturamento.Text = "Reprocessar Lançamento (re-faturar)"
        ' 
        ' btn_Ajustar_Valores_Rateados
        ' 
        btn_Ajustar_Valores_Rateados.Name = "btn_Ajustar_Valores_Rateados"
        btn_Ajustar_Valores_Rateados.Size = New Size(321, 22)
        btn_Ajustar_Valores_Rateados.Text = "Ajustar Valores Rateados"
        ' 
        ' btn_Atualizar_Ficha_Tecnica
        ' 
        btn_Atualizar_Ficha_Tecnica.Name = "btn_Atualizar_Ficha_Tecnica"
        btn_Atualizar_Ficha_Tecnica.Size = New Size(321, 22)
        btn_Atualizar_Ficha_Tecnica.Text = "Atualizar/Reprocessar Custo Ficha Técnica"
        ' 
        ' ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem
        ' 
        ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem.Name = "ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem"
        ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem.Size = New Size(321, 22)
        ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem.Text = "Reprocessar Estoque do Lançamento Atual"
        ' 
        ' ToolStripSeparator8
        ' 
        ToolStripSeparator8.Name = "ToolStripSeparator8"
        ToolStripSeparator8.Size = New Size(318, 6)
        ' 
        ' btnIntegrarMivorioZen
        ' 
        btnIntegrarMivorioZen.Name = "btnIntegrarMivorioZen"
        btnIntegrarMivorioZen.Size = New Size(321, 22)
        btnIntegrarMivorioZen.Text = "Enviar XML Q-Drive"
        ' 
        ' ToolStripMenuItem12
        ' 
        ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        ToolStripMenuItem12.Size = New Size(318, 6)
        ' 
        ' InformaçõesAgropecuáriasToolStripMenuItem
        ' 
        InformaçõesAgropecuáriasToolStripMenuItem.Name = "InformaçõesAgropecuáriasToolStripMenuItem"
        InformaçõesAgropecuáriasToolStripMenuItem.Size = New Size(321, 22)
        InformaçõesAgropecuáriasToolStripMenuItem.Text = "Informações Agropecuárias"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 25)
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ' 
        ' btn_Nota
        ' 
        btn_Nota.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Nota.Image = CType(resources.GetObject("btn_Nota.Image"), Image)
        btn_Nota.ImageTransparentColor = Color.Magenta
        btn_Nota.Name = "btn_Nota"
        btn_Nota.Size = New Size(23, 22)
        ' 
        ' btn_Visualiza
        ' 
        btn_Visualiza.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Visualiza.DropDownItems.AddRange(New ToolStripItem() {btn_VisualizarNF, btn_VisualizarDanfe, btn_VisualizarDanfeSimplficado, ReimpressaoDanfeXMLToolStripMenuItem})
        btn_Visualiza.Image = CType(resources.GetObject("btn_Visualiza.Image"), Image)
        btn_Visualiza.ImageTransparentColor = Color.Magenta
        btn_Visualiza.Name = "btn_Visualiza"
        btn_Visualiza.Size = New Size(29, 22)
        btn_Visualiza.Text = "Pré Visualização de Documentos"
        ' 
        ' btn_VisualizarNF
        ' 
        btn_VisualizarNF.Name = "btn_VisualizarNF"
        btn_VisualizarNF.Size = New Size(248, 22)
        btn_VisualizarNF.Text = "Pré-Visualizar NF"
        ' 
        ' btn_VisualizarDanfe
        ' 
        btn_VisualizarDanfe.Name = "btn_VisualizarDanfe"
        btn_VisualizarDanfe.Size = New Size(248, 22)
        btn_VisualizarDanfe.Text = "Pré-Visualizar Danfe"
        ' 
        ' btn_VisualizarDanfeSimplficado
        ' 
        btn_VisualizarDanfeSimplficado.Name = "btn_VisualizarDanfeSimplficado"
        btn_VisualizarDanfeSimplficado.Size = New Size(248, 22)
        btn_VisualizarDanfeSimplficado.Text = "Pré-Visualizar Danfe Simplificado"
        btn_VisualizarDanfeSimplficado.Visible = False
        ' 
        ' ReimpressaoDanfeXMLToolStripMenuItem
        ' 
        ReimpressaoDanfeXMLToolStripMenuItem.Name = "ReimpressaoDanfeXMLToolStripMenuItem"
        ReimpressaoDanfeXMLToolStripMenuItem.Size = New Size(248, 22)
        ReimpressaoDanfeXMLToolStripMenuItem.Text = "Reimpressão Danfe (XML)"
        ' 
        ' ToolStripSeparator3
        ' 
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New Size(6, 25)
        ' 
        ' btn_CancelaNF
        ' 
        btn_CancelaNF.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_CancelaNF.Image = CType(resources.GetObject("btn_CancelaNF.Image"), Image)
        btn_CancelaNF.ImageTransparentColor = Color.Magenta
        btn_CancelaNF.Name = "btn_CancelaNF"
        btn_CancelaNF.Size = New Size(23, 22)
        btn_CancelaNF.Text = "Cancelar NF"
        btn_CancelaNF.ToolTipText = "Cancelar NF"
        ' 
        ' ToolStripSeparator5
        ' 
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New Size(6, 25)
        ' 
        ' btn_NFE
        ' 
        btn_NFE.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_NFE.Image = CType(resources.GetObject("btn_NFE.Image"), Image)
        btn_NFE.ImageTransparentColor = Color.Magenta
        btn_NFE.Name = "btn_NFE"
        btn_NFE.Size = New Size(23, 22)
        btn_NFE.ToolTipText = "Transmitir Nota Fiscal Eletrônica NF-e"
        ' 
        ' btn_Nfe_Detalhes
        ' 
        btn_Nfe_Detalhes.AccessibleName = "btn_Nfe_Detalhes"
        btn_Nfe_Detalhes.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Nfe_Detalhes.DropDownItems.AddRange(New ToolStripItem() {btn_ConsultaNFE, btn_Consulta_ReciboNFE, btn_Carta_Correcao_Eletronica, btn_NFe_VisualizarXML, btn_ReferenciarNFe, btn_ReferenciarNF_Produtor_Rural, ReferênciarCupomToolStripMenuItem, ToolStripMenuItem5, btn_NFeConsultaDisponiblidadeDosServicosOnLine, btn_NFeConsultaRelacaoDosWebServicesOnLine, ToolStripMenuItem2, btn_DisponibilizarArquivoXMLNFeViaFTP, btn_NFe_ReEnviar_XML_Cancelamento, ToolStripSeparator9, FormularioGuiaTrafegoToolStripMenuItem})
        btn_Nfe_Detalhes.Image = CType(resources.GetObject("btn_Nfe_Detalhes.Image"), Image)
        btn_Nfe_Detalhes.ImageTransparentColor = Color.Magenta
        btn_Nfe_Detalhes.Name = "btn_Nfe_Detalhes"
        btn_Nfe_Detalhes.Size = New Size(29, 22)
        btn_Nfe_Detalhes.ToolTipText = "Detalhes da NF-e"
        ' 
        ' btn_ConsultaNFE
        ' 
        btn_ConsultaNFE.Name = "btn_ConsultaNFE"
        btn_ConsultaNFE.Size = New Size(341, 22)
        btn_ConsultaNFE.Text = "NF-e Consulta OnLine"
        ' 
        ' btn_Consulta_ReciboNFE
        ' 
        btn_Consulta_ReciboNFE.Name = "btn_Consulta_ReciboNFE"
        btn_Consulta_ReciboNFE.Size = New Size(341, 22)
        btn_Consulta_ReciboNFE.Text = "NF-e Consulta Status"
        ' 
        ' btn_Carta_Correcao_Eletronica
        ' 
        btn_Carta_Correcao_Eletronica.Name = "btn_Carta_Correcao_Eletronica"
        btn_Carta_Correcao_Eletronica.Size = New Size(341, 22)
        btn_Carta_Correcao_Eletronica.Text = "Carta de Correção Eletrônica CC-e"
        ' 
        ' btn_NFe_VisualizarXML
        ' 
        btn_NFe_VisualizarXML.Name = "btn_NFe_VisualizarXML"
        btn_NFe_VisualizarXML.Size = New Size(341, 22)
        btn_NFe_VisualizarXML.Text = "NF-e Visualizar XML"
        ' 
        ' btn_ReferenciarNFe
        ' 
        btn_ReferenciarNFe.Name = "btn_ReferenciarNFe"
        btn_ReferenciarNFe.Size = New Size(341, 22)
        btn_ReferenciarNFe.Text = "Referênciar NF/NF-e"
        ' 
        ' btn_ReferenciarNF_Produtor_Rural
        ' 
        btn_ReferenciarNF_Produtor_Rural.Name = "btn_ReferenciarNF_Produtor_Rural"
        btn_ReferenciarNF_Produtor_Rural.Size = New Size(341, 22)
        btn_ReferenciarNF_Produtor_Rural.Text = "Referênciar NF Produtor Rural"
        ' 
        ' ReferênciarCupomToolStripMenuItem
        ' 
        ReferênciarCupomToolStripMenuItem.Name = "ReferênciarCupomToolStripMenuItem"
        ReferênciarCupomToolStripMenuItem.Size = New Size(341, 22)
        ReferênciarCupomToolStripMenuItem.Text = "Referênciar Cupom"
        ' 
        ' ToolStripMenuItem5
        ' 
        ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        ToolStripMenuItem5.Size = New Size(338, 6)
        ' 
        ' btn_NFeConsultaDisponiblidadeDosServicosOnLine
        ' 
        btn_NFeConsultaDisponiblidadeDosServicosOnLine.Name = "btn_NFeConsultaDisponiblidadeDosServicosOnLine"
        btn_NFeConsultaDisponiblidadeDosServicosOnLine.Size = New Size(341, 22)
        btn_NFeConsultaDisponiblidadeDosServicosOnLine.Text = "NF-e Consulta Disponiblidade dos Serviços OnLine"
        ' 
        ' btn_NFeConsultaRelacaoDosWebServicesOnLine
        ' 
        btn_NFeConsultaRelacaoDosWebServicesOnLine.Name = "btn_NFeConsultaRelacaoDosWebServicesOnLine"
        btn_NFeConsultaRelacaoDosWebServicesOnLine.Size = New Size(341, 22)
        btn_NFeConsultaRelacaoDosWebServicesOnLine.Text = "NF-e Consulta Relação dos WebServices OnLine"
        ' 
        ' ToolStripMenuItem2
        ' 
        ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        ToolStripMenuItem2.Size = New Size(338, 6)
        ' 
        ' btn_DisponibilizarArquivoXMLNFeViaFTP
        ' 
        btn_DisponibilizarArquivoXMLNFeViaFTP.Name = "btn_DisponibilizarArquivoXMLNFeViaFTP"
        btn_DisponibilizarArquivoXMLNFeViaFTP.Size = New Size(341, 22)
        btn_DisponibilizarArquivoXMLNFeViaFTP.Text = "NF-e Disponibilizar Arquivo XML Via FTP"
        ' 
        ' btn_NFe_ReEnviar_XML_Cancelamento
        ' 
        btn_NFe_ReEnviar_XML_Cancelamento.Name = "btn_NFe_ReEnviar_XML_Cancelamento"
        btn_NFe_ReEnviar_XML_Cancelamento.Size = New Size(341, 22)
        btn_NFe_ReEnviar_XML_Cancelamento.Text = "NF-e Re-Enviar XML Cancelamento"
        ' 
        ' ToolStripSeparator9
        ' 
        ToolStripSeparator9.Name = "ToolStripSeparator9"
        ToolStripSeparator9.Size = New Size(338, 6)
        ' 
        ' FormularioGuiaTrafegoToolStripMenuItem
        ' 
        FormularioGuiaTrafegoToolStripMenuItem.Name = "FormularioGuiaTrafegoToolStripMenuItem"
        FormularioGuiaTrafegoToolStripMenuItem.Size = New Size(341, 22)
        FormularioGuiaTrafegoToolStripMenuItem.Text = "Formulário Guia Tráfego"
        ' 
        ' ToolStripSeparator4
        ' 
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New Size(6, 25)
        ' 
        ' btn_Boleto
        ' 
        btn_Boleto.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Boleto.Image = CType(resources.GetObject("btn_Boleto.Image"), Image)
        btn_Boleto.ImageTransparentColor = Color.Magenta
        btn_Boleto.Name = "btn_Boleto"
        btn_Boleto.Size = New Size(23, 22)
        btn_Boleto.Text = "Boletos"
        btn_Boleto.ToolTipText = "Imprimir Boletos"
        ' 
        ' ToolStripSeparator10
        ' 
        ToolStripSeparator10.Name = "ToolStripSeparator10"
        ToolStripSeparator10.Size = New Size(6, 25)
        ' 
        ' btn_Receituario
        ' 
        btn_Receituario.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Receituario.Image = CType(resources.GetObject("btn_Receituario.Image"), Image)
        btn_Receituario.ImageTransparentColor = Color.Magenta
        btn_Receituario.Name = "btn_Receituario"
        btn_Receituario.Size = New Size(23, 22)
        btn_Receituario.Text = "Gera Receituário Agronômico"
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
        ' btn_Importar_Dados
        ' 
        btn_Importar_Dados.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Importar_Dados.Image = CType(resources.GetObject("btn_Importar_Dados.Image"), Image)
        btn_Importar_Dados.ImageTransparentColor = Color.Magenta
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
