' The layout of frm_Notas_Faturamento_Configuracoes, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Notas_Faturamento_Configuracoes

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Configurações do Faturamento")
        ' The items the code selects by position.
        Itens_Combo({"Não", "Sim"}, cmb_Validar_Estoque, cmb_Solicita_MSG_Cancelamento_NF, cmb_Natureza_Servico,
            cmb_Ajustar_Data_Hora_Saida_Automaticamente, cmb_Solicita_Data_Entrega, cmb_Exportar_OBS_Contrato_NF,
            cmb_Validar_Melhor_Dia_Forma_Pagamento, cmb_Devolucao_Servico, cmb_Filtrar_Data_Login_Contrato,
            cmb_Validar_DtServidor_Vencimento_Contador, cmb_Detalhar_Custos, cmb_Gerar_MSG_Simples_Nacional_Automaticamente,
            cmb_Gerar_Equipamento_OS_Contrato, cmb_Exibir_Estoque_Item_NF, cmb_Gerar_Codigo_Nome_Cliente_OBS_NF,
            cmb_Obrigatorio_Informar_Transportador, cmb_Obrigatorio_Informar_Veiculo,
            cmb_Obrigatorio_Informar_Veiculo_Montagem_Carga, cmb_Gerar_OBS_NF_Vinculada_Contrato, cmb_ReprocessarIRRF,
            cmb_Validar_Credito_Pedido_Importado, cmb_Alertar_Volume_Nota_Esta_Zerado, cmb_Deduzir_Desconto_Financeiro_Entidade,
            cmb_Validar_Melhor_Dia_Forma_Pagamento_Outras_NF, cmb_Obriga_Finalidade_Saida, cmb_Obriga_Tipo_Acesso,
            cmb_Obriga_Protocolo_ISP, cmb_Obriga_Tecnico, cmbValidarEstoqueAlmoxarifadoLotes, cmbGerarVendedorObsNf,
            cmbImprimirNfce, cmb_TransmitirNfeAutomaticamenteAposPagamentoTalroLix, cmbControleDescontoPedidoOrcamento,
            cmbValidarQuantidadeVendasAbertas, cmbGerarDefensivosAutomaticamente, cmb_IntegrarImagem,
            cmb_X_Validar_Estoque_Sincronizacao, cmb_Sincroniza_Estoque_Zerado, cmb_Gerar_Regra_Obs_Entrada_Automatica,
            cmb_Permite_Desconto_Condicoes_Especiais, cmb_Utiliza_Destino_Operacao, cmb_Utiliza_Controle_Lotes,
            cmb_Servico_Sem_Faturamento_Mes, cmb_Validar_Credito_Ordem_Servico_Importado, cmbInformarValorUnitarioSt,
            cmbCalculaQuantidadeMetragem, cbxAmbienteTrabalhoTalroLix, cbxUtilizarCarteiraFormaPagamento, cmbSugerirCartao,
            cmbExportarParcelasNotasFiscais, cbxFaturarContratoCotacaoDesatualizada,
            cmb_Validar_Pendencia_Financeira_Montagem_Carga, cmb_ExibirAlertaProdutosInativos_Outras,
            cmb_Importar_IPI_NF_Cadastrar_Produto, cmb_Validar_Pendencias_Financeiras_Pedido_Importado,
            cmb_Importar_VlFrete_NF_Devolucao, cmb_Gerar_Regra_Observacoes_Automaticamente,
            cmb_Exportar_OBS_Variavel_Contrato_Item_NF, cmb_Exportar_OBS_Fixo_Contrato_Item_NF,
            cmb_Filtrar_Data_Login_Contrato_Fixo, cmb_Revalidar_VendasPrazo, cmb_Filtrar_Data_Inicial_Cabecalho_Contrato,
            cmb_Validar_ValorFrete_Outros_Desconto, cmb_GerarPDFDanfe, cmb_Buscar_Notas_QTD_Vinculado_Contrato,
            cmb_Atualizar_Contrato_De_Acordo_Com_Indice, cmb_Validar_Pendencias_Financeiras_Orcamento_Importado,
            cmb_Validar_Credito_Orcamento_Importado, cmb_PermitirDescontoTblPreco, cmb_ValidarEstoque,
            cmb_IncluirItensTelaPesquisa)
    End Sub

End Class
