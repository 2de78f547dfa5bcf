' Saves the financial settings screen into a single row of TBL_FINANCEIRO_CONFIGURACOES, keyed by
' the current branch and company, through an ADODB recordset on the shared connection CnBanco.
' Gravar first checks the save button and runs Formata_Campos. It then opens the row, or adds one
' when none matches, and copies every combo and text box into its column. After that it calls
' Update, closes the recordset and runs Localizar to reload the screen. Procedures.Loading_Inicia
' and Loading_Fim bracket the database work on both the success and the error path. A failure is
' passed to Trata_Erros instead of reaching the caller.
Imports ADODB

Partial Public Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "Gravar"
    ''' <summary>
    ''' Writes the screen back to the one financial configuration row of the current branch and
    ''' company (the columns Localizar reads from SEL_FINANCEIRO_CONFIGURACOES), creating the row
    ''' when the branch has none yet, and shows it again.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        ' Any exception raised while opening, filling or updating the recordset jumps to the Catch
        ' block below. That block skips Localizar and does not rethrow, so the caller returns
        ' normally.
        Try

            ' Saving is gated by the Enabled state of btn_Salvar, whatever the caller. A call made
            ' while that button is disabled returns before anything is formatted or written.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Formata_Campos runs before any control is read, so the values written below are the
            ' contents of the text boxes and combos as that method leaves them.
            Formata_Campos()

            ' The status text is set before the blocking database work. DoEvents lets the main
            ' form repaint now, so the message shows while the save runs.
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' Loading_Inicia(False) is matched by Loading_Fim(False) both after a successful
            ' Update and in the Catch block. Any new exit added between them must also end the
            ' loading state.
            Call Procedures.Loading_Inicia(False)

            Dim Tb_Configuracoes As New ADODB.Recordset

            With Tb_Configuracoes

                ' The filter uses both CD_FILIAL and CD_EMPRESA, so each branch of each company
                ' has its own settings row. With adLockPessimistic, ADO locks the record at the
                ' data source once editing begins, and holds the lock until Update.
                .Open("SELECT * FROM DBO.TBL_FINANCEIRO_CONFIGURACOES WHERE (CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & ")", CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' A count of zero or less is treated as "no row yet", so a blank row is appended.
                ' Its key columns and the creating user are set only on this insert path. When a
                ' row already exists, the recordset's current record is edited in place, and its
                ' original CD_USUARIO is kept.
                If .RecordCount <= 0 Then
                    .AddNew()
                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                    .Fields("CD_FILIAL").Value = Codigo_Filial
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' Every X_ and NR_ column in this block stores the combo's SelectedIndex, which is
                ' the item's position and not its text. Selecting the second item stores 1, and a
                ' combo with nothing selected stores -1. Reordering or inserting items in any of
                ' these combos changes what the already saved numbers mean.
                .Fields("X_EXIBIR_PRODUTOS_DUPLICATA").Value = cmb_Exibir_Produtos_Duplicata.SelectedIndex
                .Fields("X_PERMITE_TROCO_NF_VENDA").Value = cmbPermiteTrocoNfVenda.SelectedIndex
                .Fields("X_PERMITIR_SELECAO_CC_ADIANTAMENTO").Value = cmbPermiteSelecaoDeContaCorrenteAdiantamento.SelectedIndex
                .Fields("NR_METODO_RECALCULAR_PARCELAS").Value = cmb_Recalcular_Parcelas.SelectedIndex
                .Fields("X_BLOQUEAR_NOSSO_NUMERO_IMPRESSAO_BOLETOS").Value = cmb_Bloquear_Nosso_Numero.SelectedIndex
                .Fields("X_CONTROLE_AUTORIZACAO_PAGAMENTO").Value = cmb_Controle_Pagamento_Autorizacao.SelectedIndex
                .Fields("X_BUSCAR_CONTA_CONTABIL_CONTAS_A_PAGAR").Value = cmbBuscarContaContabilContasAPagar.SelectedIndex
                .Fields("X_DESDOBRAR_CUSTOS_PARCELAS").Value = cmb_Custos_CP_CR.SelectedIndex
                .Fields("X_DETALHAR_CUSTOS_TRANSFERENCIA_CONTAS_CORRENTES_AUTOMATICAMENTE").Value = cmb_Detalhar_Custos_Transferencia_Contas_Correntes.SelectedIndex
                .Fields("X_DETALHAR_CUSTOS_LANCAMENTO_DIARIO_AUTOMATICAMENTE").Value = cmb_Detalhar_Custos_Caixa_Diario.SelectedIndex
                .Fields("X_DETALHAR_CUSTOS_CONTAS_APAGAR_AUTOMATICAMENTE").Value = cmb_Detalhar_Custos_Contas_APagar.SelectedIndex
                .Fields("X_DETALHAR_CUSTOS_CONTAS_ARECEBER_AUTOMATICAMENTE").Value = cmb_Detalhar_Custos_AReceber.SelectedIndex
                .Fields("X_CONTA_CREDITO_OBRIGATORIO").Value = cmb_Conta_CTB_Credito_Obrigatorio.SelectedIndex
                .Fields("X_EXIBIR_INTERVALOS_VENCIMENTO_TELA_PAGAMENTOS").Value = cmbExibirVencimentoTelaPagamento.SelectedIndex
                .Fields("X_CONTA_DEBITO_OBRIGATORIO").Value = cmb_Conta_CTB_Debito_Obrigatorio.SelectedIndex
                .Fields("X_TRANSFERENCIA_FINANCEIRA_AUTOMATICA_DEVOLUCAO_NF").Value = cmb_Transferencia_Financeira_Devolucao_NF.SelectedIndex
                .Fields("NR_METODO_ADIANTAMENTO_DEVOLUCAO_NF").Value = cmb_Metodo_Gerar_Adiantamento_Devolucao.SelectedIndex
                .Fields("NR_PADRAO_EXIBIR_CHEQUE_RECEBIDO").Value = cmb_Padrao_Exibir_Cheques.SelectedIndex
                .Fields("X_CONTROLAR_VENDEDOR_AGRUPAMENTO_FATURA").Value = cmb_Controlar_Vendedor_Agrupamento_Fatura.SelectedIndex
                .Fields("X_ALERTA_CP_PENDENTE_BAIXAR_CR").Value = cmb_Alerta_CP_Pendente_Baixa_CR.SelectedIndex
                .Fields("X_ALERTA_CR_PENDENTE_BAIXAR_CP").Value = cmb_Alerta_CR_Pendente_Baixa_CP.SelectedIndex
                .Fields("X_PESQUISAR_DADOS_HISTORICO_CLIENTES").Value = cmb_Pesquisa_Historico_Cliente_Automatico.SelectedIndex
                .Fields("X_PESQUISAR_DADOS_HISTORICO_FORNECEDOR").Value = cmb_Pesquisa_Historico_Fornecedor_Automatico.SelectedIndex
                .Fields("X_EXIBIR_ADIANTAMENTO_RELATORIOS").Value = cmb_Exibir_Adiantamento_Relatorios.SelectedIndex
                .Fields("X_EXIBIR_CHEQUES_RELATORIOS").Value = cmb_Exibir_Cheques_Relatorios.SelectedIndex
                .Fields("X_HISTORICO_OBRIGATORIO_CP").Value = cmb_Obrigatorio_Informar_Historico_CP.SelectedIndex
                .Fields("X_HISTORICO_OBRIGATORIO_CR").Value = cmb_Obrigatorio_Informar_Historico_CR.SelectedIndex
                .Fields("X_PERMITIR_AGRUPAR_TITULOS_MESES_DIFERENTES").Value = cmb_Permitir_Agrupar_Titulos_Meses_Diferentes.SelectedIndex
                .Fields("X_PERMITIR_AGRUPAR_TITULOS_MESES_EMISSAO_DIFERENTES").Value = cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes.SelectedIndex
                .Fields("X_EXIBIR_DEVOLUCOES_RAZAO_DUPLICATAS_CR").Value = cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR.SelectedIndex
                .Fields("X_VERIFICAR_PENDENCIAS_FINANCEIRA_GRUPO_ENTIDADE").Value = cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade.SelectedIndex
                .Fields("X_EXIBIR_CHEQUES_RECEBIDOS_CONCILIACAO").Value = cmb_Exibir_Cheques_Conciliacao.SelectedIndex
                .Fields("X_LANCAR_JUROS_DIFERENCA_TITULO_AGRUPADO_ORIGEM").Value = cmb_Juros_Diferenca_Titulos_Agrupados.SelectedIndex
                .Fields("X_OBRIGA_INFORMAR_CARTEIRA_MANUTENCAO_DADOS").Value = cmb_Obrigar_Carteira_Manutencao_Dados.SelectedIndex
                .Fields("X_DEDUZIR_DESCONTO_CUSTO_CR").Value = cmb_Deduz_Desconto_Desdobramento_Custo_CR.SelectedIndex
                .Fields("X_DEDUZIR_DESCONTO_CUSTO_CP").Value = cmb_Deduz_Desconto_Desdobramento_Custo_CP.SelectedIndex
                .Fields("X_DEDUZIR_DESCONTO_CUSTO_NOTA_VENDA").Value = cmbDeduzDescontoDesdobramentoCustoNotaVenda.SelectedIndex
                .Fields("X_DEDUZIR_DESCONTO_CUSTO_OUTRAS_NOTAS").Value = cmbDeduzDescontoDesdobramentoCustoOutrasNotas.SelectedIndex
                .Fields("X_GERAR_BOLETOS_SALDO_ZERO").Value = cmb_Gerar_Boletos_Saldo_Zero.SelectedIndex
                .Fields("X_OBRIGATORIO_CONTA_CORRENTE_TRANSFERENCIA_CHEQUES").Value = cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques.SelectedIndex
                .Fields("X_BAIXAR_TITULOS_RECEBIMENTO_VIA_TEF").Value = cmb_Baixar_Titulos_Via_TEF.SelectedIndex
                .Fields("X_GERAR_CR_OPERADORA_CARTAO_BAIXA_VIA_TEF").Value = cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF.SelectedIndex
                .Fields("X_AGRUPAR_LANCAMENTOS_BAIXA_MULTIPLA_VIA_TEF").Value = cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF.SelectedIndex
                .Fields("X_OBRIGATORIO_CONTA_CORRENTE_ENTRADA_BAIXA_CHEQUE_RECEBIDO").Value = cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido.SelectedIndex
                .Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").Value = cmb_Validar_Melhor_Dia_Forma_Pagamento.SelectedIndex
                .Fields("X_EXIBE_SITUACAO_BAIXA_TITULO").Value = cmb_Exibe_Mensagem_Situacao_Baixa_Titulo.SelectedIndex
                .Fields("X_NUMERO_NFSE_AGRUPAMENTO_FATURA").Value = cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura.SelectedIndex
                .Fields("X_CONTABLIZA_MULTA_SEPARADO_BAIXA").Value = cmb_Gerar_Multa_Separado_Baixas.SelectedIndex
                .Fields("X_EXPORTAR_REFERENTE_MOVIMENTACAO_CHQ_RECEBIDO").Value = cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido.SelectedIndex
                .Fields("NR_METODO_GERAR_TRANSFERENCIA_BAIXA_CHEQUE").Value = cmb_Metodo_Gerar_Transferencia_Cheque.SelectedIndex
                .Fields("X_SUGERIR_DATA_LANCAMENTO_DESDOBRO_IGUAL_LCTO").Value = cmb_Sugerir_Data_Desdobramento_Igual_Lcto.SelectedIndex
                .Fields("X_EXIBIR_CENTRO_CUSTO_CONTA_GERENCIAL_BAIXA_MULTIPLA").Value = cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla.SelectedIndex
                .Fields("X_PADRAO_BAIXAR_ADIANTAMENTO_BAIXA_MULTIPLA").Value = cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla.SelectedIndex
                .Fields("X_COPIAR_DESDOBRO_COPIAR_REGISTRO").Value = cmb_Copiar_Desdobro_Copiar_Registro.SelectedIndex
                .Fields("X_COPIAR_OBSERVACOES_TITULO_BAIXA_CHEQUE").Value = cmb_Copiar_Observacoes_Titulo_Baixa_Cheque.SelectedIndex
                .Fields("X_GERA_PARCELAS_AUTOMATICAMENTE_LANCAMENTO_CONTAS_PAGAR_RECEBER").Value = cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber.SelectedIndex
                .Fields("X_ABRIR_CUSTOS_AUTOMATICAMENTE_CP").Value = cmb_Detalhar_Custos_Baixas_CP.SelectedIndex
                .Fields("X_ABRIR_CUSTOS_AUTOMATICAMENTE_CR").Value = cmb_Detalhar_Custos_Baixas_CR.SelectedIndex
                .Fields("X_EMAIL_COBRANCA_AUTOMATICA").Value = cmb_Email_Cobranca_Automatica.SelectedIndex
                .Fields("X_PERMITE_BAIXA_TITULO_CHEQUE_VALOR_DIFERENTE").Value = cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente.SelectedIndex
                .Fields("X_SOLICITA_IMPRESSAO_RECIBO").Value = cmb_Solicitar_Impressao_Recibo.SelectedIndex
                .Fields("X_PERMITE_EXCLUSAO_CHEQUES_VINCULADOS_BAIXA").Value = cmb_Permite_Excluir_Cheques_Vinculados_Baixa.SelectedIndex
                .Fields("X_VISUALIZA_BOLETOS_APOS_VISUALIZACAO_NF").Value = cmb_Visualiza_Boleto_Apos_Emissao_NF.SelectedIndex
                .Fields("X_GERAR_PARCELAS").Value = cmbGerarParcelasAutomaticamente.SelectedIndex
                ' The cash conference mode follows the same rule as the flags: the position of the
                ' chosen item in cmbConferenciaCaixaCega is saved. A combo with three modes
                ' therefore stores 0, 1 or 2.
                .Fields("NR_MODO_CONFERENCIA_CAIXA").Value = cmbConferenciaCaixaCega.SelectedIndex
                .Fields("X_SALVAR_PDF_BOLETO").Value = cmbGravarBancoPdfBoletoPendente.SelectedIndex
                .Fields("X_VALIDAR_DIFERENCA_VALORES_CONCILIACAO").Value = cmb_Diferenca_Conciliacao.SelectedIndex
                .Fields("X_DESDOBRAR_CUSTO_AUTOMATICAMENTE_ORIGEM_LANCAMENTO_DIARIO").Value = cmb_Gerar_Desdobramento_Automatico_Lcto_Diario.SelectedIndex
                ' For text columns, Trim is used only for the test. A blank or whitespace-only
                ' entry becomes DBNull, and any other entry is stored with its spaces intact: "
                ' " is saved as NULL, " ABC " as " ABC ". Casting to Object gives the If operator
                ' one common type for the String and DBNull branches.
                .Fields("DS_IMPRESSORA_PADRAO_CHEQUE").Value = If(Trim(cmb_Impressora_Danfe.Text) <> "", CType(cmb_Impressora_Danfe.Text, Object), DBNull.Value)
                .Fields("DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CR").Value = If(Trim(txt_Classificacao_Pesquisa_CTB_Baixa_CR.Text) <> "", CType(txt_Classificacao_Pesquisa_CTB_Baixa_CR.Text, Object), DBNull.Value)
                .Fields("DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CP").Value = If(Trim(txt_Classificacao_Pesquisa_CTB_Baixa_CP.Text) <> "", CType(txt_Classificacao_Pesquisa_CTB_Baixa_CP.Text, Object), DBNull.Value)
                ' Numeric columns accept the text only when IsNumeric passes, then convert it with
                ' CDbl. Both calls follow the current culture's number format. An entry of "12"
                ' stores 12; an empty or non-numeric entry such as "12a" stores NULL instead of
                ' raising an error. The same pattern repeats for every CD_, NR_ and PR_ text box
                ' below.
                .Fields("CD_FORMA_PAGAMENTO_A_VISTA").Value = If(IsNumeric(txtFormaPagamentoAVista.Text), CType(CDbl(txtFormaPagamentoAVista.Text), Object), DBNull.Value)
                .Fields("CD_CARTEIRA_BOLETO_AGRUPADO").Value = If(IsNumeric(txt_Carteira.Text), CType(CDbl(txt_Carteira.Text), Object), DBNull.Value)
                .Fields("CD_FORMA_PAGAMENTO_BOLETO_AGRUPADO").Value = If(IsNumeric(txt_FrPagto.Text), CType(CDbl(txt_FrPagto.Text), Object), DBNull.Value)
                .Fields("CD_CONVENIO_BOLETO_AGRUPADO").Value = If(IsNumeric(txt_Convenio.Text), CType(CDbl(txt_Convenio.Text), Object), DBNull.Value)
                ' The three risk thresholds are converted independently in the order low, high,
                ' medium. Each one becomes NULL on its own when its box is not numeric.
                .Fields("NR_RISCO_BAIXO").Value = If(IsNumeric(txt_Risco_Baixo.Text), CType(CDbl(txt_Risco_Baixo.Text), Object), DBNull.Value)
                .Fields("NR_RISCO_ALTO").Value = If(IsNumeric(txt_Risco_Alto.Text), CType(CDbl(txt_Risco_Alto.Text), Object), DBNull.Value)
                .Fields("NR_RISCO_MEDIO").Value = If(IsNumeric(txt_Risco_Medio.Text), CType(CDbl(txt_Risco_Medio.Text), Object), DBNull.Value)
                ' The default interest and penalty percentages are stored exactly as typed after
                ' CDbl. An entry of "2" stores 2, with no division into a fraction.
                .Fields("PR_JUROS_PADRAO").Value = If(IsNumeric(txt_PrJuros_Mensal.Text), CType(CDbl(txt_PrJuros_Mensal.Text), Object), DBNull.Value)
                .Fields("PR_MULTA_PADRAO").Value = If(IsNumeric(txt_PrMulta_Mensal.Text), CType(CDbl(txt_PrMulta_Mensal.Text), Object), DBNull.Value)
                ' Unlike the flag combos, this combo is read through its Text and not its
                ' SelectedIndex, so the displayed number is stored. An item showing "4" saves 4
                ' whatever its position in the list.
                .Fields("NR_CASAS_DECIMAIS_PERCENTUAL_CUSTO").Value = If(IsNumeric(cmb_Nr_Casas_Decimais_PrCusto.Text), CType(CDbl(cmb_Nr_Casas_Decimais_PrCusto.Text), Object), DBNull.Value)
                .Fields("NR_DIAS_VALIDADE_ANALISE_CREDITO").Value = If(IsNumeric(txt_Validade_Analise_Consulta_Credito.Text), CType(CDbl(txt_Validade_Analise_Consulta_Credito.Text), Object), DBNull.Value)
                ' The receivable defaults (currency, current account, ledger account, history) and
                ' the payable _CP set below are written as separate columns. Leaving a box blank
                ' clears only that one default.
                .Fields("CD_MOEDA_PADRAO").Value = If(IsNumeric(txt_Moeda.Text), CType(CDbl(txt_Moeda.Text), Object), DBNull.Value)
                .Fields("CD_CONTA_CORRENTE_PADRAO").Value = If(IsNumeric(txt_Conta_Corrente_Baixa.Text), CType(CDbl(txt_Conta_Corrente_Baixa.Text), Object), DBNull.Value)
                .Fields("CD_CONTA_CONTABIL_PADRAO").Value = If(IsNumeric(txt_Conta_CTB.Text), CType(CDbl(txt_Conta_CTB.Text), Object), DBNull.Value)
                .Fields("CD_HISTORICO_PADRAO").Value = If(IsNumeric(txt_Historico.Text), CType(CDbl(txt_Historico.Text), Object), DBNull.Value)
                .Fields("CD_MOEDA_PADRAO_CP").Value = If(IsNumeric(txt_Moeda_CP.Text), CType(CDbl(txt_Moeda_CP.Text), Object), DBNull.Value)
                .Fields("CD_CONTA_CORRENTE_PADRAO_CP").Value = If(IsNumeric(txt_Conta_Corrente_Baixa_CP.Text), CType(CDbl(txt_Conta_Corrente_Baixa_CP.Text), Object), DBNull.Value)
                .Fields("CD_CONTA_CONTABIL_PADRAO_CP").Value = If(IsNumeric(txt_Conta_CTB_CP.Text), CType(CDbl(txt_Conta_CTB_CP.Text), Object), DBNull.Value)
                .Fields("CD_HISTORICO_PADRAO_CP").Value = If(IsNumeric(txt_Historico_CP.Text), CType(CDbl(txt_Historico_CP.Text), Object), DBNull.Value)
                ' The starting number for grouped invoices is taken from the screen on every save.
                ' Saving with a different value therefore replaces the stored starting point.
                .Fields("NR_INICIAL_FATURA_AGRUPADA").Value = If(IsNumeric(txt_NrFatura_Agrupada.Text), CType(CDbl(txt_NrFatura_Agrupada.Text), Object), DBNull.Value)
                .Fields("CD_HISTORICO_CR_AUTOMATICO").Value = If(IsNumeric(txt_Historico_CR_Automatico.Text), CType(CDbl(txt_Historico_CR_Automatico.Text), Object), DBNull.Value)
                .Fields("CD_HISTORICO_CP_AUTOMATICO").Value = If(IsNumeric(txt_Historico_CP_Automatico.Text), CType(CDbl(txt_Historico_CP_Automatico.Text), Object), DBNull.Value)
                .Fields("CD_CONTA_CTB_ADIANTAMENTO").Value = If(IsNumeric(txt_Conta_CTB_Adiantamento.Text), CType(CDbl(txt_Conta_CTB_Adiantamento.Text), Object), DBNull.Value)
                .Fields("CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR").Value = If(IsNumeric(txt_Conta_CTB_Adiantamento_Fornecedor.Text), CType(CDbl(txt_Conta_CTB_Adiantamento_Fornecedor.Text), Object), DBNull.Value)
                .Fields("CD_CONTA_CTB_CLIENTE_EXTERIOR").Value = If(IsNumeric(txt_Conta_CTB_Exterior.Text), CType(CDbl(txt_Conta_CTB_Exterior.Text), Object), DBNull.Value)
                .Fields("CD_CONTA_CORRENTE_PADRAO_CHQ_EMITIDO").Value = If(IsNumeric(txt_Conta_Corrente_Padrao_CHQ_Emitido.Text), CType(CDbl(txt_Conta_Corrente_Padrao_CHQ_Emitido.Text), Object), DBNull.Value)
                .Fields("CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_EMITIDO").Value = If(IsNumeric(txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text), CType(CDbl(txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text), Object), DBNull.Value)
                .Fields("CD_HISTORICO_CTB_PADRAO_CHQ_EMITIDO").Value = If(IsNumeric(txt_Historico_CTB_Padrao_CHQ_Emitido.Text), CType(CDbl(txt_Historico_CTB_Padrao_CHQ_Emitido.Text), Object), DBNull.Value)
                .Fields("CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_RECEBIDO").Value = If(IsNumeric(txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text), CType(CDbl(txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text), Object), DBNull.Value)
                .Fields("CD_CARTEIRA_PADRAO_CHEQUES_RECEBIDOS").Value = If(IsNumeric(txt_Carteira_Padrao_Cheques_Recebidos.Text), CType(CDbl(txt_Carteira_Padrao_Cheques_Recebidos.Text), Object), DBNull.Value)
                ' The day count used as the interest and penalty base date is nullable like the
                ' other numeric fields. A blank box stores NULL, not zero.
                .Fields("NR_DIAS_DATA_BASE_JUROS_MULTA").Value = If(IsNumeric(txt_Dias_Data_Base_Juros_Multa.Text), CType(CDbl(txt_Dias_Data_Base_Juros_Multa.Text), Object), DBNull.Value)
                ' Four boxes named for cooperated members feed the payable generation and
                ' settlement model columns. Their column names, and not their box names, decide
                ' where each value lands.
                .Fields("CD_FORMA_PAGAMENTO_GERA_CONTAS_APAGAR").Value = If(IsNumeric(txt_FormaPagamentoCooperado.Text), CType(CDbl(txt_FormaPagamentoCooperado.Text), Object), DBNull.Value)
                .Fields("CD_CARTEIRA_GERA_CONTAS_APAGAR").Value = If(IsNumeric(txt_CarteiraCooperado.Text), CType(CDbl(txt_CarteiraCooperado.Text), Object), DBNull.Value)
                .Fields("CD_MODELO_BAIXA_CONTAS_APAGAR").Value = If(IsNumeric(txt_ModeloCPCooperado.Text), CType(CDbl(txt_ModeloCPCooperado.Text), Object), DBNull.Value)
                .Fields("CD_MODELO_BAIXA_CONTAS_ARECEBER").Value = If(IsNumeric(txt_ModeloCRCooperado.Text), CType(CDbl(txt_ModeloCRCooperado.Text), Object), DBNull.Value)
                ' The last receivable document number is written back from the screen. Any value
                ' stored in this column since the screen was loaded is overwritten by the value
                ' shown.
                .Fields("NR_ULTIMO_DOCUMENTO_CR").Value = If(IsNumeric(txt_Ultimo_Documento_CR.Text), CType(CDbl(txt_Ultimo_Documento_CR.Text), Object), DBNull.Value)
                ' This flag sits among the numeric fields but follows the combo rule: its
                ' SelectedIndex is stored.
                .Fields("X_DESCONTAR_RETENCOES_TOTAL_DESDOBRAMENTO_CUSTO").Value = cmbDescontarRetencoesTotalDesdobramentoCusto.SelectedIndex
                ' The e-mail configuration used for collection and the days-before-due count for
                ' collection letters are both nullable numeric codes. A blank box leaves the
                ' column NULL.
                .Fields("CD_CONFIGURACAO_EMAIL").Value = If(IsNumeric(txtContaEmailCobranca.Text), CType(CDbl(txtContaEmailCobranca.Text), Object), DBNull.Value)
                .Fields("NR_DIAS_VENCIMENTO_CARTA_COBRANCA").Value = If(IsNumeric(txtDiasVencimentoCartaCobranca.Text), CType(CDbl(txtDiasVencimentoCartaCobranca.Text), Object), DBNull.Value)
                ' The updating user and the timestamp are set on every save, on both the insert
                ' and the edit path. The time comes from Busca_DataHora_Servidor, the server's
                ' clock, and not from the workstation.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Update writes the new or edited row in one step, and no column is stored before
                ' this point. Close then releases the recordset and the record lock taken when
                ' editing began.
                .Update()
                .Close()

            End With

            ' Loading ends before the status text changes and before Localizar runs. The reload
            ' below therefore happens after the loading state is cleared.
            Call Procedures.Loading_Fim(False)

            ' The status bar is switched to the success message only on this path; the error path
            ' leaves it as it was.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Localizar reloads the screen from the database, so the user sees what was actually
            ' stored. A number box that held non-numeric text and was written as NULL is shown
            ' again from the saved value.
            Localizar()

        Catch ex As Exception

            ' The loading state is closed here too, so a failed save does not leave the form in
            ' its loading state.
            Call Procedures.Loading_Fim(False)
            ' The error is reported with the exception message, the running method's name (Gravar)
            ' and this form's name. It is handled here and not rethrown, so the screen keeps the
            ' unsaved values the user entered.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

End Class
