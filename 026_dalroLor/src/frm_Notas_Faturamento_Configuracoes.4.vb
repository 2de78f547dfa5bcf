' Saves the billing-configuration screen to TBL_NOTAS_FATURAMENTO_CONFIGURACOES through the
' form-level ADODB recordset TbConfiguracaoFaturamento. Gravar first checks required fields
' through the main form's error provider and stops if any are flagged. It then opens the recordset
' if it is closed, adds a row when lbl_Cod holds no code, and copies each control into its column
' before calling Update. Combo boxes are stored by SelectedIndex, and most optional numeric text
' boxes become NULL when they are not numeric. After a successful save, a new record's identity is
' placed in lbl_Cod and Localizar runs; on failure any pending edit is cancelled and the error
' goes to Trata_Erros.
Imports System.Math
Imports System.Reflection
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.MivorioArquivos
Imports Mivorio.Empresarial.Repositorio.nMivorioEmpresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Enumeradores.Funcao
Imports Mivorio.Empresarial.BD.MivorioBancoDeDados
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frm_Notas_Faturamento_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the configuration controls into one row of TbConfiguracaoFaturamento: either a new
    ''' row, or the row the recordset is currently positioned on. A validation failure returns
    ''' before anything is written.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Acts as a guard for every caller: when the save button is disabled the whole save is
            ' skipped silently, so the button's state decides whether saving may happen.
            If Not btn_Salvar.Enabled Then Exit Sub

            ' SendKeys queues a Tab keystroke and the DoEvents call below pumps the message loop,
            ' so focus moves off the field being edited and the status text is repainted before
            ' the checks read the text boxes.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            '----------------------------------------------------------------------------------------------------
            '-CRITICA DOS CAMPOS OBRIGATÓRIOS
            '----------------------------------------------------------------------------------------------------
            If Not IsNumeric(txt_Empresa.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Company and branch must both be numeric. Each failing check flags its own control
            ' without leaving the method, so every problem is marked before the single check
            ' further down.
            If Not IsNumeric(txt_Filial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' The DARF group is optional: history and accounting account are required only when a
            ' numeric current account is filled in. For example, account 12 with a blank history
            ' flags txtHistoricoContabilDarf, while a blank account flags nothing.
            If IsNumeric(txtContaCorrenteDarf.Text) Then

                If Not IsNumeric(txtHistoricoContabilDarf.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoContabilDarf, "Código do Histórico Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                If Not IsNumeric(txtContaContabilDarf.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtContaContabilDarf, "Código do Conta Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' If Verifica_ErrorProvider reports a flagged control on this form, the user is warned
            ' and Seta_Foco_Erro moves focus to the error. The method then returns before the
            ' recordset is touched, so a partly valid screen is never saved.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------
            'GRAVAR DADOS PADRÕES
            '------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)

            ' The recordset is a form-level object, so its open state and current position carry
            ' over between calls to this method.
            With TbConfiguracaoFaturamento
                Dim SQLConfiguracaoFaturamento As String = ""
                '----------------------------------------------------------------------------------
                'ABRE RECORDSET DAS CONFIGS
                '----------------------------------------------------------------------------------
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    ' When the recordset is closed, it is opened with a dynamic cursor and
                    ' optimistic locking on rows where CD_CONFIGURACAO = 0. When it is already
                    ' open it is not reopened, so an edit writes into whichever row it currently
                    ' points at.
                    SQLConfiguracaoFaturamento = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_CONFIGURACOES WHERE (CD_CONFIGURACAO = 0)"
                    .Open(SQLConfiguracaoFaturamento, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    ' The query text is needed only for Open and is cleared right after.
                    SQLConfiguracaoFaturamento = String.Empty
                End If

                '----------------------------------------------------------------------------------------------------
                '-INCLUI OU ALTERA
                '----------------------------------------------------------------------------------------------------
                If Not IsNumeric(lbl_Cod.Text) Then
                    ' A non-numeric lbl_Cod means no record has been saved yet, so a row is
                    ' appended and the creating user is stamped only here. CD_USUARIOAT below is
                    ' rewritten on every save, so it holds the last user who saved.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' Both TalroLix credentials are stored exactly as typed, unlike the Stone key
                ' further down, which passes through Cifra first.
                .Fields("DS_CONSUMER_KEY_TALROLIX").Value = txtConsumerKey.Text
                .Fields("DS_CONSUMER_SECRET_TALROLIX").Value = txtConsumerSecret.Text
                ' Combo boxes are saved by position, not text: the stored number is the item
                ' index. Reordering a combo's items therefore changes the meaning of rows already
                ' saved. With nothing selected, SelectedIndex is -1 and that value is stored.
                .Fields("X_AMBIENTE_TALROLIX").Value = cbxAmbienteTrabalhoTalroLix.SelectedIndex
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text

                ' The emptiness test uses the trimmed text, but the untrimmed text is what gets
                ' stored. A value made only of spaces therefore becomes NULL instead of blanks.
                If Trim(txt_Especie.Text) <> "" Then
                    .Fields("DS_ESPECIE").Value = txt_Especie.Text
                Else
                    .Fields("DS_ESPECIE").Value = DBNull.Value
                End If

                If Trim(txt_Marca.Text) <> "" Then
                    .Fields("DS_MARCA").Value = txt_Marca.Text
                Else
                    .Fields("DS_MARCA").Value = DBNull.Value
                End If

                ' Every flag from here down follows the same index rule. For example, picking the
                ' second item of cmb_Validar_Estoque stores 1, and picking the first stores 0.
                .Fields("X_VALIDA_ESTOQUE").Value = cmb_Validar_Estoque.SelectedIndex
                .Fields("X_SOLICITA_MENSAGEM_CANCELAMENTO_NF").Value = cmb_Solicita_MSG_Cancelamento_NF.SelectedIndex
                .Fields("X_CME_SERVICO_CONTRATO").Value = cmb_Natureza_Servico.SelectedIndex
                .Fields("X_INFORMAR_DATA_CONFERENCIA_ENTREGA").Value = cmb_Solicita_Data_Entrega.SelectedIndex
                .Fields("X_AJUSTAR_DATA_HORA_SAIDA_AUTOMATICAMENTE").Value = cmb_Ajustar_Data_Hora_Saida_Automaticamente.SelectedIndex
                .Fields("X_EXPORTAR_OBS_CONTRATO").Value = cmb_Exportar_OBS_Contrato_NF.SelectedIndex
                .Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").Value = cmb_Validar_Melhor_Dia_Forma_Pagamento.SelectedIndex
                .Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO_OUTRAS_NF").Value = cmb_Validar_Melhor_Dia_Forma_Pagamento_Outras_NF.SelectedIndex
                .Fields("NR_TELA_NOTA_FISCAL_ABRIR").Value = cmb_Abre_Nota_Fiscal.SelectedIndex
                .Fields("X_DEVOLUCAO_SERVICO").Value = cmb_Devolucao_Servico.SelectedIndex
                .Fields("X_SUGERIR_PAGAMENTO_CARTAO").Value = cmbSugerirCartao.SelectedIndex
                .Fields("X_FILTRAR_DT_LOGIN_VL_VARIAVEL_CONTRATO").Value = cmb_Filtrar_Data_Login_Contrato.SelectedIndex
                .Fields("X_FILTRAR_DT_LOGIN_VL_FIXO_CONTRATO").Value = cmb_Filtrar_Data_Login_Contrato_Fixo.SelectedIndex
                .Fields("X_VALIDAR_DT_SERVIDOR_VALIDADE_CONTRATO").Value = cmb_Validar_DtServidor_Vencimento_Contador.SelectedIndex
                .Fields("X_DETALHAR_CUSTOS_AUTOMATICAMENTE").Value = cmb_Detalhar_Custos.SelectedIndex
                .Fields("X_GERAR_MENSAGEM_SIMPLES_NACIONAL_AUTOMATICO").Value = cmb_Gerar_MSG_Simples_Nacional_Automaticamente.SelectedIndex
                .Fields("X_GERAR_EQUIPAMENTOS_ORDEM_SERVICO_CONTRATO").Value = cmb_Gerar_Equipamento_OS_Contrato.SelectedIndex
                .Fields("X_EXIBIR_DADOS_ESTOQUE_ITEM_NF").Value = cmb_Exibir_Estoque_Item_NF.SelectedIndex
                .Fields("X_GERAR_CODIGO_NOME_CLIENTE_OBS_NF").Value = cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.SelectedIndex
                .Fields("X_OBRIGATORIO_TRANSPORTADOR").Value = cmb_Obrigatorio_Informar_Transportador.SelectedIndex
                .Fields("X_OBRIGATORIO_VEICULO").Value = cmb_Obrigatorio_Informar_Veiculo.SelectedIndex
                .Fields("X_OBRIGATORIO_VEICULO_MONTAGEM_CARGA").Value = cmb_Obrigatorio_Informar_Veiculo_Montagem_Carga.SelectedIndex
                .Fields("X_OBSERVACAO_ITEM_CONTRATO_VINCULADO").Value = cmb_Gerar_OBS_NF_Vinculada_Contrato.SelectedIndex
                .Fields("X_REPROCESSAR_IRRF_NF").Value = cmb_ReprocessarIRRF.SelectedIndex
                .Fields("X_VALIDAR_CREDITO_PEDIDO_IMPORTADO").Value = cmb_Validar_Credito_Pedido_Importado.SelectedIndex
                .Fields("X_ALERTAR_VOLUME_NOTA_ESTA_ZERADO").Value = cmb_Alertar_Volume_Nota_Esta_Zerado.SelectedIndex
                .Fields("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").Value = cmb_Deduzir_Desconto_Financeiro_Entidade.SelectedIndex
                .Fields("INFORMAR_DADOS_NF_PRODUTOR_RURAL_OBS_OUTRAS_NF").Value = cmb_Informar_Dados_NF_Produtor_Obs_Outras_NF.SelectedIndex
                .Fields("X_VALIDAR_PENDENCIA_FINANCEIRA_MONTAGEM_CARGA").Value = cmb_Validar_Pendencia_Financeira_Montagem_Carga.SelectedIndex
                .Fields("X_ALERTA_PRODUTO_INATIVO_OUTRAS_NOTAS").Value = cmb_ExibirAlertaProdutosInativos_Outras.SelectedIndex
                .Fields("X_IMPORTAR_IPI_XML_NFE_CADASTRO_PRODUTO").Value = cmb_Importar_IPI_NF_Cadastrar_Produto.SelectedIndex
                .Fields("X_VALIDAR_PENDENCIA_FINANCEIRA_PEDIDO_IMPORTADO").Value = cmb_Validar_Pendencias_Financeiras_Pedido_Importado.SelectedIndex
                .Fields("X_IMPORTAR_FRETE_NF_DEVOLUCAO").Value = cmb_Importar_VlFrete_NF_Devolucao.SelectedIndex
                .Fields("X_OBRIGATORIO_TIPO_ACESSO").Value = cmb_Obriga_Tipo_Acesso.SelectedIndex
                .Fields("X_OBRIGATORIO_FINALIDADE_SAIDA").Value = cmb_Obriga_Finalidade_Saida.SelectedIndex
                .Fields("X_OBRIGATORIO_TECNICO").Value = cmb_Obriga_Tecnico.SelectedIndex
                .Fields("X_OBRIGATORIO_PROTOCOLO_ISP").Value = cmb_Obriga_Protocolo_ISP.SelectedIndex
                .Fields("X_UTILIZA_GERENCIAMENTO_LOTES").Value = cmb_Utiliza_Controle_Lotes.SelectedIndex
                .Fields("X_CALCULAR_QUANTIDADE_METRAGEM").Value = cmbCalculaQuantidadeMetragem.SelectedIndex
                .Fields("X_GERAR_OBSERVACAO_REGRA_AUTOMATICO").Value = cmb_Gerar_Regra_Observacoes_Automaticamente.SelectedIndex
                .Fields("X_EXPORTAR_OBS_VALOR_FIXO_CONTRATO_NF").Value = cmb_Exportar_OBS_Fixo_Contrato_Item_NF.SelectedIndex
                .Fields("X_EXPORTAR_OBS_VALOR_VARIAVEL_CONTRATO_NF").Value = cmb_Exportar_OBS_Variavel_Contrato_Item_NF.SelectedIndex
                .Fields("X_REVALIDAR_BLOQUEAR_VENDAS_PRAZO").Value = cmb_Revalidar_VendasPrazo.SelectedIndex
                .Fields("X_FILTRAR_DATA_INICIAL_CONTRATO").Value = cmb_Filtrar_Data_Inicial_Cabecalho_Contrato.SelectedIndex
                .Fields("X_ATUALIZA_CONTRATO_DE_ACORDO_COM_INDICE").Value = cmb_Atualizar_Contrato_De_Acordo_Com_Indice.SelectedIndex

                .Fields("X_REVALIDAR_FRETE_OUTROS_ORIGEM").Value = cmb_Validar_ValorFrete_Outros_Desconto.SelectedIndex
                .Fields("X_GERA_PDF_DANFE_TABELA_AUXILIAR").Value = cmb_GerarPDFDanfe.SelectedIndex
                .Fields("X_UTILIZA_DESTINO_OPERACAO").Value = cmb_Utiliza_Destino_Operacao.SelectedIndex
                .Fields("NR_BUSCAR_LOTE_AUTOMATICAMENTE").Value = cmb_Buscar_Lote_Automaticamente.SelectedIndex
                .Fields("X_GERA_REGRA_OBS_EMISSAO_ENTRADA").Value = cmb_Gerar_Regra_Obs_Entrada_Automatica.SelectedIndex
                .Fields("X_PERMITIR_DESCONTO_CONDICAO_ESPECIAL_SUPERIOR_USUARIO").Value = cmb_Permite_Desconto_Condicoes_Especiais.SelectedIndex
                .Fields("X_VALIDAR_PENDENCIA_FINANCEIRA_ORCAMENTO_IMPORTADO").Value = cmb_Validar_Pendencias_Financeiras_Orcamento_Importado.SelectedIndex
                ' Unlike the other combos, NR_IND_PRES takes the first character of the displayed
                ' text, so each item's text must begin with its code. For example, an item whose
                ' text starts with 9 stores "9". Empty text makes Substring throw, which lands in
                ' the Catch block and cancels the pending edit.
                .Fields("NR_IND_PRES").Value = cmb_Nr_Ind_Pres.Text.Substring(0, 1)
                .Fields("X_VALIDAR_CREDITO_ORCAMENTO_IMPORTADO").Value = cmb_Validar_Credito_Orcamento_Importado.SelectedIndex
                .Fields("X_SERVICO_SEM_FATURAMENTO_MES").Value = cmb_Servico_Sem_Faturamento_Mes.SelectedIndex
                .Fields("X_BUSCAR_NOTAS_QTD_VINCULADO_CONTRATO").Value = cmb_Buscar_Notas_QTD_Vinculado_Contrato.SelectedIndex
                .Fields("X_EXPORTAR_PARCELAS_NOTA_FISCAL").Value = cmbExportarParcelasNotasFiscais.SelectedIndex
                .Fields("X_TRANSMITIR_NFE_AUTOMATICAMENTE_APOS_PAGAMENTO").Value = cmb_TransmitirNfeAutomaticamenteAposPagamentoTalroLix.SelectedIndex
                .Fields("CD_PESQUISA_PRODUTO").Value = cmb_PesquisarProdutoPor.SelectedIndex
                .Fields("X_PERMITIR_DESCONTO_TBL_PRECO").Value = cmb_PermitirDescontoTblPreco.SelectedIndex
                .Fields("X_VALIDAR_ESTOQUE").Value = cmb_ValidarEstoque.SelectedIndex
                .Fields("X_INCLUIR_ITENS_PESQUISA").Value = cmb_IncluirItensTelaPesquisa.SelectedIndex
                .Fields("X_INTEGRAR_IMAGEM").Value = cmb_IntegrarImagem.SelectedIndex
                .Fields("X_VALIDAR_ESTOQUE_PRODUTO_SINCRONIZACAO").Value = cmb_X_Validar_Estoque_Sincronizacao.SelectedIndex
                .Fields("X_SINCRONIZAR_ESTOQUE_ZERADO").Value = cmb_Sincroniza_Estoque_Zerado.SelectedIndex
                .Fields("X_INFORMAR_VALOR_UNITARIO_ST_MOBILE").Value = cmbInformarValorUnitarioSt.SelectedIndex
                .Fields("X_UTILIZAR_CARTEIRA_FORMA_PAGAMENTO_FATURAMENTO").Value = cbxUtilizarCarteiraFormaPagamento.SelectedIndex
                .Fields("X_FATURAR_CONTRATO_COTACAO_DESATUALIZADA").Value = cbxFaturarContratoCotacaoDesatualizada.SelectedIndex
                .Fields("X_VALIDAR_ESTOQUE_ALMOXARIFADO_LOTES").Value = cmbValidarEstoqueAlmoxarifadoLotes.SelectedIndex
                .Fields("X_OBS_VENDEDOR_NF").Value = cmbGerarVendedorObsNf.SelectedIndex
                .Fields("X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO").Value = cmbControleDescontoPedidoOrcamento.SelectedIndex
                .Fields("X_GERAR_DEFENSIVOS_AUTOMATICAMENTE").Value = cmbGerarDefensivosAutomaticamente.SelectedIndex

                ' Optional codes follow one pattern: numeric text is written as typed, and
                ' anything else, blank included, writes NULL. Clearing the field therefore removes
                ' the stored setting rather than keeping the old value.
                If IsNumeric(txt_Serie_Padrao_NFS.Text) Then
                    .Fields("CD_SERIE_PADRAO_NFS").Value = txt_Serie_Padrao_NFS.Text
                Else
                    .Fields("CD_SERIE_PADRAO_NFS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Serie_Padrao_NF.Text) Then
                    .Fields("CD_SERIE_PADRAO_NF").Value = txt_Serie_Padrao_NF.Text
                Else
                    .Fields("CD_SERIE_PADRAO_NF").Value = DBNull.Value
                End If

                If IsNumeric(txt_Serie_Padrao_Contratos.Text) Then
                    .Fields("CD_SERIE_PADRAO_CONTRATO").Value = txt_Serie_Padrao_Contratos.Text
                Else
                    .Fields("CD_SERIE_PADRAO_CONTRATO").Value = DBNull.Value
                End If

                If IsNumeric(txt_CME_Padrao_Contratos.Text) Then
                    .Fields("CD_CME_PADRAO_CONTRATO").Value = txt_CME_Padrao_Contratos.Text
                Else
                    .Fields("CD_CME_PADRAO_CONTRATO").Value = DBNull.Value
                End If

                If IsNumeric(txt_TipoDoc.Text) Then
                    .Fields("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").Value = txt_TipoDoc.Text
                Else
                    .Fields("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").Value = DBNull.Value
                End If

                ' Here a missing value becomes 0 instead of NULL, so this column never receives
                ' NULL from the screen. Both blank and "abc" store 0.
                If IsNumeric(txt_NrDias_Verificar_Venda.Text) Then
                    .Fields("NR_DIAS_AVISO_ULTIMA_VENDA").Value = txt_NrDias_Verificar_Venda.Text
                Else
                    .Fields("NR_DIAS_AVISO_ULTIMA_VENDA").Value = 0
                End If

                If IsNumeric(txtMoeda.Text) Then
                    .Fields("CD_MOEDA").Value = txtMoeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If

                If IsNumeric(txtFrete.Text) Then
                    .Fields("CD_FRETE").Value = txtFrete.Text
                Else
                    .Fields("CD_FRETE").Value = DBNull.Value
                End If
                If IsNumeric(txtClassificacaoClienteNacional.Text) Then
                    .Fields("CD_CLASSIFICACAO_CLIENTE_NACIONAL").Value = txtClassificacaoClienteNacional.Text
                Else
                    .Fields("CD_CLASSIFICACAO_CLIENTE_NACIONAL").Value = DBNull.Value
                End If

                If IsNumeric(txtClassificacaoClienteEstrangeiro.Text) Then
                    .Fields("CD_CLASSIFICACAO_CLIENTE_ESTRANGEIRO").Value = txtClassificacaoClienteEstrangeiro.Text
                Else
                    .Fields("CD_CLASSIFICACAO_CLIENTE_ESTRANGEIRO").Value = DBNull.Value
                End If
                ' The three DARF columns are saved independently of one another. The checks above
                ' ensure that a numeric account comes with a numeric history and accounting
                ' account, but the latter two can still be saved without an account.
                If IsNumeric(txtContaCorrenteDarf.Text) Then
                    .Fields("CD_CONTA_CORRENTE_DARF").Value = txtContaCorrenteDarf.Text
                Else
                    .Fields("CD_CONTA_CORRENTE_DARF").Value = DBNull.Value
                End If
                If IsNumeric(txtHistoricoContabilDarf.Text) Then
                    .Fields("CD_HISTORICO_CONTABIL_DARF").Value = txtHistoricoContabilDarf.Text
                Else
                    .Fields("CD_HISTORICO_CONTABIL_DARF").Value = DBNull.Value
                End If
                If IsNumeric(txtContaContabilDarf.Text) Then
                    .Fields("CD_CONTA_CONTABIL_DARF").Value = txtContaContabilDarf.Text
                Else
                    .Fields("CD_CONTA_CONTABIL_DARF").Value = DBNull.Value
                End If

                ' The Stone text settings store an empty string instead of NULL when left blank.
                If txtStoneCode.Text <> "" Then
                    .Fields("CD_STONE_CODE").Value = txtStoneCode.Text
                Else
                    .Fields("CD_STONE_CODE").Value = ""
                End If
                If txtStoneChave.Text <> "" Then
                    ' Only the Stone key is transformed before storage, through
                    ' criptografiaServico.Cifra. A blank key is stored as an empty string without
                    ' passing through it.
                    .Fields("CD_STONE_CHAVE").Value = criptografiaServico.Cifra(txtStoneChave.Text)
                Else
                    .Fields("CD_STONE_CHAVE").Value = ""
                End If

                .Fields("CD_STONE_TIPO_FLUXO").Value = cbxStoneTipoFluxo.SelectedIndex
                .Fields("X_IMPRIMIR_NFCE").Value = cmbImprimirNfce.SelectedIndex

                ' A TextBox's Text is never Nothing, so IsNullOrEmpty behaves like the <> "" tests
                ' above. Text made only of spaces still counts as a value and is stored.
                If Not String.IsNullOrEmpty(txtStoneWebhook.Text) Then
                    .Fields("DS_STONE_URL_WEBHOOK").Value = txtStoneWebhook.Text
                Else
                    .Fields("DS_STONE_URL_WEBHOOK").Value = ""
                End If

                If Not String.IsNullOrEmpty(txtStoneChaveAtivacao.Text) Then
                    .Fields("DS_STONE_CHAVE_ATIVACAO").Value = txtStoneChaveAtivacao.Text
                Else
                    .Fields("DS_STONE_CHAVE_ATIVACAO").Value = ""
                End If

                If Not String.IsNullOrEmpty(txtStoneAmkAtivacao.Text) Then
                    .Fields("DS_STONE_AMK_ATIVACAO").Value = txtStoneAmkAtivacao.Text
                Else
                    .Fields("DS_STONE_AMK_ATIVACAO").Value = ""
                End If

                If IsNumeric(txtCarteiraTalroLix.Text) Then
                    .Fields("CD_CARTEIRA_TALROLIX").Value = txtCarteiraTalroLix.Text
                Else
                    .Fields("CD_CARTEIRA_TALROLIX").Value = DBNull.Value
                End If

                If IsNumeric(txtFormaPagamentoTalroLix.Text) Then
                    .Fields("CD_FORMA_PAGAMENTO_TALROLIX").Value = txtFormaPagamentoTalroLix.Text
                Else
                    .Fields("CD_FORMA_PAGAMENTO_TALROLIX").Value = DBNull.Value
                End If

                ' The update timestamp is taken through Busca_DataHora_Servidor at save time
                ' rather than from a control.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Fields("X_VALIDAR_CREDITO_ORDEM_SERVICO_IMPORTADO").Value = cmb_Validar_Credito_Ordem_Servico_Importado.SelectedIndex

                If IsNumeric(txtTipoDocumento.Text) Then
                    .Fields("CD_TIPO_DOCUMENTO_DEVOLUCAO").Value = txtTipoDocumento.Text
                Else
                    .Fields("CD_TIPO_DOCUMENTO_DEVOLUCAO").Value = DBNull.Value
                End If

                .Fields("X_VALIDAR_QUANTIDADE_LOTE_VENDAS_ABERTAS").Value = cmbValidarQuantidadeVendasAbertas.SelectedIndex
                .Fields("NR_PADRAO_VL_TOTAL_CONTRATOS").Value = cmbPadraoValorTotalContratos.SelectedIndex
                ' Update commits the new or edited row. An exception here, or in any assignment
                ' above, skips the status and reload steps and goes straight to the Catch block.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The identity is fetched only after Update, once the inserted row exists.
            ' Busca_Identity receives the table name, and its result becomes the record code. A
            ' code already present is left unchanged.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_NOTAS_FATURAMENTO_CONFIGURACOES")
            End If

            ' The saved code goes into Codigo_Pesquisado before Localizar runs. Both steps happen
            ' only after a successful Update.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A State of 1 is adStateOpen. CancelUpdate is attempted only when the recordset is
            ' open and has a current row, so a failed AddNew or edit is not left pending in the
            ' shared recordset for the next save. The BOF/EOF test avoids calling it when there is
            ' no current row.
            If TbConfiguracaoFaturamento.State = 1 AndAlso Not TbConfiguracaoFaturamento.BOF AndAlso Not TbConfiguracaoFaturamento.EOF Then TbConfiguracaoFaturamento.CancelUpdate()
            ' Trata_Erros receives the exception message together with this method's name, read
            ' through reflection at run time, and the form's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
