' Builds the accounts-receivable ledger for the date range and code filters typed on the form. It
' fills a per-user temporary table with SQL statements sent through ConexaoBd.CnBanco, then calls
' Relatorio. Control runs through several stages. First the two dates and the semicolon-separated
' code filters are validated. Then WHERE clauses are assembled from the filters, and the user's
' earlier rows are deleted. A loop adds month marker rows and per-client opening balances,
' followed by bulk inserts of installments, receipts and, optionally, returns. Rows are keyed by
' Codigo_Usuario, so a run only clears and fills its own user's rows, and any exception goes to
' Trata_Erros.
Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops with a message when date fields are flagged or the span exceeds 12 months; otherwise
    ''' it regenerates this user's temporary rows and shows the report unless Busca_RecordCount
    ''' returns False.
    ''' </summary>
    Private Sub Livro_Razao_Duplicatas_AReceber()

        Try

            ' DoEvents lets the status bar repaint before the blocking work that follows; the same
            ' pair precedes each long step below.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' Each failing check flags its own field through Provider_Erro instead of leaving at
            ' once, so all date problems are marked before Verifica_ErrorProvider decides.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The order comparison runs only when both texts are dates, because CDate would throw
            ' on invalid text; this error is placed on the start-date field.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' A True result means flagged fields remain, so the method leaves before any database
            ' work, after Seta_Foco_Erro moves focus to a flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Each filter box may hold codes separated by semicolons, and every trimmed piece must
            ' parse as a Long. The first bad piece throws an ArgumentException, which the Catch
            ' hands to Trata_Erros, so no SQL runs. Example: '1; 2' passes, while '1;a' and '1;'
            ' fail, the last because its empty piece does not parse.
            For Each Filtro As TextBox In New TextBox() {ed_Empresa, ed_Filial, txt_Entidade, txt_Carteira, txt_Portador, txt_FrPagto, txt_Conta_Contabil, txt_Tipo_Conta_Corrente}
                If Not Trim(Filtro.Text) = "" Then
                    For Each Item As String In Split(Filtro.Text, ";")
                        Dim Codigo As Long
                        If Not Long.TryParse(Trim(Item), Codigo) Then
                            Throw New ArgumentException("Filtro inválido: " & Filtro.Text)
                        End If
                    Next
                End If
            Next

            ' Paired with Loading_Fim(False), which is called on the month-limit exit and after
            ' the inserts.
            Call Loading_Inicia(False)

            ' Adding one month to the end date makes both end months count, because DateDiff
            ' counts month boundaries crossed. January to December of one year gives 12 and is
            ' allowed; January to the next January gives 13 and is refused. Days within the months
            ' do not affect the count.
            If DateDiff(DateInterval.Month, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text).AddMonths(1)) > 12 Then
                Call MsgBox("NÚMERO DE MESES INFORMADO NÃO PERMITIDO!" & vbCrLf & "MÁXIMO PERMITIDO 12 (DOZE) MESES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Loading_Fim(False)
                Exit Sub
            End If

            ' WHERE_DADOS_MESES filters installment and return rows, and
            ' WHERE_RECEBIMENTOS___DADOS_MESES filters receipt rows. They are identical except
            ' that only the receipts clause gets the CD_TIPO_CONTA_CORRENTE filter further down.
            Dim WHERE_DADOS_MESES As String = ""
            Dim WHERE_RECEBIMENTOS___DADOS_MESES As String = ""

            WHERE_DADOS_MESES = "(CD_LANCAMENTO > 0)"
            WHERE_RECEBIMENTOS___DADOS_MESES = "(CD_LANCAMENTO > 0)"

            ' Dates enter the SQL text as yyyy-MM-dd, independent of the machine's regional
            ' format, and BETWEEN includes both ends.
            WHERE_DADOS_MESES = WHERE_DADOS_MESES & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            WHERE_RECEBIMENTOS___DADOS_MESES = WHERE_RECEBIMENTOS___DADOS_MESES & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            ' Replace turns the semicolon list into an OR chain inside parentheses, so '3;7'
            ' becomes (CD_EMPRESA = 3 OR CD_EMPRESA = 7). The same pattern repeats for each filter
            ' below, and separate filters combine with AND.
            If Not Trim(ed_Empresa.Text) = "" Then
                WHERE_DADOS_MESES = WHERE_DADOS_MESES & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                WHERE_RECEBIMENTOS___DADOS_MESES = WHERE_RECEBIMENTOS___DADOS_MESES & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Not Trim(ed_Filial.Text) = "" Then
                WHERE_DADOS_MESES = WHERE_DADOS_MESES & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                WHERE_RECEBIMENTOS___DADOS_MESES = WHERE_RECEBIMENTOS___DADOS_MESES & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            If Not Trim(txt_Entidade.Text) = "" Then
                WHERE_DADOS_MESES = WHERE_DADOS_MESES & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
                WHERE_RECEBIMENTOS___DADOS_MESES = WHERE_RECEBIMENTOS___DADOS_MESES & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
            End If

            If Not Trim(txt_Carteira.Text) = "" Then
                WHERE_DADOS_MESES = WHERE_DADOS_MESES & " AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                WHERE_RECEBIMENTOS___DADOS_MESES = WHERE_RECEBIMENTOS___DADOS_MESES & " AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
            End If

            If Not Trim(txt_Portador.Text) = "" Then
                WHERE_DADOS_MESES = WHERE_DADOS_MESES & " AND (CD_PORTADOR = " & Replace(txt_Portador.Text, ";", " OR CD_PORTADOR = ") & ")"
                WHERE_RECEBIMENTOS___DADOS_MESES = WHERE_RECEBIMENTOS___DADOS_MESES & " AND (CD_PORTADOR = " & Replace(txt_Portador.Text, ";", " OR CD_PORTADOR = ") & ")"
            End If

            If Not Trim(txt_FrPagto.Text) = "" Then
                WHERE_DADOS_MESES = WHERE_DADOS_MESES & " AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                WHERE_RECEBIMENTOS___DADOS_MESES = WHERE_RECEBIMENTOS___DADOS_MESES & " AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            ' The accounting-account filter applies to the period rows only; it is not added to
            ' the opening-balance clause built next.
            If Not Trim(txt_Conta_Contabil.Text) = "" Then
                WHERE_DADOS_MESES = WHERE_DADOS_MESES & " AND (CD_CONTA_CREDITO = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CREDITO = ") & ")"
                WHERE_RECEBIMENTOS___DADOS_MESES = WHERE_RECEBIMENTOS___DADOS_MESES & " AND (CD_CONTA_CREDITO = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CREDITO = ") & ")"
            End If

            ' The opening-balance clause starts from CD_CLIENTE > 0 and carries no date range,
            ' because each balance query in the loop adds its own DT_LANCAMENTO upper bound. It
            ' takes the company, branch, client, portfolio, bearer and payment-form filters, but
            ' not the account or account-type ones.
            Dim WHERE_DADOS_ANTERIOR As String = "(CD_CLIENTE > 0)"

            If Not Trim(ed_Empresa.Text) = "" Then
                WHERE_DADOS_ANTERIOR = WHERE_DADOS_ANTERIOR & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Not Trim(ed_Filial.Text) = "" Then
                WHERE_DADOS_ANTERIOR = WHERE_DADOS_ANTERIOR & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            If Not Trim(txt_Entidade.Text) = "" Then
                WHERE_DADOS_ANTERIOR = WHERE_DADOS_ANTERIOR & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
            End If

            If Not Trim(txt_Carteira.Text) = "" Then
                WHERE_DADOS_ANTERIOR = WHERE_DADOS_ANTERIOR & " AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
            End If

            If Not Trim(txt_Portador.Text) = "" Then
                WHERE_DADOS_ANTERIOR = WHERE_DADOS_ANTERIOR & " AND (CD_PORTADOR = " & Replace(txt_Portador.Text, ";", " OR CD_PORTADOR = ") & ")"
            End If

            If Not Trim(txt_FrPagto.Text) = "" Then
                WHERE_DADOS_ANTERIOR = WHERE_DADOS_ANTERIOR & " AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            ' The account-type filter narrows the receipts query only.
            If Not Trim(txt_Tipo_Conta_Corrente.Text) = "" Then
                WHERE_RECEBIMENTOS___DADOS_MESES = WHERE_RECEBIMENTOS___DADOS_MESES & " AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's earlier rows are removed, so repeated runs do not accumulate and
            ' other users' rows in the shared table remain.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_RAZAO_DUPLICATAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")", , -1)

            ' Counter runs from 0 to the number of month boundaries between the two dates, giving
            ' one pass per calendar month touched. For example, a start on the 10th of one month
            ' and an end two months later gives passes 0, 1 and 2.
            For Counter As Long = 0 To DateDiff(DateInterval.Month, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text))

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Razão - Meses."
                Application.DoEvents()

                ' This is a marker row with client 0 and zeros for launch and installments, dated
                ' the start date plus Counter months as yyMMdd, so it keeps the start's day: a
                ' start on the 10th gives markers on the 10th of each month. NR_DOCUMENTO 999999
                ' tags it like the balance rows, and company and branch come from Codigo_Empresa
                ' and Codigo_Filial, not from the filters.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_RAZAO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, NR_PARCELAS,     CD_EMPRESA,             CD_FILIAL,         CD_CLIENTE,    DT_LANCAMENTO,                                                           NR_DOCUMENTO) " _
                                           & "SELECT " & vbTab & "                      " & vbTab & vbTab & "                           " & Codigo_Usuario & " , 0,             0,          0,           " & Codigo_Empresa & ", " & Codigo_Filial & ", 0,        '" & Format(CDate(txt_DtInicial.Text).AddMonths(CInt(Counter)), "yyMMdd") & "', 999999", , -1)

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Razão - Débito Anterior."
                Application.DoEvents()

                ' The per-client debit opening balance sums VL_LANCAMENTO over titles dated before
                ' a yyMM01 cutoff, the first day of the month Counter months before the end date.
                ' Balances count back from the end while markers count forward from the start, yet
                ' both cover the same months. With passes 0 to 2, balances are dated the first of
                ' the end month, the month before it and the start month.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_RAZAO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, NR_PARCELAS,     CD_EMPRESA,             CD_FILIAL,         CD_CLIENTE,     DT_LANCAMENTO,                                                               VL_SALDO_ANTERIOR_DEBITO, NR_DOCUMENTO) " _
                                           & "SELECT " & vbTab & "                      " & vbTab & vbTab & "                           " & Codigo_Usuario & " , 0,             0,          0,           " & Codigo_Empresa & ", " & Codigo_Filial & ", CD_CLIENTE,'" & Format(CDate(txt_DtFinal.Text).AddMonths(CInt(-Counter)), "yyMM") & "01', SUM(VL_LANCAMENTO),       999999 FROM DBO.SRE_FINANCEIRO_TITULOS_ARECEBER_LIVRO_RAZAO_DUPLICATAS WHERE DT_LANCAMENTO < '" & Format(CDate(txt_DtFinal.Text).AddMonths(CInt(-Counter)), "yyMM") & "01' AND " & WHERE_DADOS_ANTERIOR & " GROUP BY CD_CLIENTE", , -1)

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Razão - Crédito Anterior."
                Application.DoEvents()

                ' The credit opening balance is built the same way from the receipts source into
                ' VL_SALDO_ANTERIOR_CREDITO. It shares WHERE_DADOS_ANTERIOR, so the account-type
                ' filter does not reach it.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_RAZAO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, NR_PARCELAS,     CD_EMPRESA,             CD_FILIAL,         CD_CLIENTE,     DT_LANCAMENTO,                                                               VL_SALDO_ANTERIOR_CREDITO,  NR_DOCUMENTO) " _
                                           & "SELECT " & vbTab & "                      " & vbTab & vbTab & "                           " & Codigo_Usuario & " , 0,             0,          0,           " & Codigo_Empresa & ", " & Codigo_Filial & ", CD_CLIENTE,'" & Format(CDate(txt_DtFinal.Text).AddMonths(CInt(-Counter)), "yyMM") & "01', SUM(VL_LANCAMENTO),         999999 FROM DBO.SRE_FINANCEIRO_TITULOS_ARECEBER_LIVRO_RAZAO_DUPLICATAS_RECEBIMENTOS WHERE DT_LANCAMENTO < '" & Format(CDate(txt_DtFinal.Text).AddMonths(CInt(-Counter)), "yyMM") & "01' AND " & WHERE_DADOS_ANTERIOR & " GROUP BY CD_CLIENTE", , -1)

            Next

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Razão - Parcelas Débito."
            Application.DoEvents()

            ' Period installments, filtered by WHERE_DADOS_MESES, keep their own company, branch
            ' and client codes and land in VL_PARCELA.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_RAZAO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DT_LANCAMENTO, DS_OBS, DS_REFERENTE, DS_HISTORICO, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA) " _
                               & "SELECT " & vbTab & "                   " & vbTab & vbTab & "                               " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DT_LANCAMENTO, DS_OBS, DS_REFERENTE, DS_HISTORICO, NR_DOCUMENTO, NR_PARCELAS, VL_LANCAMENTO FROM DBO.SRE_FINANCEIRO_TITULOS_ARECEBER_LIVRO_RAZAO_DUPLICATAS WHERE (" & WHERE_DADOS_MESES & ")", , -1)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Razão - Recebimetos Crédito."
            Application.DoEvents()

            ' Period receipts land in VL_RECEBIMENTO through the receipts clause, the only clause
            ' carrying the account-type filter.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_RAZAO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DT_LANCAMENTO, DS_OBS, DS_REFERENTE, DS_HISTORICO, NR_DOCUMENTO, NR_PARCELAS, VL_RECEBIMENTO) " _
                               & "SELECT " & vbTab & "                   " & vbTab & vbTab & "                               " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DT_LANCAMENTO, DS_OBS, DS_REFERENTE, DS_HISTORICO, NR_DOCUMENTO, NR_PARCELAS, VL_LANCAMENTO FROM DBO.SRE_FINANCEIRO_TITULOS_ARECEBER_LIVRO_RAZAO_DUPLICATAS_RECEBIMENTOS WHERE (" & WHERE_RECEBIMENTOS___DADOS_MESES & ")", , -1)

            ' Returns are added only when X_Exibir_Devolucoes_Razao_Duplicatas_CR is True. They
            ' are stored in VL_RECEBIMENTO like receipts but filtered with WHERE_DADOS_MESES, so
            ' the account-type filter does not apply to them.
            If X_Exibir_Devolucoes_Razao_Duplicatas_CR = True Then

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Razão - Devolução Crédito."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_RAZAO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DT_LANCAMENTO, DS_OBS, DS_REFERENTE, DS_HISTORICO, NR_DOCUMENTO, NR_PARCELAS, VL_RECEBIMENTO) " _
                               & "SELECT " & vbTab & "                   " & vbTab & vbTab & "                               " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DT_LANCAMENTO, DS_OBS, DS_REFERENTE, DS_HISTORICO, NR_DOCUMENTO, NR_PARCELAS, VL_LANCAMENTO FROM DBO.SRE_LIVRO_RAZAO_DEVOLUCAO WHERE (" & WHERE_DADOS_MESES & ")", , -1)

            End If

            WHERE_DADOS_MESES = String.Empty

            Call Loading_Fim(False)

            ' When Busca_RecordCount returns False for this user's rows, the method leaves without
            ' calling Relatorio, and the status text keeps its last progress message instead of
            ' 'Pronto.'
            If Not Busca_RecordCount("TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_RAZAO_DUPLICATAS", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any exception, including the ArgumentException from the filter check and database
            ' errors, is reported with the current method's name appended.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
