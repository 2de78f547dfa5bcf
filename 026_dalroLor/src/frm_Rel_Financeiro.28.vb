' Builds the realized cash-flow report for the current user. It checks the date range, fills
' per-user temporary tables with a fixed sequence of INSERT ... SELECT statements, prunes account
' balances, and then calls Relatorio. Fluxo_Caixa_Realizado drives the run and builds separate
' WHERE fragments for payables, receivables and account transfers from the same form fields.
' ListaCodigos turns each semicolon-separated code field into an OR chain that those fragments
' embed. Temporary rows are keyed by Codigo_Usuario, so a rerun only replaces that user's rows.
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the report end to end. It returns before touching the database when validation fails,
    ''' and it skips Relatorio when no rows were produced for the user. Any exception, including a
    ''' non-numeric code in a filter field, is reported through Trata_Erros and not rethrown.
    ''' </summary>
    Private Sub Fluxo_Caixa_Realizado()
        Try
            ' Filter used only by the two transfer inserts. It starts from a CD_TRANSFERENCIA seed
            ' and differs from the title filters in its date and entity columns, and it ignores
            ' the wallet field.
            Dim sbFiltroTransferencia As New System.Text.StringBuilder

            ' DoEvents lets the status bar repaint while the UI thread is busy with long
            ' synchronous database work; each stage below repeats this pattern.
            With frm_Principal
                .st_Status.Text = "Aguarde... Definindo Filtros."
                System.Windows.Forms.Application.DoEvents()
            End With

            ' Each failed check only attaches an error icon to its field. The decision to stop is
            ' made once below, so the user sees every problem at the same time.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' The order check runs only when both texts parse, because CDate on invalid text would
            ' throw. For example, a final date one day before the initial date flags the initial
            ' field.
            If IsDate(txt_DtInicial.Text) = True And IsDate(txt_DtFinal.Text) = True Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The exit happens before any temporary table is cleared or filled, so the user's
            ' earlier report rows stay as they were.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then 'Verifica se Ainda existe Campos Inválidos...
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            With frm_Principal
                .st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                System.Windows.Forms.Application.DoEvents()
            End With

            ' Only this user's balance rows are deleted. The balance calculation then runs from
            ' the initial date, and RemoverContaCorrenteFluxoRealizado later prunes this same
            ' table.
            CnBanco.Execute("DELETE FROM DBO.TMP_SALDO_CONTA_CORRENTE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            With frm_Principal
                .st_Status.Text = "Aguarde... Calculando Saldo da Conta."
                System.Windows.Forms.Application.DoEvents()
            End With

            Call Calcula_Saldo_Conta_Corrente(CDate(txt_DtInicial.Text), "frm_Rel_Financeiro", txt_Conta_Corrente.Text, 1)

            Call Loading_Inicia(False)


            Dim filtroData As String = ""
            Dim filtroDataTransferencia As String = ""
            Dim filtroSituacao As String = ""

            ' The seed conditions let every optional clause below be appended with a leading AND,
            ' even when no other filter is set. filtroData feeds the payable inserts and
            ' filtroDataTransferencia feeds the receivable inserts.
            filtroData = "(CD_LANCAMENTO > 0)"
            filtroDataTransferencia = "(CD_LANCAMENTO > 0)"

            sbFiltroTransferencia.AppendLine("(CD_TRANSFERENCIA > 0)")

            ' Its result is concatenated directly after the receivable clauses with no separator
            ' added here. The payable and transfer inserts don't use it.
            filtroSituacao = GeraFiltroSituacao(filtroSituacao)

            ' Picks the period's date column. Index 0 uses DT_PAGAMENTO for payables and
            ' DT_RECEBIMENTO for receivables, 1 the due date, and 2 the issue date. Transfers keep
            ' DT_TRANSFERENCIA for 0 and 1 and use DT_CADASTRO for 2. Any other index adds no date
            ' restriction at all.
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0
                    ' The typed dates are rewritten as yyyy-MM-dd text, so the SQL doesn't depend
                    ' on the regional format the user entered. BETWEEN includes both ends of the
                    ' range.
                    filtroData = filtroData & " AND (DT_PAGAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    filtroDataTransferencia = filtroDataTransferencia & " AND (DT_RECEBIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                    sbFiltroTransferencia.AppendLine($" AND (DT_TRANSFERENCIA BETWEEN CONVERT(DATETIME, '{Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd")}', 102))")
                Case 1
                    filtroData = filtroData & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    filtroDataTransferencia = filtroDataTransferencia & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                    sbFiltroTransferencia.AppendLine($" AND (DT_TRANSFERENCIA BETWEEN CONVERT(DATETIME, '{Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd")}', 102))")
                Case 2
                    filtroData = filtroData & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    filtroDataTransferencia = filtroDataTransferencia & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                    sbFiltroTransferencia.AppendLine($" AND (DT_CADASTRO BETWEEN CONVERT(DATETIME, '{Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd")}', 102))")
            End Select

            ' The ListaCodigos output is wrapped in parentheses here. An entry like 3;7 becomes
            ' (CD_EMPRESA = 3 OR CD_EMPRESA = 7), so the OR stays inside and doesn't loosen the
            ' surrounding AND chain.
            If Trim(Me.ed_Empresa.Text) <> "" Then
                filtroData = filtroData & " AND (CD_EMPRESA = " & ListaCodigos(Me.ed_Empresa.Text, "CD_EMPRESA") & ")"
                filtroDataTransferencia = filtroDataTransferencia & " AND (CD_EMPRESA = " & ListaCodigos(Me.ed_Empresa.Text, "CD_EMPRESA") & ")"

                sbFiltroTransferencia.AppendLine($" AND (CD_EMPRESA = {ListaCodigos(Me.ed_Empresa.Text, "CD_EMPRESA")})")
            End If

            If Trim(Me.ed_Filial.Text) <> "" Then
                filtroData = filtroData & " AND (CD_FILIAL = " & ListaCodigos(Me.ed_Filial.Text, "CD_FILIAL") & ")"
                filtroDataTransferencia = filtroDataTransferencia & " AND (CD_FILIAL = " & ListaCodigos(Me.ed_Filial.Text, "CD_FILIAL") & ")"

                sbFiltroTransferencia.AppendLine($" AND (CD_FILIAL = {ListaCodigos(Me.ed_Filial.Text, "CD_FILIAL")})")
            End If

            ' The same entity field maps to a different column for each source: CD_FORNECEDOR for
            ' payables, CD_CLIENTE for receivables and CD_ENTIDADE for transfers.
            If Trim(Me.txt_Entidade.Text) <> "" Then
                filtroData = filtroData & " AND (CD_FORNECEDOR = " & ListaCodigos(Me.txt_Entidade.Text, "CD_FORNECEDOR") & ")"
                filtroDataTransferencia = filtroDataTransferencia & " AND (CD_CLIENTE = " & ListaCodigos(Me.txt_Entidade.Text, "CD_CLIENTE") & ")"

                sbFiltroTransferencia.AppendLine($" AND (CD_ENTIDADE = {ListaCodigos(Me.txt_Entidade.Text, "CD_ENTIDADE")})")
            End If

            ' The wallet filter isn't added to the transfer filter, so transfers are included
            ' whatever this field holds.
            If Trim(Me.txt_Carteira.Text) <> "" Then
                filtroData = filtroData & " AND (CD_CARTEIRA = " & ListaCodigos(Me.txt_Carteira.Text, "CD_CARTEIRA") & ")"
                filtroDataTransferencia = filtroDataTransferencia & " AND (CD_CARTEIRA = " & ListaCodigos(Me.txt_Carteira.Text, "CD_CARTEIRA") & ")"
            End If

            Dim filtroContaCorrenteEntrada As String = String.Empty
            Dim filtroContaCorrenteSaída As String = String.Empty

            ' A title has one account column, but a transfer has two sides. The entry and exit
            ' fragments are kept apart so each transfer insert filters on its own side. They are
            ' appended after the parenthesised transfer filter and stay valid because each starts
            ' with AND.
            If Trim(Me.txt_Conta_Corrente.Text) <> "" Then
                filtroData = filtroData & " AND (CD_CONTA_CORRENTE = " & ListaCodigos(Me.txt_Conta_Corrente.Text, "CD_CONTA_CORRENTE") & ")"
                filtroDataTransferencia = $"{ filtroDataTransferencia } AND (CD_CONTA_CORRENTE = { ListaCodigos(Me.txt_Conta_Corrente.Text, "CD_CONTA_CORRENTE") })"

                filtroContaCorrenteEntrada = $" AND (CD_CONTA_CORRENTE_ENTRADA = {ListaCodigos(Me.txt_Conta_Corrente.Text, "CD_CONTA_CORRENTE_ENTRADA")})"
                filtroContaCorrenteSaída = $" AND (CD_CONTA_CORRENTE_SAIDA = {ListaCodigos(Me.txt_Conta_Corrente.Text, "CD_CONTA_CORRENTE_SAIDA")})"
            End If


            Dim filtroCarteiraParcela As String = ""
            Dim filtroCarteiraParcelaTRS As String = ""

            ' The parcel-wallet filter goes only into the CP and CR inserts, and the CDS and CDR
            ' daily-entry inserts never receive it. The two strings are identical.
            If Trim(Me.txt_Carteira_Parcela.Text) <> "" Then
                filtroCarteiraParcela = " AND (CD_CARTEIRA_PARCELA = " & ListaCodigos(Me.txt_Carteira_Parcela.Text, "CD_CARTEIRA_PARCELA") & ")"
                filtroCarteiraParcelaTRS = " AND (CD_CARTEIRA_PARCELA = " & ListaCodigos(Me.txt_Carteira_Parcela.Text, "CD_CARTEIRA_PARCELA") & ")"

            End If

            With frm_Principal
                .st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                System.Windows.Forms.Application.DoEvents()
            End With

            ' Both temporary tables are emptied for this user before any insert, so running the
            ' report again replaces its rows and doesn't add to them.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_REALIZADO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_SALDOS_CONTAS_CORRENTES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            With frm_Principal
                .st_Status.Text = "Aguarde... Gerando Pagamentos - CP."
                System.Windows.Forms.Application.DoEvents()
            End With

            ' Payable titles, tagged 'CP'. CD_FORNECEDOR is stored as CD_ENTIDADE, so every source
            ' shares one entity column.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_REALIZADO" & _
                             "(CD_USUARIO,          " & _
                              "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, DS_ORIGEM, " & _
                              "NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_OUTROS_ACRESCIMOS_CP, VL_OUTRAS_DEDUCOES_CP, VL_JURO, VL_DESCONTO, VL_MULTA, CD_CARTEIRA_PARCELA) " & _
                             "SELECT " & vbTab & _
                              "                                      " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, 'CP', " & _
                              "     NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_OUTROS_ACRESCIMOS_CP, VL_OUTRAS_DEDUCOES_CP, VL_JURO, VL_DESCONTO, VL_MULTA, CD_CARTEIRA_PARCELA " & _
                              "FROM " & _
                              "DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR " & _
                              "WHERE " & _
                             "(" & filtroData & " " & filtroCarteiraParcela & ")")

            With frm_Principal
                .st_Status.Text = "Aguarde... Gerando Pagamentos - CD."
                System.Windows.Forms.Application.DoEvents()
            End With

            ' Daily payment entries, tagged 'CDS'. They have no separate parcel value, so
            ' VL_PAGAMENTO fills both VL_PARCELA and VL_PAGAMENTO. The extra, deduction, interest,
            ' discount and fine columns are left out.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_REALIZADO" & _
                             "(CD_USUARIO,          " & _
                              "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, DS_ORIGEM, " & _
                              "NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PARCELA,   VL_PAGAMENTO) " & _
                             "SELECT " & vbTab & _
                              "                                      " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, 'CDS',     " & _
                              "NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PAGAMENTO, VL_PAGAMENTO " & _
                              "FROM " & _
                              "DBO.SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS " & _
                              "WHERE " & _
                             "(" & filtroData & ")")

            With frm_Principal
                .st_Status.Text = "Aguarde... Gerando Recebimentos - CR."
                System.Windows.Forms.Application.DoEvents()
            End With

            ' Receivable titles, tagged 'CR'. DT_RECEBIMENTO lands in DT_PAGAMENTO and the
            ' source's VL_PAGAMENTO lands in VL_RECEBIMENTO, so every row's date is read from one
            ' column while inflows and outflows stay in separate value columns. QueryBuscaSituacao
            ' supplies the select expression for DS_SITUACAO.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_REALIZADO" & _
                             "(CD_USUARIO,          " & _
                              "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO,   DS_REFERENTE,  DS_ORIGEM, " & _
                              "NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PARCELA, VL_RECEBIMENTO, VL_OUTROS_ACRESCIMOS_CR, VL_OUTRAS_DEDUCOES_CR, VL_JURO, VL_DESCONTO, VL_MULTA, CD_CARTEIRA_PARCELA, " &
                               "DS_SITUACAO) " & _
                             "SELECT " & vbTab & _
                                        "                                      " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO, DS_REFERENTE, 'CR',       " & _
                              "NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO  , VL_OUTROS_ACRESCIMOS_CR, VL_OUTRAS_DEDUCOES_CR, VL_JURO, VL_DESCONTO, VL_MULTA, CD_CARTEIRA_PARCELA, " & _
                              QueryBuscaSituacao() & " " & _
                             "FROM " & _
                              "DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER " & _
                             "WHERE " & _
                              "(" & filtroDataTransferencia & " " & filtroCarteiraParcelaTRS & filtroSituacao & ")")

            With frm_Principal
                .st_Status.Text = "Aguarde... Gerando Recebimentos - CD."
                System.Windows.Forms.Application.DoEvents()
            End With

            ' Daily receipt entries, tagged 'CDR'. The Replace rewrites the adjacent company and
            ' branch clauses so rows with X_EXIBIR_TODAS_FILIAIS = 1 pass the branch test. For
            ' example, company 1 and branch 2 give AND (((CD_EMPRESA = 1) AND (CD_FILIAL = 2 OR
            ' X_EXIBIR_TODAS_FILIAIS = 1))  ). If either field is blank, its clause was never
            ' appended, the search text isn't found and the filter is used unchanged.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_REALIZADO" _
                             & "(CD_USUARIO,          " _
                              & "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO,   DS_REFERENTE, DS_ORIGEM, " _
                              & "NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PARCELA,   VL_RECEBIMENTO, DS_SITUACAO) " _
                             & "SELECT " & vbTab _
                             & "                                      " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO, DS_REFERENTE, 'CDR',     " _
                              & "NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PAGAMENTO, VL_PAGAMENTO, " & QueryBuscaSituacao() & " " _
                              & "FROM " _
                              & "DBO.SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS " _
                              & "WHERE " _
                              & "(" & filtroDataTransferencia.Replace(" AND (CD_EMPRESA = " & ListaCodigos(Me.ed_Empresa.Text, "CD_EMPRESA") & ") AND (CD_FILIAL = " & ListaCodigos(Me.ed_Filial.Text, "CD_FILIAL") & ")", "AND (((CD_EMPRESA = " & ListaCodigos(Me.ed_Empresa.Text, "CD_EMPRESA") & ") AND (CD_FILIAL = " & ListaCodigos(Me.ed_Filial.Text, "CD_FILIAL") & " OR X_EXIBIR_TODAS_FILIAIS = 1))  )") & filtroSituacao & " )")

            ' Selector index 0 limits transfers to CD_OPERACAO 1. Any other choice accepts
            ' operations 1 through 8.
            Dim consultaTransferenciasRealizadas As Object = IIf(Me.cmbExibirAdiantamentos.SelectedIndex = 0, "= 1", "IN (1, 2,3,4,5,6,7,8)")

            With frm_Principal
                .st_Status.Text = "Aguarde... Gerando Transferências Entradas - TRF."
                System.Windows.Forms.Application.DoEvents()
            End With
            ' Incoming side of each transfer, tagged 'TRF', with the amount in VL_RECEBIMENTO. A
            ' transfer is recorded as parcel 1 of 1. DT_CADASTRO fills the issue date, and
            ' DT_TRANSFERENCIA fills both the due date and the payment date. A null document
            ' number becomes an empty string.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_REALIZADO" _
                             & "(CD_USUARIO,        CD_LANCAMENTO,    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO,  DT_VENCIMENTO,    " _
                             & "DT_PAGAMENTO,     " _
                             & "DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO,             NR_PARCELA, NR_PARCELAS, VL_PARCELA,       VL_RECEBIMENTO) " _
                             & "SELECT " & vbTab _
                             & $"                                          {Codigo_Usuario} , CD_TRANSFERENCIA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_CADASTRO, DT_TRANSFERENCIA, " _
                             & $"DT_TRANSFERENCIA, " _
                             & $"DS_REFERENTE, 'TRF',     ISNULL(NR_DOCUMENTO, ''), 1,          1,           VL_TRANSFERENCIA, VL_TRANSFERENCIA " _
                             & $"FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS " _
                             & $"WHERE ({sbFiltroTransferencia.ToString}) {filtroContaCorrenteEntrada} AND CD_OPERACAO {consultaTransferenciasRealizadas}")

            With frm_Principal
                .st_Status.Text = "Aguarde... Gerando Transferências Saídas - TRF."
                System.Windows.Forms.Application.DoEvents()
            End With
            ' Outgoing side, with the same selection but filtered on CD_CONTA_CORRENTE_SAIDA and
            ' recorded in VL_PAGAMENTO. With no account filter, both inserts read the same
            ' transfers, so each transfer appears once as an inflow and once as an outflow.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_REALIZADO" _
                             & "(CD_USUARIO,        CD_LANCAMENTO,    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO,  DT_VENCIMENTO,    DT_PAGAMENTO,     " _
                             & "DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO,             NR_PARCELA, NR_PARCELAS, VL_PARCELA,       VL_PAGAMENTO) " _
                             & "SELECT " & vbTab _
                             & $"                                          {Codigo_Usuario} , CD_TRANSFERENCIA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_CADASTRO, DT_TRANSFERENCIA, DT_TRANSFERENCIA, " _
                             & $"DS_REFERENTE, 'TRF',     ISNULL(NR_DOCUMENTO, ''), 1,          1,           VL_TRANSFERENCIA, VL_TRANSFERENCIA " _
                             & $"FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS " _
                             & $"WHERE ({sbFiltroTransferencia.ToString}) {filtroContaCorrenteSaída} AND CD_OPERACAO {consultaTransferenciasRealizadas}")
            ' Runs after all inserts and before the row check. It prunes this user's balance rows
            ' for the accounts the repository returns for the chosen company and branch.
            RemoverContaCorrenteFluxoRealizado()

            filtroData = String.Empty
            filtroDataTransferencia = String.Empty

            sbFiltroTransferencia = Nothing


            Call Loading_Fim(False)

            ' Loading_Fim pairs with the earlier Loading_Inicia. When the user's temporary table
            ' has no rows, the method leaves without calling Relatorio.
            If Busca_RecordCount("TMP_FINANCEIRO_FLUXO_CAIXA_REALIZADO", "CD_USUARIO = " & Codigo_Usuario) = False Then
                Exit Sub
            End If

            Relatorio()

            With frm_Principal
                .st_Status.Text = "Pronto."
            End With

        Catch Err As Exception

            ' The message carries the method name so the report shows which routine failed. The
            ' status bar keeps whatever stage text was last set.
            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows from TMP_SALDO_CONTA_CORRENTE, not from the cash-flow table, for the account
    ''' IDs that BuscarContaCorrenteInvalida returns for the raw company and branch texts. The IDs
    ''' are joined with commas into an IN list. An empty result skips the delete, which would
    ''' otherwise send IN () to the database.
    ''' </summary>
    Private Sub RemoverContaCorrenteFluxoRealizado()
        Dim idContasCorrenteInvalidas As String = String.Join(",", _financeiroRelatoriosRepositorio.BuscarContaCorrenteInvalida(ed_Empresa.Text, ed_Filial.Text))
        If Not String.IsNullOrEmpty(idContasCorrenteInvalidas) Then
            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"DELETE FROM TMP_SALDO_CONTA_CORRENTE WHERE (CD_USUARIO = {Codigo_Usuario}) AND CD_CONTA_CORRENTE IN ({idContasCorrenteInvalidas})")
        End If
    End Sub

    ''' <summary>
    ''' Turns a semicolon-separated code list into the tail of an OR chain, and the caller writes
    ''' the first comparison itself. For example, " 3; ;7" with CD_FILIAL gives "3 OR CD_FILIAL =
    ''' 7". Blank parts are skipped, Nothing counts as empty and yields an empty string, and a
    ''' non-integer part makes Long.Parse throw.
    ''' </summary>
    Private Function ListaCodigos(ByVal valor As String, ByVal coluna As String) As String
        Dim codigos As New System.Collections.Generic.List(Of String)
        For Each parte As String In If(valor, "").Split(";"c)
            If parte.Trim() <> "" Then
                ' Parsing with the invariant culture and writing the number back means only a
                ' plain integer literal reaches the SQL text, whatever the regional settings are.
                codigos.Add(Long.Parse(parte.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(" OR " & coluna & " = ", codigos)
    End Function

End Class
