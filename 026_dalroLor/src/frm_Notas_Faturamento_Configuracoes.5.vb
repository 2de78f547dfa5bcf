' Loads one invoicing-configuration row, chosen by the key in Codigo_Pesquisado, from the
' SEL_NOTAS_FATURAMENTO_CONFIGURACOES view into the form's controls. Localizar opens the
' form-level recordset TbConfiguracaoFaturamento and copies each column into a text box, a
' description label or a combo box's SelectedIndex. It then records the active control's text,
' calls Controla_Botoes(4) and reports "Pronto." in the main form's status bar. A caller must set
' Codigo_Pesquisado to a non-zero key before the call, and Localizar resets it to 0 once the query
' has run. Any exception is passed to Trata_Erros with the method name appended.
Imports ADODB
Imports System.Reflection
Imports Mivorio.FormBase
Imports System.Drawing.Color
Imports Mivorio.Empresarial
Imports System.Security.Cryptography
Imports Mivorio.Empresarial.IntegracaoTalroLix.Dto.AmbienteTrabalho
Partial Public Class frm_Notas_Faturamento_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls are never cleared here: a field whose guard fails leaves its control holding
    ''' whatever an earlier load or the user put there.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' A key of 0 means no record was chosen. Leaving at this point happens before
            ' Loading_Inicia, so there is no loading state to end.
            If Codigo_Pesquisado = 0 Then Exit Try

            Type_Cast(Me)

            ' DoEvents lets the status bar repaint with this message before the query blocks the
            ' UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            Loading_Inicia(False)

            With TbConfiguracaoFaturamento

                Dim strSQL As String = ""

                ' The recordset is a form field reused across calls. State 1 is adStateOpen, and a
                ' recordset must be closed before Open can run on it again.
                If .State = 1 Then .Close()

                strSQL = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_CONFIGURACOES WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"

                ' The recordset is left open after Localizar returns, so the loaded row stays
                ' available through TbConfiguracaoFaturamento.
                .Open(strSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' The key is consumed as soon as the query has run. A second call without a new
                ' key then exits at the zero check instead of reloading, even when no row was
                ' found.
                Codigo_Pesquisado = 0

                strSQL = String.Empty

                ' When no row matches, the loading state is ended but the status text still reads
                ' "Aguarde... Buscando Registro." and the buttons are not changed.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Try
                End If

                ' IsNumeric rejects DBNull, so a NULL code leaves its text box unchanged and does
                ' not throw.
                If IsNumeric(.Fields("CD_CONFIGURACAO").Value) Then lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_FRETE").Value) Then txtFrete.Text = .Fields("CD_FRETE").Value
                If IsNumeric(.Fields("CD_SERIE_PADRAO_NF").Value) Then txt_Serie_Padrao_NF.Text = .Fields("CD_SERIE_PADRAO_NF").Value
                If IsNumeric(.Fields("CD_SERIE_PADRAO_NFS").Value) Then txt_Serie_Padrao_NFS.Text = .Fields("CD_SERIE_PADRAO_NFS").Value
                If IsNumeric(.Fields("CD_SERIE_PADRAO_CONTRATO").Value) Then txt_Serie_Padrao_Contratos.Text = .Fields("CD_SERIE_PADRAO_CONTRATO").Value
                If IsNumeric(.Fields("CD_CME_PADRAO_CONTRATO").Value) Then txt_CME_Padrao_Contratos.Text = .Fields("CD_CME_PADRAO_CONTRATO").Value

                If Not IsDBNull(.Fields("DS_CONSUMER_KEY_TALROLIX").Value) Then txtConsumerKey.Text = .Fields("DS_CONSUMER_KEY_TALROLIX").Value
                If Not IsDBNull(.Fields("DS_FRETE").Value) Then lblFrete.Text = .Fields("DS_FRETE").Value
                If Not IsDBNull(.Fields("DS_CONSUMER_SECRET_TALROLIX").Value) Then txtConsumerSecret.Text = .Fields("DS_CONSUMER_SECRET_TALROLIX").Value
                ' cmb_Validar_Estoque is assigned again further down from X_VALIDA_ESTOQUE, and
                ' that later value is the one that stays. X_AMBIENTE_TALROLIX is read into
                ' cbxAmbienteTrabalhoTalroLix near the end.
                cmb_Validar_Estoque.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDA_ESTOQUE").Value)

                ' Each flag column must be non-NULL: Convert.ToInt32 throws on DBNull, which jumps
                ' to the Catch and leaves every later control unfilled. The stored value is used
                ' directly as the list position, so a 1 selects the second item. The combo's item
                ' order must match the stored codes, and a value past the last item throws.
                cmbSugerirCartao.SelectedIndex = Convert.ToInt32(.Fields("X_SUGERIR_PAGAMENTO_CARTAO").Value)

                cmbExportarParcelasNotasFiscais.SelectedIndex = Convert.ToInt32(.Fields("X_EXPORTAR_PARCELAS_NOTA_FISCAL").Value)

                If IsNumeric(.Fields("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").Value) Then txt_TipoDoc.Text = .Fields("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").Value
                If IsNumeric(.Fields("NR_DIAS_AVISO_ULTIMA_VENDA").Value) Then txt_NrDias_Verificar_Venda.Text = .Fields("NR_DIAS_AVISO_ULTIMA_VENDA").Value
                If Not IsDBNull(.Fields("DS_ESPECIE").Value) Then txt_Especie.Text = .Fields("DS_ESPECIE").Value
                If Not IsDBNull(.Fields("DS_MARCA").Value) Then txt_Marca.Text = .Fields("DS_MARCA").Value

                If Not IsDBNull(.Fields("CD_CLASSIFICACAO_CLIENTE_NACIONAL").Value) Then txtClassificacaoClienteNacional.Text = .Fields("CD_CLASSIFICACAO_CLIENTE_NACIONAL").Value   'txtClassificacaoClienteNacional
                If Not IsDBNull(.Fields("DS_CLASSIFICACAO_CLIENTE_NACIONAL").Value) Then lbl_ClassificacaoNacional.Text = .Fields("DS_CLASSIFICACAO_CLIENTE_NACIONAL").Value  'lbl_ClassificacaoNacional
                If Not IsDBNull(.Fields("CD_CLASSIFICACAO_CLIENTE_ESTRANGEIRO").Value) Then txtClassificacaoClienteEstrangeiro.Text = .Fields("CD_CLASSIFICACAO_CLIENTE_ESTRANGEIRO").Value  'txtClassificacaoClienteEstrangeiro
                If Not IsDBNull(.Fields("DS_CLASSIFICACAO_CLIENTE_ESTRANGEIRO").Value) Then lbl_ClassificacaoEstrangeira.Text = .Fields("DS_CLASSIFICACAO_CLIENTE_ESTRANGEIRO").Value  'lbl_ClassificacaoEstrangeira

                If Not IsDBNull(.Fields("CD_CONTA_CORRENTE_DARF").Value) Then txtContaCorrenteDarf.Text = .Fields("CD_CONTA_CORRENTE_DARF").Value
                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_DARF").Value) Then lbl_ContaCorrenteDarf.Text = .Fields("DS_CONTA_CORRENTE_DARF").Value  'lbl_ContaCorrenteDarf
                If Not IsDBNull(.Fields("CD_HISTORICO_CONTABIL_DARF").Value) Then txtHistoricoContabilDarf.Text = .Fields("CD_HISTORICO_CONTABIL_DARF").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_CONTABIL_DARF").Value) Then lbl_HistoricoContabilDarf.Text = .Fields("DS_HISTORICO_CONTABIL_DARF").Value
                If Not IsDBNull(.Fields("CD_CONTA_CONTABIL_DARF").Value) Then txtContaContabilDarf.Text = .Fields("CD_CONTA_CONTABIL_DARF").Value  'txtContaContabilDarf
                If Not IsDBNull(.Fields("DS_CONTA_CONTABIL_DARF").Value) Then lbl_ContaContabilDarf.Text = .Fields("DS_CONTA_CONTABIL_DARF").Value  'lbl_ContaContabilDarf

                'TALROLIX
                If Not IsDBNull(.Fields("CD_FORMA_PAGAMENTO_TALROLIX").Value) Then txtFormaPagamentoTalroLix.Text = .Fields("CD_FORMA_PAGAMENTO_TALROLIX").Value  'txtFormaPagamentoTalroLix
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lblFormaPagamentoTalroLix.Text = .Fields("DS_FORMA_PAGAMENTO").Value  'lblFormaPagamentoTalroLix
                If Not IsDBNull(.Fields("CD_CARTEIRA_TALROLIX").Value) Then txtCarteiraTalroLix.Text = .Fields("CD_CARTEIRA_TALROLIX").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lblCarteiraTalroLix.Text = .Fields("DS_CARTEIRA").Value  'lblCarteiraTalroLix

                If Not IsDBNull(.Fields("CD_STONE_CODE").Value) Then txtStoneCode.Text = .Fields("CD_STONE_CODE").Value   'txtStoneCode
                ' The outer check only excludes NULL. An empty string skips decryption and sets
                ' "", and any other value goes through criptografiaServico.Decifra, so the box
                ' shows the deciphered text rather than the stored column value.
                If Not IsDBNull(.Fields("CD_STONE_CHAVE").Value) Then txtStoneChave.Text = If(Not IsDBNull(.Fields("CD_STONE_CHAVE").Value) AndAlso .Fields("CD_STONE_CHAVE").Value <> "", criptografiaServico.Decifra(.Fields("CD_STONE_CHAVE").Value), "")

                ' Unlike the flag combos above, this one and cmbImprimirNfce skip a NULL column
                ' instead of throwing, and keep their previous selection.
                If Not IsDBNull(.Fields("CD_STONE_TIPO_FLUXO").Value) Then cbxStoneTipoFluxo.SelectedIndex = Convert.ToInt32(.Fields("CD_STONE_TIPO_FLUXO").Value)

                If Not IsDBNull(.Fields("X_IMPRIMIR_NFCE").Value) Then cmbImprimirNfce.SelectedIndex = Convert.ToInt32(.Fields("X_IMPRIMIR_NFCE").Value)

                If Not IsDBNull(.Fields("DS_STONE_URL_WEBHOOK").Value) Then txtStoneWebhook.Text = .Fields("DS_STONE_URL_WEBHOOK").Value  'txtStoneWebhook
                If Not IsDBNull(.Fields("DS_STONE_CHAVE_ATIVACAO").Value) Then txtStoneChaveAtivacao.Text = .Fields("DS_STONE_CHAVE_ATIVACAO").Value  'txtStoneChaveAtivacao
                If Not IsDBNull(.Fields("DS_STONE_AMK_ATIVACAO").Value) Then txtStoneAmkAtivacao.Text = .Fields("DS_STONE_AMK_ATIVACAO").Value  'txtStoneAmkAtivacao


                ' The test reads the text box, not the column. If CD_CONTA_CORRENTE_DARF was NULL,
                ' the text left from an earlier load decides it. On a pass, the two link labels
                ' keep their Y and move to X 250 and 266, and four controls turn bold. Nothing
                ' restores the regular font or the old positions when the test fails.
                If IsNumeric(txtContaCorrenteDarf.Text) Then

                    lkb_HistoricoContabilDarf.Font = New Font(lkb_HistoricoContabilDarf.Font, FontStyle.Bold)
                    lkb_HistoricoContabilDarf.Location = New Point(250, lkb_HistoricoContabilDarf.Location.Y)

                    lkb_ContaContabilDarf.Font = New Font(lkb_ContaContabilDarf.Font, FontStyle.Bold)
                    lkb_ContaContabilDarf.Location = New Point(266, lkb_ContaContabilDarf.Location.Y)

                    lbl_HistoricoContabilDarf.Font = New Font(lbl_HistoricoContabilDarf.Font, FontStyle.Bold)
                    lbl_ContaContabilDarf.Font = New Font(lbl_ContaContabilDarf.Font, FontStyle.Bold)

                End If

                ' There is no Convert.ToInt32 here, so the column value is assigned to the Integer
                ' property by implicit conversion. A NULL still ends in the Catch.
                cmb_Abre_Nota_Fiscal.SelectedIndex = .Fields("NR_TELA_NOTA_FISCAL_ABRIR").Value
                ' This is the later of the two X_VALIDA_ESTOQUE assignments, and the index it sets
                ' is the one that stays.
                cmb_Validar_Estoque.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDA_ESTOQUE").Value)
                cmb_Solicita_MSG_Cancelamento_NF.SelectedIndex = Convert.ToInt32(.Fields("X_SOLICITA_MENSAGEM_CANCELAMENTO_NF").Value)
                cmb_Natureza_Servico.SelectedIndex = Convert.ToInt32(.Fields("X_CME_SERVICO_CONTRATO").Value)
                cmb_Ajustar_Data_Hora_Saida_Automaticamente.SelectedIndex = Convert.ToInt32(.Fields("X_AJUSTAR_DATA_HORA_SAIDA_AUTOMATICAMENTE").Value)
                cmb_Solicita_Data_Entrega.SelectedIndex = Convert.ToInt32(.Fields("X_INFORMAR_DATA_CONFERENCIA_ENTREGA").Value)
                cmb_Exportar_OBS_Contrato_NF.SelectedIndex = Convert.ToInt32(.Fields("X_EXPORTAR_OBS_CONTRATO").Value)
                cmb_Validar_Melhor_Dia_Forma_Pagamento.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").Value)
                cmb_Validar_Melhor_Dia_Forma_Pagamento_Outras_NF.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO_OUTRAS_NF").Value)
                cmb_Devolucao_Servico.SelectedIndex = Convert.ToInt32(.Fields("X_DEVOLUCAO_SERVICO").Value)
                cmb_Filtrar_Data_Login_Contrato.SelectedIndex = Convert.ToInt32(.Fields("X_FILTRAR_DT_LOGIN_VL_VARIAVEL_CONTRATO").Value)
                cmb_Filtrar_Data_Login_Contrato_Fixo.SelectedIndex = Convert.ToInt32(.Fields("X_FILTRAR_DT_LOGIN_VL_FIXO_CONTRATO").Value)
                cmb_Validar_DtServidor_Vencimento_Contador.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_DT_SERVIDOR_VALIDADE_CONTRATO").Value)
                cmb_Detalhar_Custos.SelectedIndex = Convert.ToInt32(.Fields("X_DETALHAR_CUSTOS_AUTOMATICAMENTE").Value)
                cmb_Gerar_MSG_Simples_Nacional_Automaticamente.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_MENSAGEM_SIMPLES_NACIONAL_AUTOMATICO").Value)
                cmb_Gerar_Equipamento_OS_Contrato.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_EQUIPAMENTOS_ORDEM_SERVICO_CONTRATO").Value)
                cmb_Exibir_Estoque_Item_NF.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_DADOS_ESTOQUE_ITEM_NF").Value)
                cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_CODIGO_NOME_CLIENTE_OBS_NF").Value)
                cmb_Obrigatorio_Informar_Transportador.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_TRANSPORTADOR").Value)
                cmb_Obrigatorio_Informar_Veiculo.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_VEICULO").Value)
                cmb_Obrigatorio_Informar_Veiculo_Montagem_Carga.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_VEICULO_MONTAGEM_CARGA").Value)
                cmb_Gerar_OBS_NF_Vinculada_Contrato.SelectedIndex = Convert.ToInt32(.Fields("X_OBSERVACAO_ITEM_CONTRATO_VINCULADO").Value)
                cmb_ReprocessarIRRF.SelectedIndex = Convert.ToInt32(.Fields("X_REPROCESSAR_IRRF_NF").Value)
                cmb_Validar_Credito_Pedido_Importado.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_CREDITO_PEDIDO_IMPORTADO").Value)
                cmb_Alertar_Volume_Nota_Esta_Zerado.SelectedIndex = Convert.ToInt32(.Fields("X_ALERTAR_VOLUME_NOTA_ESTA_ZERADO").Value)
                cmb_Deduzir_Desconto_Financeiro_Entidade.SelectedIndex = Convert.ToInt32(.Fields("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").Value)
                cmb_Informar_Dados_NF_Produtor_Obs_Outras_NF.SelectedIndex = Convert.ToInt32(.Fields("INFORMAR_DADOS_NF_PRODUTOR_RURAL_OBS_OUTRAS_NF").Value)
                cmb_Validar_Pendencia_Financeira_Montagem_Carga.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_PENDENCIA_FINANCEIRA_MONTAGEM_CARGA").Value)
                cmb_ExibirAlertaProdutosInativos_Outras.SelectedIndex = Convert.ToInt32(.Fields("X_ALERTA_PRODUTO_INATIVO_OUTRAS_NOTAS").Value)
                cmb_Importar_IPI_NF_Cadastrar_Produto.SelectedIndex = Convert.ToInt32(.Fields("X_IMPORTAR_IPI_XML_NFE_CADASTRO_PRODUTO").Value)
                cmb_Validar_Pendencias_Financeiras_Pedido_Importado.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_PENDENCIA_FINANCEIRA_PEDIDO_IMPORTADO").Value)
                cmb_Importar_VlFrete_NF_Devolucao.SelectedIndex = Convert.ToInt32(.Fields("X_IMPORTAR_FRETE_NF_DEVOLUCAO").Value)
                cmb_Obriga_Tipo_Acesso.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_TIPO_ACESSO").Value)
                cmb_Obriga_Finalidade_Saida.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_FINALIDADE_SAIDA").Value)
                cmb_Obriga_Tecnico.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_TECNICO").Value)
                cmb_Obriga_Protocolo_ISP.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_PROTOCOLO_ISP").Value)
                cmb_Utiliza_Controle_Lotes.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZA_GERENCIAMENTO_LOTES").Value)
                cmbCalculaQuantidadeMetragem.SelectedIndex = Convert.ToInt32(.Fields("X_CALCULAR_QUANTIDADE_METRAGEM").Value)
                cmb_Gerar_Regra_Observacoes_Automaticamente.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_OBSERVACAO_REGRA_AUTOMATICO").Value)
                cmb_Exportar_OBS_Fixo_Contrato_Item_NF.SelectedIndex = Convert.ToInt32(.Fields("X_EXPORTAR_OBS_VALOR_FIXO_CONTRATO_NF").Value)
                cmb_Exportar_OBS_Variavel_Contrato_Item_NF.SelectedIndex = Convert.ToInt32(.Fields("X_EXPORTAR_OBS_VALOR_VARIAVEL_CONTRATO_NF").Value)
                cmb_Revalidar_VendasPrazo.SelectedIndex = Convert.ToInt32(.Fields("X_REVALIDAR_BLOQUEAR_VENDAS_PRAZO").Value)
                cmb_Filtrar_Data_Inicial_Cabecalho_Contrato.SelectedIndex = Convert.ToInt32(.Fields("X_FILTRAR_DATA_INICIAL_CONTRATO").Value)
                cmb_Atualizar_Contrato_De_Acordo_Com_Indice.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_CONTRATO_DE_ACORDO_COM_INDICE").Value)
                cmb_Validar_ValorFrete_Outros_Desconto.SelectedIndex = Convert.ToInt32(.Fields("X_REVALIDAR_FRETE_OUTROS_ORIGEM").Value)
                cmb_GerarPDFDanfe.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_PDF_DANFE_TABELA_AUXILIAR").Value)
                cmb_Utiliza_Destino_Operacao.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZA_DESTINO_OPERACAO").Value)
                cmb_Buscar_Lote_Automaticamente.SelectedIndex = Convert.ToInt32(.Fields("NR_BUSCAR_LOTE_AUTOMATICAMENTE").Value)
                cmb_Gerar_Regra_Obs_Entrada_Automatica.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_REGRA_OBS_EMISSAO_ENTRADA").Value)
                cmb_Permite_Desconto_Condicoes_Especiais.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_DESCONTO_CONDICAO_ESPECIAL_SUPERIOR_USUARIO").Value)
                cmb_Buscar_Notas_QTD_Vinculado_Contrato.SelectedIndex = Convert.ToInt32(.Fields("X_BUSCAR_NOTAS_QTD_VINCULADO_CONTRATO").Value)
                cmb_Servico_Sem_Faturamento_Mes.SelectedIndex = Convert.ToInt32(.Fields("X_SERVICO_SEM_FATURAMENTO_MES").Value)
                cmbValidarEstoqueAlmoxarifadoLotes.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_ESTOQUE_ALMOXARIFADO_LOTES").Value)

                ' IsDate guards against NULL. The label shows the date formatted by the implicit
                ' conversion to String, so the current culture decides its format.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                cbxFaturarContratoCotacaoDesatualizada.SelectedIndex = Convert.ToInt32(.Fields("X_FATURAR_CONTRATO_COTACAO_DESATUALIZADA").Value)
                cmb_Validar_Pendencias_Financeiras_Orcamento_Importado.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_PENDENCIA_FINANCEIRA_ORCAMENTO_IMPORTADO").Value)
                cmb_Validar_Credito_Orcamento_Importado.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_CREDITO_ORCAMENTO_IMPORTADO").Value)

                cmb_TransmitirNfeAutomaticamenteAposPagamentoTalroLix.SelectedIndex = Convert.ToInt32(.Fields("X_TRANSMITIR_NFE_AUTOMATICAMENTE_APOS_PAGAMENTO").Value)
                cmb_PesquisarProdutoPor.SelectedIndex = Convert.ToInt32(.Fields("CD_PESQUISA_PRODUTO").Value)
                cmb_PermitirDescontoTblPreco.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_DESCONTO_TBL_PRECO").Value)
                cmb_ValidarEstoque.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_ESTOQUE").Value)
                cmb_IncluirItensTelaPesquisa.SelectedIndex = Convert.ToInt32(.Fields("X_INCLUIR_ITENS_PESQUISA").Value)
                cmb_IntegrarImagem.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRAR_IMAGEM").Value)

                cmb_X_Validar_Estoque_Sincronizacao.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_ESTOQUE_PRODUTO_SINCRONIZACAO").Value)
                cmb_Sincroniza_Estoque_Zerado.SelectedIndex = Convert.ToInt32(.Fields("X_SINCRONIZAR_ESTOQUE_ZERADO").Value)
                cbxUtilizarCarteiraFormaPagamento.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZAR_CARTEIRA_FORMA_PAGAMENTO_FATURAMENTO").Value)

                cmbInformarValorUnitarioSt.SelectedIndex = Convert.ToInt32(.Fields("X_INFORMAR_VALOR_UNITARIO_ST_MOBILE").Value)

                ' The stored NR_IND_PRES is not a list position. Get_Index_Colecao_Nr_Ind_Pres
                ' translates it into the index of the matching combo item.
                cmb_Nr_Ind_Pres.SelectedIndex = Get_Index_Colecao_Nr_Ind_Pres(.Fields("NR_IND_PRES").Value)

                If Not IsDBNull(.Fields("CD_TIPO_DOCUMENTO_DEVOLUCAO").Value) Then txtTipoDocumento.Text = .Fields("CD_TIPO_DOCUMENTO_DEVOLUCAO").Value
                If Not IsDBNull(.Fields("DS_TIPO_DOCUMENTO_DEVOLUCAO").Value) Then lblTipoDocumento.Text = .Fields("DS_TIPO_DOCUMENTO_DEVOLUCAO").Value

                cmbGerarVendedorObsNf.SelectedIndex = Convert.ToInt32(.Fields("X_OBS_VENDEDOR_NF").Value)

                cmbControleDescontoPedidoOrcamento.SelectedIndex = Convert.ToInt32(.Fields("X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO").Value)
                cmbGerarDefensivosAutomaticamente.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_DEFENSIVOS_AUTOMATICAMENTE").Value)

                ' This second status message and DoEvents mark the move from the setting columns
                ' to the description columns of related records.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()

                ' These DS_ columns fill the labels beside the code fields loaded above, such as
                ' the empresa, filial, série and CME descriptions. Each is skipped when NULL, so
                ' an old description can stay next to a new code.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_SERIE_PADRAO_NF").Value) Then lbl_Serie_Padrao_NF.Text = .Fields("DS_SERIE_PADRAO_NF").Value
                If Not IsDBNull(.Fields("DS_SERIE_PADRAO_NFS").Value) Then lbl_Serie_Padrao_NFS.Text = .Fields("DS_SERIE_PADRAO_NFS").Value
                If Not IsDBNull(.Fields("DS_SERIE_PADRAO_CONTRATO").Value) Then lbl_Serie_Padrao_Contratos.Text = .Fields("DS_SERIE_PADRAO_CONTRATO").Value
                If Not IsDBNull(.Fields("DS_CME_PADRAO_CONTRATO").Value) Then lbl_CME_Padrao_Contratos.Text = .Fields("DS_CME_PADRAO_CONTRATO").Value
                If Not IsDBNull(.Fields("DS_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").Value) Then lbl_TipoDoc.Text = .Fields("DS_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").Value
                cmb_Validar_Credito_Ordem_Servico_Importado.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_CREDITO_ORDEM_SERVICO_IMPORTADO").Value)

                If IsNumeric(.Fields("CD_MOEDA").Value) Then txtMoeda.Text = .Fields("CD_MOEDA").Value
                ' A NULL column arrives as DBNull.Value, not Nothing, so the ?. does not
                ' short-circuit. DBNull.ToString returns an empty string, which means this label,
                ' unlike the others, is cleared when the currency has no description.
                lblMoeda.Text = .Fields("DS_MOEDA").Value?.ToString
                ' X_AMBIENTE_TALROLIX selects the work-environment item by position, so the
                ' combo's items must follow the stored numbering.
                cbxAmbienteTrabalhoTalroLix.SelectedIndex = Convert.ToInt32(.Fields("X_AMBIENTE_TALROLIX").Value)

                cmbValidarQuantidadeVendasAbertas.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_QUANTIDADE_LOTE_VENDAS_ABERTAS").Value)

                ' NR_PADRAO_VL_TOTAL_CONTRATOS is the last column read. If it is NULL, everything
                ' above it is already on screen, but the button and status updates that follow are
                ' skipped.
                cmbPadraoValorTotalContratos.SelectedIndex = Convert.ToInt32(.Fields("NR_PADRAO_VL_TOTAL_CONTRATOS").Value)

            End With

            ' This runs after every control has been filled, so txt_DescCampo captures the loaded
            ' value of whichever control has focus, not its value before the load.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Controla_Botoes(4) and the "Pronto." status run only on a successful load. The
            ' empty-result path and the error path never reach them.
            Controla_Botoes(4)
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The Catch does not call Loading_Fim, so an exception thrown after Loading_Inicia
            ' leaves the loading state to Trata_Erros or to the caller.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
