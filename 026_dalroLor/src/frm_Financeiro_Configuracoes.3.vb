' Loads the finance settings of the current branch and company from the
' DBO.SEL_FINANCEIRO_CONFIGURACOES view into the controls of this configuration form. Localizar
' runs the query on the shared ADODB recordset TbUsuarios_Teclas and reads only its current row.
' It copies each column into a combo box, text box or label. Flag and method columns become combo
' SelectedIndex values, code and number columns fill text boxes, and description columns fill the
' labels beside those codes. The status bar of frm_Principal reports progress, and any exception
' stops the load where it happens and is passed to Trata_Erros.
Imports ADODB
Imports SummaryDataGrid
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports MRG.Controls.UI

Partial Public Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters. It needs Codigo_Filial and Codigo_Empresa to hold the branch and
    ''' company to load, and TbUsuarios_Teclas to have a usable connection. The recordset is left
    ''' open on the loaded row when the method ends.
    ''' </summary>
    Private Sub Localizar()

        ' Every read below sits inside this one Try, so the first failing field stops the load.
        ' Controls filled before that field keep their new values, and controls after it keep
        ' whatever they showed before the call.
        Try

            Call Procedures.Type_Cast(Me)

            ' The status text is set before the query so the user sees the wait message. DoEvents
            ' lets the main form repaint it before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            ' The loading indicator started here with False is ended with the same False argument
            ' on the empty-result exit below.
            Call Procedures.Loading_Inicia(False)

            Dim SQL As String

            ' State 1 is adStateOpen. ADO raises an error when Open is called on a recordset that
            ' is already open, so any earlier query left on this shared recordset is closed first.
            If TbUsuarios_Teclas.State = 1 Then TbUsuarios_Teclas.Close()
            ' The branch and company codes are joined into the text as bare values with no quotes,
            ' so both must be numeric. For example, branch 2 and company 1 give WHERE (CD_FILIAL =
            ' 2 AND CD_EMPRESA = 1).
            SQL = "SELECT * FROM DBO.SEL_FINANCEIRO_CONFIGURACOES WHERE " &
                "(CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & ")"

            ' The connection argument is left out, so the recordset's ActiveConnection must
            ' already be set. The dynamic cursor with optimistic locking keeps the row editable
            ' through this same recordset.
            TbUsuarios_Teclas.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            ' Codigo_Pesquisado is cleared before the row count is checked, so it ends at 0
            ' whether or not a configuration row exists. SQL is blanked because the query text is
            ' not used again.
            Codigo_Pesquisado = 0
            SQL = ""

            ' ADO returns -1 when a cursor cannot report its count, and the <= 0 test sends that
            ' case down the same exit as an empty result. On this exit every control keeps its
            ' previous value and the status text is not set back to Pronto.
            If TbUsuarios_Teclas.RecordCount <= 0 Then
                Call Procedures.Loading_Fim(False)
                Exit Sub
            End If

            ' Only the recordset's current row is read, which after Open is the first row for the
            ' branch and company. Each flag value is used directly as a list position, so the
            ' combo items must follow the stored codes: 0 selects the first item and 1 the second.
            ' A database null makes Convert.ToInt32 throw InvalidCastException, and a value past
            ' the last item makes SelectedIndex throw ArgumentOutOfRangeException. Either one ends
            ' the load in the Catch.
            cmb_Exibir_Produtos_Duplicata.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_EXIBIR_PRODUTOS_DUPLICATA").Value)
            cmbPermiteTrocoNfVenda.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_PERMITE_TROCO_NF_VENDA").Value)
            cmbPermiteSelecaoDeContaCorrenteAdiantamento.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_PERMITIR_SELECAO_CC_ADIANTAMENTO").Value)
            ' Method numbers use the same position mapping as the flags, so a stored method 2
            ' selects the third item of cmb_Recalcular_Parcelas.
            cmb_Recalcular_Parcelas.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("NR_METODO_RECALCULAR_PARCELAS").Value)
            cmb_Bloquear_Nosso_Numero.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_BLOQUEAR_NOSSO_NUMERO_IMPRESSAO_BOLETOS").Value)
            cmb_Controle_Pagamento_Autorizacao.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_CONTROLE_AUTORIZACAO_PAGAMENTO").Value)
            cmbBuscarContaContabilContasAPagar.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_BUSCAR_CONTA_CONTABIL_CONTAS_A_PAGAR").Value)
            cmb_Custos_CP_CR.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_DESDOBRAR_CUSTOS_PARCELAS").Value)

            ' The four automatic cost-detail flags, for current-account transfer, daily cash,
            ' payables and receivables, are read one after another with the same unguarded
            ' conversion. A null in any of them stops the rest of the load.
            cmb_Detalhar_Custos_Transferencia_Contas_Correntes.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_DETALHAR_CUSTOS_TRANSFERENCIA_CONTAS_CORRENTES_AUTOMATICAMENTE").Value)

            cmb_Detalhar_Custos_Caixa_Diario.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_DETALHAR_CUSTOS_LANCAMENTO_DIARIO_AUTOMATICAMENTE").Value)
            cmb_Detalhar_Custos_Contas_APagar.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_DETALHAR_CUSTOS_CONTAS_APAGAR_AUTOMATICAMENTE").Value)
            cmb_Detalhar_Custos_AReceber.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_DETALHAR_CUSTOS_CONTAS_ARECEBER_AUTOMATICAMENTE").Value)

            ' The two flags for required accounting accounts, credit here and debit two lines
            ' below, are separated only by the due-date interval flag. Their order has no effect,
            ' because each read is independent.
            cmb_Conta_CTB_Credito_Obrigatorio.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_CONTA_CREDITO_OBRIGATORIO").Value)

            cmbExibirVencimentoTelaPagamento.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_EXIBIR_INTERVALOS_VENCIMENTO_TELA_PAGAMENTOS").Value)

            cmb_Conta_CTB_Debito_Obrigatorio.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_CONTA_DEBITO_OBRIGATORIO").Value)
            cmb_Transferencia_Financeira_Devolucao_NF.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_TRANSFERENCIA_FINANCEIRA_AUTOMATICA_DEVOLUCAO_NF").Value)
            ' This method number for advances on returned invoices is mapped by position like the
            ' others, so its combo's item order must match the stored method codes.
            cmb_Metodo_Gerar_Adiantamento_Devolucao.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("NR_METODO_ADIANTAMENTO_DEVOLUCAO_NF").Value)

            ' NR_PADRAO_EXIBIR_CHEQUE_RECEBIDO is a numbered default rather than a yes/no flag,
            ' yet it is still applied as a list position, for example 1 selects the second item.
            cmb_Padrao_Exibir_Cheques.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("NR_PADRAO_EXIBIR_CHEQUE_RECEBIDO").Value)
            cmb_Controlar_Vendedor_Agrupamento_Fatura.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_CONTROLAR_VENDEDOR_AGRUPAMENTO_FATURA").Value)

            ' The two alert flags mirror each other, one for payables pending when receivables are
            ' settled and one for the reverse. Each fills its own combo.
            cmb_Alerta_CP_Pendente_Baixa_CR.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_ALERTA_CP_PENDENTE_BAIXAR_CR").Value)
            cmb_Alerta_CR_Pendente_Baixa_CP.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_ALERTA_CR_PENDENTE_BAIXAR_CP").Value)

            ' The automatic history-search flags for clients and suppliers, and the report display
            ' flags that follow, all use the unguarded position mapping.
            cmb_Pesquisa_Historico_Cliente_Automatico.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_PESQUISAR_DADOS_HISTORICO_CLIENTES").Value)
            cmb_Pesquisa_Historico_Fornecedor_Automatico.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_PESQUISAR_DADOS_HISTORICO_FORNECEDOR").Value)
            cmb_Exibir_Adiantamento_Relatorios.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_EXIBIR_ADIANTAMENTO_RELATORIOS").Value)
            cmb_Exibir_Cheques_Relatorios.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_EXIBIR_CHEQUES_RELATORIOS").Value)

            'Históricos Obrigatórios 02/04/2019
            cmb_Obrigatorio_Informar_Historico_CP.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_HISTORICO_OBRIGATORIO_CP").Value)
            cmb_Obrigatorio_Informar_Historico_CR.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_HISTORICO_OBRIGATORIO_CR").Value)
            ' The two grouping flags cover due months and issue months separately, so each can be
            ' set apart from the other.
            cmb_Permitir_Agrupar_Titulos_Meses_Diferentes.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_PERMITIR_AGRUPAR_TITULOS_MESES_DIFERENTES").Value)
            cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_PERMITIR_AGRUPAR_TITULOS_MESES_EMISSAO_DIFERENTES").Value)
            cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_EXIBIR_DEVOLUCOES_RAZAO_DUPLICATAS_CR").Value)


            ' A null or out-of-range value in this flag, as with every unguarded flag, skips all
            ' the fields read after it, including the text boxes and labels further down.
            cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_VERIFICAR_PENDENCIAS_FINANCEIRA_GRUPO_ENTIDADE").Value)

            cmb_Exibir_Cheques_Conciliacao.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_EXIBIR_CHEQUES_RECEBIDOS_CONCILIACAO").Value)


            ' The remaining discount-deduction flags split cost deduction by origin: receivables,
            ' payables, sales invoices and other invoices. Each has its own column and combo.
            cmb_Juros_Diferenca_Titulos_Agrupados.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_LANCAR_JUROS_DIFERENCA_TITULO_AGRUPADO_ORIGEM").Value)
            cmb_Obrigar_Carteira_Manutencao_Dados.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_OBRIGA_INFORMAR_CARTEIRA_MANUTENCAO_DADOS").Value)
            cmb_Deduz_Desconto_Desdobramento_Custo_CR.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_DEDUZIR_DESCONTO_CUSTO_CR").Value)
            cmb_Deduz_Desconto_Desdobramento_Custo_CP.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_DEDUZIR_DESCONTO_CUSTO_CP").Value)
            cmbDeduzDescontoDesdobramentoCustoNotaVenda.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_DEDUZIR_DESCONTO_CUSTO_NOTA_VENDA").Value)
            cmbDeduzDescontoDesdobramentoCustoOutrasNotas.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_DEDUZIR_DESCONTO_CUSTO_OUTRAS_NOTAS").Value)


            ' Zero-balance bank-slip generation is a plain flag mapped to position 0 or 1.
            cmb_Gerar_Boletos_Saldo_Zero.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_GERAR_BOLETOS_SALDO_ZERO").Value)

            cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_OBRIGATORIO_CONTA_CORRENTE_TRANSFERENCIA_CHEQUES").Value)


            ' The three card-payment (TEF) flags, for settling titles, creating receivables from
            ' the card operator and grouping multiple-settlement entries, are loaded together and
            ' are independent of one another.
            cmb_Baixar_Titulos_Via_TEF.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_BAIXAR_TITULOS_RECEBIMENTO_VIA_TEF").Value)
            cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_GERAR_CR_OPERADORA_CARTAO_BAIXA_VIA_TEF").Value)
            cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_AGRUPAR_LANCAMENTOS_BAIXA_MULTIPLA_VIA_TEF").Value)
            cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_OBRIGATORIO_CONTA_CORRENTE_ENTRADA_BAIXA_CHEQUE_RECEBIDO").Value)
            cmb_Validar_Melhor_Dia_Forma_Pagamento.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").Value)
            cmb_Exibe_Mensagem_Situacao_Baixa_Titulo.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_EXIBE_SITUACAO_BAIXA_TITULO").Value)
            cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_NUMERO_NFSE_AGRUPAMENTO_FATURA").Value)
            cmb_Gerar_Multa_Separado_Baixas.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_CONTABLIZA_MULTA_SEPARADO_BAIXA").Value)
            cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_EXPORTAR_REFERENTE_MOVIMENTACAO_CHQ_RECEBIDO").Value)
            ' This method number for how a cheque settlement creates its transfer follows the same
            ' rule as the other NR_METODO_ columns: the stored number is the item position.
            cmb_Metodo_Gerar_Transferencia_Cheque.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("NR_METODO_GERAR_TRANSFERENCIA_BAIXA_CHEQUE").Value)

            ' The split and multiple-settlement flags from here down to the copy flags control
            ' defaults in other screens. This routine only displays them.
            cmb_Sugerir_Data_Desdobramento_Igual_Lcto.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_SUGERIR_DATA_LANCAMENTO_DESDOBRO_IGUAL_LCTO").Value)
            cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_EXIBIR_CENTRO_CUSTO_CONTA_GERENCIAL_BAIXA_MULTIPLA").Value)
            cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_PADRAO_BAIXAR_ADIANTAMENTO_BAIXA_MULTIPLA").Value)
            cmb_Copiar_Desdobro_Copiar_Registro.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_COPIAR_DESDOBRO_COPIAR_REGISTRO").Value)
            cmb_Copiar_Observacoes_Titulo_Baixa_Cheque.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_COPIAR_OBSERVACOES_TITULO_BAIXA_CHEQUE").Value)

            ' Automatic instalment generation on payable and receivable entries has its own
            ' column. It is distinct from X_GERAR_PARCELAS, which is read further down into
            ' cmbGerarParcelasAutomaticamente.
            cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_GERA_PARCELAS_AUTOMATICAMENTE_LANCAMENTO_CONTAS_PAGAR_RECEBER").Value)

            ' X_ABRIR_CUSTOS_AUTOMATICAMENTE_CP and _CR fill the controls named
            ' Detalhar_Custos_Baixas, so the column name and the control name do not match word
            ' for word.
            cmb_Detalhar_Custos_Baixas_CP.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_ABRIR_CUSTOS_AUTOMATICAMENTE_CP").Value)

            cmb_Detalhar_Custos_Baixas_CR.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_ABRIR_CUSTOS_AUTOMATICAMENTE_CR").Value)

            cmb_Email_Cobranca_Automatica.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_EMAIL_COBRANCA_AUTOMATICA").Value)

            cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_PERMITE_BAIXA_TITULO_CHEQUE_VALOR_DIFERENTE").Value)

            cmb_Solicitar_Impressao_Recibo.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_SOLICITA_IMPRESSAO_RECIBO").Value)

            cmb_Permite_Excluir_Cheques_Vinculados_Baixa.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_PERMITE_EXCLUSAO_CHEQUES_VINCULADOS_BAIXA").Value)


            ' The column read here is named for boleto display after invoice visualisation, and it
            ' feeds the combo named for after invoice issue.
            cmb_Visualiza_Boleto_Apos_Emissao_NF.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_VISUALIZA_BOLETOS_APOS_VISUALIZACAO_NF").Value)


            cmbGerarParcelasAutomaticamente.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_GERAR_PARCELAS").Value)
            ' NR_MODO_CONFERENCIA_CAIXA is a mode number rather than a yes/no flag, yet it is
            ' mapped straight to a list position like the rest.
            cmbConferenciaCaixaCega.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("NR_MODO_CONFERENCIA_CAIXA").Value)

            ' X_SALVAR_PDF_BOLETO is the last flag loaded without a null check before the guarded
            ' reconciliation flag.
            cmbGravarBancoPdfBoletoPendente.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_SALVAR_PDF_BOLETO").Value)


            ' Unlike the flags above, this column is checked for null first. A missing value
            ' selects item 0 instead of throwing, and any other value still goes through the
            ' position mapping.
            If IsDBNull(TbUsuarios_Teclas.Fields("X_VALIDAR_DIFERENCA_VALORES_CONCILIACAO").Value) = True Then
                cmb_Diferenca_Conciliacao.SelectedIndex = 0
            Else
                cmb_Diferenca_Conciliacao.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_VALIDAR_DIFERENCA_VALORES_CONCILIACAO").Value)
            End If


            ' This flag returns to the unguarded conversion, so a null here still ends the load
            ' even though the flag just above tolerates one.
            cmb_Gerar_Desdobramento_Automatico_Lcto_Diario.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_DESDOBRAR_CUSTO_AUTOMATICAMENTE_ORIGEM_LANCAMENTO_DIARIO").Value)

            ' When the stored printer name is null the combo keeps its current selection, because
            ' the assignment is skipped.
            If IsDBNull(TbUsuarios_Teclas.Fields("DS_IMPRESSORA_PADRAO_CHEQUE").Value) = False Then
                ' FindString does a case-insensitive prefix match and returns the index of the
                ' first item that starts with the stored text, or -1 when none does. Assigning -1
                ' clears the selection, so a printer missing from the list leaves the combo empty
                ' without an error.
                cmb_Impressora_Danfe.SelectedIndex = cmb_Impressora_Danfe.FindString(TbUsuarios_Teclas.Fields("DS_IMPRESSORA_PADRAO_CHEQUE").Value)
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CR").Value) = False Then
                ' The field's Object value is converted to text by late binding. A null is
                ' skipped, so the box keeps its earlier contents because nothing clears it first.
                txt_Classificacao_Pesquisa_CTB_Baixa_CR.Text = TbUsuarios_Teclas.Fields("DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CR").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CP").Value) = False Then
                txt_Classificacao_Pesquisa_CTB_Baixa_CP.Text = TbUsuarios_Teclas.Fields("DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CP").Value
            End If

            ' IsNumeric returns False for a database null and for non-numeric text, so only a
            ' value that reads as a number replaces the box's contents. Otherwise the box keeps
            ' what it had before this call.
            If IsNumeric(TbUsuarios_Teclas.Fields("CD_FORMA_PAGAMENTO_A_VISTA").Value) = True Then
                txtFormaPagamentoAVista.Text = TbUsuarios_Teclas.Fields("CD_FORMA_PAGAMENTO_A_VISTA").Value
            End If

            ' The carteira, payment-method and convenio codes for grouped boletos fill the three
            ' text boxes whose captions are set later from the matching DS_ columns.
            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CARTEIRA_BOLETO_AGRUPADO").Value) = True Then
                txt_Carteira.Text = TbUsuarios_Teclas.Fields("CD_CARTEIRA_BOLETO_AGRUPADO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_FORMA_PAGAMENTO_BOLETO_AGRUPADO").Value) = True Then
                txt_FrPagto.Text = TbUsuarios_Teclas.Fields("CD_FORMA_PAGAMENTO_BOLETO_AGRUPADO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CONVENIO_BOLETO_AGRUPADO").Value) = True Then
                txt_Convenio.Text = TbUsuarios_Teclas.Fields("CD_CONVENIO_BOLETO_AGRUPADO").Value
            End If

            ' The low, high and medium risk values are each copied on their own, in that order. No
            ' relation between them is checked here.
            If IsNumeric(TbUsuarios_Teclas.Fields("NR_RISCO_BAIXO").Value) = True Then
                txt_Risco_Baixo.Text = TbUsuarios_Teclas.Fields("NR_RISCO_BAIXO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("NR_RISCO_ALTO").Value) = True Then
                txt_Risco_Alto.Text = TbUsuarios_Teclas.Fields("NR_RISCO_ALTO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("NR_RISCO_MEDIO").Value) = True Then
                txt_Risco_Medio.Text = TbUsuarios_Teclas.Fields("NR_RISCO_MEDIO").Value
            End If

            ' The percentage is shown in the number's default string form, which uses the current
            ' culture's decimal separator. For example, 2.5 shows as 2,5 under a comma culture.
            If IsNumeric(TbUsuarios_Teclas.Fields("PR_JUROS_PADRAO").Value) = True Then
                txt_PrJuros_Mensal.Text = TbUsuarios_Teclas.Fields("PR_JUROS_PADRAO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("PR_MULTA_PADRAO").Value) = True Then
                txt_PrMulta_Mensal.Text = TbUsuarios_Teclas.Fields("PR_MULTA_PADRAO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("NR_CASAS_DECIMAIS_PERCENTUAL_CUSTO").Value) = True Then
                ' This setting goes into the combo's Text rather than its SelectedIndex, so a
                ' stored 4 is shown as the text 4 instead of selecting the fifth item.
                cmb_Nr_Casas_Decimais_PrCusto.Text = TbUsuarios_Teclas.Fields("NR_CASAS_DECIMAIS_PERCENTUAL_CUSTO").Value
            End If

            ' The credit-analysis validity is a count of days copied as a number into the text
            ' box.
            If IsNumeric(TbUsuarios_Teclas.Fields("NR_DIAS_VALIDADE_ANALISE_CREDITO").Value) = True Then
                txt_Validade_Analise_Consulta_Credito.Text = TbUsuarios_Teclas.Fields("NR_DIAS_VALIDADE_ANALISE_CREDITO").Value
            End If

            ' Columns without a suffix fill the receivable default boxes, and the same names with
            ' the _CP suffix fill the payable boxes further down, each guarded by IsNumeric in the
            ' same way.
            If IsNumeric(TbUsuarios_Teclas.Fields("CD_MOEDA_PADRAO").Value) = True Then
                txt_Moeda.Text = TbUsuarios_Teclas.Fields("CD_MOEDA_PADRAO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CONTA_CORRENTE_PADRAO").Value) = True Then
                txt_Conta_Corrente_Baixa.Text = TbUsuarios_Teclas.Fields("CD_CONTA_CORRENTE_PADRAO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CONTA_CONTABIL_PADRAO").Value) = True Then
                txt_Conta_CTB.Text = TbUsuarios_Teclas.Fields("CD_CONTA_CONTABIL_PADRAO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_HISTORICO_PADRAO").Value) = True Then
                txt_Historico.Text = TbUsuarios_Teclas.Fields("CD_HISTORICO_PADRAO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_MOEDA_PADRAO_CP").Value) = True Then
                txt_Moeda_CP.Text = TbUsuarios_Teclas.Fields("CD_MOEDA_PADRAO_CP").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CONTA_CORRENTE_PADRAO_CP").Value) = True Then
                txt_Conta_Corrente_Baixa_CP.Text = TbUsuarios_Teclas.Fields("CD_CONTA_CORRENTE_PADRAO_CP").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CONTA_CONTABIL_PADRAO_CP").Value) = True Then
                txt_Conta_CTB_CP.Text = TbUsuarios_Teclas.Fields("CD_CONTA_CONTABIL_PADRAO_CP").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_HISTORICO_PADRAO_CP").Value) = True Then
                txt_Historico_CP.Text = TbUsuarios_Teclas.Fields("CD_HISTORICO_PADRAO_CP").Value
            End If

            ' The starting number for grouped invoices is shown as stored. Nothing in this routine
            ' increments or validates it.
            If IsNumeric(TbUsuarios_Teclas.Fields("NR_INICIAL_FATURA_AGRUPADA").Value) = True Then
                txt_NrFatura_Agrupada.Text = TbUsuarios_Teclas.Fields("NR_INICIAL_FATURA_AGRUPADA").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_HISTORICO_CR_AUTOMATICO").Value) = True Then
                txt_Historico_CR_Automatico.Text = TbUsuarios_Teclas.Fields("CD_HISTORICO_CR_AUTOMATICO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_HISTORICO_CP_AUTOMATICO").Value) = True Then
                txt_Historico_CP_Automatico.Text = TbUsuarios_Teclas.Fields("CD_HISTORICO_CP_AUTOMATICO").Value
            End If

            ' The advance and foreign-client accounting accounts are numeric codes. Their
            ' descriptions come later from DS_ columns, and the foreign one is read from
            ' DS_CONTA_CTB_EXTERIOR.
            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CONTA_CTB_ADIANTAMENTO").Value) = True Then
                txt_Conta_CTB_Adiantamento.Text = TbUsuarios_Teclas.Fields("CD_CONTA_CTB_ADIANTAMENTO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR").Value) = True Then
                txt_Conta_CTB_Adiantamento_Fornecedor.Text = TbUsuarios_Teclas.Fields("CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CONTA_CTB_CLIENTE_EXTERIOR").Value) = True Then
                txt_Conta_CTB_Exterior.Text = TbUsuarios_Teclas.Fields("CD_CONTA_CTB_CLIENTE_EXTERIOR").Value
            End If

            ' The three issued-cheque defaults, covering the account, the transfer account and the
            ' accounting history, are followed by two received-cheque defaults, all filled only
            ' when numeric.
            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CONTA_CORRENTE_PADRAO_CHQ_EMITIDO").Value) = True Then
                txt_Conta_Corrente_Padrao_CHQ_Emitido.Text = TbUsuarios_Teclas.Fields("CD_CONTA_CORRENTE_PADRAO_CHQ_EMITIDO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_EMITIDO").Value) = True Then
                txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text = TbUsuarios_Teclas.Fields("CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_EMITIDO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_HISTORICO_CTB_PADRAO_CHQ_EMITIDO").Value) = True Then
                txt_Historico_CTB_Padrao_CHQ_Emitido.Text = TbUsuarios_Teclas.Fields("CD_HISTORICO_CTB_PADRAO_CHQ_EMITIDO").Value
            End If


            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_RECEBIDO").Value) = True Then
                txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text = TbUsuarios_Teclas.Fields("CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_RECEBIDO").Value
            End If

            If IsNumeric(TbUsuarios_Teclas.Fields("CD_CARTEIRA_PADRAO_CHEQUES_RECEBIDOS").Value) = True Then
                txt_Carteira_Padrao_Cheques_Recebidos.Text = TbUsuarios_Teclas.Fields("CD_CARTEIRA_PADRAO_CHEQUES_RECEBIDOS").Value
            End If

            ' NR_DIAS_DATA_BASE_JUROS_MULTA is a day count shown as text, under the same IsNumeric
            ' rule as the codes above.
            If IsNumeric(TbUsuarios_Teclas.Fields("NR_DIAS_DATA_BASE_JUROS_MULTA").Value) = True Then
                txt_Dias_Data_Base_Juros_Multa.Text = TbUsuarios_Teclas.Fields("NR_DIAS_DATA_BASE_JUROS_MULTA").Value
            End If


            ' These four fields are tested with IsDBNull instead of IsNumeric, so any non-null
            ' value, numeric or not, is written to its box.
            If IsDBNull(TbUsuarios_Teclas.Fields("CD_FORMA_PAGAMENTO_GERA_CONTAS_APAGAR").Value) = False Then
                txt_FormaPagamentoCooperado.Text = TbUsuarios_Teclas.Fields("CD_FORMA_PAGAMENTO_GERA_CONTAS_APAGAR").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("CD_CARTEIRA_GERA_CONTAS_APAGAR").Value) = False Then
                txt_CarteiraCooperado.Text = TbUsuarios_Teclas.Fields("CD_CARTEIRA_GERA_CONTAS_APAGAR").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("CD_MODELO_BAIXA_CONTAS_APAGAR").Value) = False Then
                txt_ModeloCPCooperado.Text = TbUsuarios_Teclas.Fields("CD_MODELO_BAIXA_CONTAS_APAGAR").Value
            End If


            If IsDBNull(TbUsuarios_Teclas.Fields("CD_MODELO_BAIXA_CONTAS_ARECEBER").Value) = False Then
                txt_ModeloCRCooperado.Text = TbUsuarios_Teclas.Fields("CD_MODELO_BAIXA_CONTAS_ARECEBER").Value
            End If

            '---------------------------------------------------------------------------------------

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CARTEIRA_BOLETO_AGRUPADO").Value) = False Then
                ' Description columns fill the labels beside the matching code boxes. A null
                ' leaves the label's earlier caption, so a code and its caption can come from
                ' different loads if only one of them is null.
                lbl_Carteira.Text = TbUsuarios_Teclas.Fields("DS_CARTEIRA_BOLETO_AGRUPADO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_FORMA_PAGAMENTO_BOLETO_AGRUPADO").Value) = False Then
                lbl_FrPagto.Text = TbUsuarios_Teclas.Fields("DS_FORMA_PAGAMENTO_BOLETO_AGRUPADO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONVENIO_BOLETO_AGRUPADO").Value) = False Then
                lbl_Convenio.Text = TbUsuarios_Teclas.Fields("DS_CONVENIO_BOLETO_AGRUPADO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_MOEDA_PADRAO").Value) = False Then
                lbl_Moeda.Text = TbUsuarios_Teclas.Fields("DS_MOEDA_PADRAO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONTA_CORRENTE_PADRAO").Value) = False Then
                lbl_Conta_Corrente_Baixa.Text = TbUsuarios_Teclas.Fields("DS_CONTA_CORRENTE_PADRAO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONTA_CONTABIL_PADRAO").Value) = False Then
                lbl_Conta_CTB.Text = TbUsuarios_Teclas.Fields("DS_CONTA_CONTABIL_PADRAO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_HISTORICO_PADRAO").Value) = False Then
                lbl_Historico.Text = TbUsuarios_Teclas.Fields("DS_HISTORICO_PADRAO").Value
            End If

            '---------------------------------------------------------------------------------------
            If IsDBNull(TbUsuarios_Teclas.Fields("DS_MOEDA_PADRAO_CP").Value) = False Then
                ' The payable labels mirror the receivable labels above, reading the same column
                ' names with the _CP suffix.
                lbl_Moeda_CP.Text = TbUsuarios_Teclas.Fields("DS_MOEDA_PADRAO_CP").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONTA_CORRENTE_PADRAO_CP").Value) = False Then
                lbl_Conta_Corrente_Baixa_CP.Text = TbUsuarios_Teclas.Fields("DS_CONTA_CORRENTE_PADRAO_CP").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONTA_CONTABIL_PADRAO_CP").Value) = False Then
                lbl_Conta_CTB_CP.Text = TbUsuarios_Teclas.Fields("DS_CONTA_CONTABIL_PADRAO_CP").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_HISTORICO_PADRAO_CP").Value) = False Then
                lbl_Historico_CP.Text = TbUsuarios_Teclas.Fields("DS_HISTORICO_PADRAO_CP").Value
            End If

            ' The automatic-history and advance-account captions pair with the codes loaded into
            ' the text boxes of the same names earlier.
            If IsDBNull(TbUsuarios_Teclas.Fields("DS_HISTORICO_CR_AUTOMATICO").Value) = False Then
                lbl_Historico_CR_Automatico.Text = TbUsuarios_Teclas.Fields("DS_HISTORICO_CR_AUTOMATICO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_HISTORICO_CP_AUTOMATICO").Value) = False Then
                lbl_Historico_CP_Automatico.Text = TbUsuarios_Teclas.Fields("DS_HISTORICO_CP_AUTOMATICO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONTA_CTB_ADIANTAMENTO").Value) = False Then
                lbl_Conta_CTB_Adiantamento.Text = TbUsuarios_Teclas.Fields("DS_CONTA_CTB_ADIANTAMENTO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONTA_CTB_ADIANTAMENTO_FORNECEDOR").Value) = False Then
                lbl_Conta_CTB_Adiantamento_Fornecedor.Text = TbUsuarios_Teclas.Fields("DS_CONTA_CTB_ADIANTAMENTO_FORNECEDOR").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONTA_CTB_EXTERIOR").Value) = False Then
                lbl_Conta_CTB_Exterior.Text = TbUsuarios_Teclas.Fields("DS_CONTA_CTB_EXTERIOR").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONTA_CORRENTE_PADRAO_CHQ_EMITIDO").Value) = False Then
                ' The issued- and received-cheque captions complete the pairs whose codes were set
                ' by the IsNumeric checks above.
                lbl_Conta_Corrente_Padrao_CHQ_Emitido.Text = TbUsuarios_Teclas.Fields("DS_CONTA_CORRENTE_PADRAO_CHQ_EMITIDO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONTA_CORRENTE_TRF_PADRAO_CHQ_EMITIDO").Value) = False Then
                lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text = TbUsuarios_Teclas.Fields("DS_CONTA_CORRENTE_TRF_PADRAO_CHQ_EMITIDO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_HISTORICO_CTB_PADRAO_CHQ_EMITIDO").Value) = False Then
                lbl_Historico_CTB_Padrao_CHQ_Emitido.Text = TbUsuarios_Teclas.Fields("DS_HISTORICO_CTB_PADRAO_CHQ_EMITIDO").Value
            End If


            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONTA_CORRENTE_TRF_PADRAO_CHQ_RECEBIDO").Value) = False Then
                lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text = TbUsuarios_Teclas.Fields("DS_CONTA_CORRENTE_TRF_PADRAO_CHQ_RECEBIDO").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CARTEIRA_PADRAO_CHEQUES_RECEBIDOS").Value) = False Then
                lbl_Carteira_Padrao_Cheques_Recebidos.Text = TbUsuarios_Teclas.Fields("DS_CARTEIRA_PADRAO_CHEQUES_RECEBIDOS").Value
            End If

            ' The cash payment method's caption is the one caption not read from the view. The
            ' text box value, set above or left from before, is passed with
            ' TBL_FINANCEIRO_FORMAS_PAGAMENTO and its DS_ and CD_ column names to
            ' BuscaNomePesquisaSecundaria along with the label and the box. This call must stay
            ' after txtFormaPagamentoAVista is filled.
            Call BuscaNomePesquisaSecundaria(txtFormaPagamentoAVista.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamentoAVista, txtFormaPagamentoAVista, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)


            ' The captions for the four cooperado codes are read here, after the lookup, using the
            ' same IsDBNull rule as their codes.
            If IsDBNull(TbUsuarios_Teclas.Fields("DS_FORMA_PAGAMENTO_GERA_CONTAS_APAGAR").Value) = False Then
                lbl_FormaPagamentoCooperado.Text = TbUsuarios_Teclas.Fields("DS_FORMA_PAGAMENTO_GERA_CONTAS_APAGAR").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CARTEIRA_GERA_CONTAS_APAGAR").Value) = False Then
                lbl_CarteiraCooperado.Text = TbUsuarios_Teclas.Fields("DS_CARTEIRA_GERA_CONTAS_APAGAR").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_MODELO_BAIXA_CONTAS_APAGAR").Value) = False Then
                lbl_ModeloCPCooperado.Text = TbUsuarios_Teclas.Fields("DS_MODELO_BAIXA_CONTAS_APAGAR").Value
            End If


            If IsDBNull(TbUsuarios_Teclas.Fields("DS_MODELO_BAIXA_CONTAS_ARECEBER").Value) = False Then
                lbl_ModeloCRCooperado.Text = TbUsuarios_Teclas.Fields("DS_MODELO_BAIXA_CONTAS_ARECEBER").Value
            End If

            ' The authorised payment-method group is a description, so it goes into a text box
            ' with only a null check and no numeric test.
            If IsDBNull(TbUsuarios_Teclas.Fields("DS_GRUPO_FORMA_PAGAMENTO").Value) = False Then
                txt_FormasdePagamento_Autorizadas.Text = TbUsuarios_Teclas.Fields("DS_GRUPO_FORMA_PAGAMENTO").Value
            End If

            ' The last receivable document number is guarded by IsDBNull rather than IsNumeric, so
            ' a non-numeric stored value would still be shown.
            If IsDBNull(TbUsuarios_Teclas.Fields("NR_ULTIMO_DOCUMENTO_CR").Value) = False Then
                txt_Ultimo_Documento_CR.Text = TbUsuarios_Teclas.Fields("NR_ULTIMO_DOCUMENTO_CR").Value
            End If

            '-------------------------------------------21/10/2020-------------------------------------------------

            cmbDescontarRetencoesTotalDesdobramentoCusto.SelectedIndex = Convert.ToInt32(TbUsuarios_Teclas.Fields("X_DESCONTAR_RETENCOES_TOTAL_DESDOBRAMENTO_CUSTO").Value)

            ' The billing e-mail setting is read as a code and caption pair, in the same way as
            ' the account and history pairs above.
            If IsDBNull(TbUsuarios_Teclas.Fields("CD_CONFIGURACAO_EMAIL").Value) = False Then
                txtContaEmailCobranca.Text = TbUsuarios_Teclas.Fields("CD_CONFIGURACAO_EMAIL").Value
            End If

            If IsDBNull(TbUsuarios_Teclas.Fields("DS_CONFIGURACAO_EMAIL").Value) = False Then
                lblNomeContaEmailCobranca.Text = TbUsuarios_Teclas.Fields("DS_CONFIGURACAO_EMAIL").Value
            End If

            ' The number of days for the collection letter due date is the last field read.
            If IsDBNull(TbUsuarios_Teclas.Fields("NR_DIAS_VENCIMENTO_CARTA_COBRANCA").Value) = False Then
                txtDiasVencimentoCartaCobranca.Text = TbUsuarios_Teclas.Fields("NR_DIAS_VENCIMENTO_CARTA_COBRANCA").Value
            End If


            ' Controla_Botoes(4) runs only after every field has loaded. The empty-result exit and
            ' any exception both skip it, just as they skip the Pronto status.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' GetCurrentMethod.Name gives Localizar, so the report names this routine together
            ' with the exception message and the form's Name. The exception is handled here and is
            ' not passed back to the caller.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
