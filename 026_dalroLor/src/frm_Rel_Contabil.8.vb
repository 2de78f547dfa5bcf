' Fills per-user temporary SQL Server tables for two accounting reports on this form, then calls
' Relatorio. Each report procedure validates the date range through the shared ErrorProvider on
' frm_Principal. It then builds a WHERE clause from the dates plus optional semicolon-separated
' code lists, which Monta_Filtro_Codigos turns into OR groups, deletes the current user's rows and
' inserts fresh ones from source views over ConexaoBd.CnBanco. The ledger path also derives an
' opening balance per account from entries dated before the start date, and builds the history
' text from flags in TBL_CONTABIL_HISTORICO. Every temp-table statement is scoped by CD_USUARIO =
' Codigo_Usuario, and progress is shown on frm_Principal's status bar.
Imports System.Math
Imports System.Windows.Forms
Imports System.Text.RegularExpressions

Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

    '**********************************************************************************
    '   Function   : Razao
    '   Descrição  : Função que irá Popular a tabela Temporária do Livro Razão Contábil
    '                com os dados de acordo com os Filtros Passados
    '   Parâmetros : Nenhum
    '   Retorno    : Nenhum
    '**********************************************************************************
    Private Sub Razao()
        ' Statements run one after another on the shared connection, and no transaction is opened
        ' here. An exception partway through therefore leaves the rows already written for this
        ' user in place until the next run deletes them. The catch block only reports the error.
        Try
            ' wFiltro first holds the period clause plus the code filters used by both inserts.
            ' Later it is rewritten in place into a before-period clause that drives the
            ' opening-balance sums.
            Dim wFiltro As String
            '
            If Not IsDate(txt_DtInicial.Text) Then
                ' Validation only flags controls on the shared ErrorProvider and keeps going.
                ' Missing dates and a reversed range can all be marked in one pass before the
                ' single gate below decides whether to stop.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            '
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            '
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                ' The range check runs only when both texts parse, because CDate throws on invalid
                ' text. If the final date is ten days before the initial date, the initial-date
                ' field is the one flagged.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            '
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Reached when Verifica_ErrorProvider reports pending errors on this form. The
                ' user is warned, focus moves to a flagged control, and the method returns before
                ' any database work.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '
            '
            wFiltro = ""
            ' Both dates are written as yyyy-MM-dd inside CONVERT, so the SQL text does not depend
            ' on the workstation's date culture; 5 March 2024 becomes '2024-03-05'. This text must
            ' stay exactly in step with the Replace further down, which finds the BETWEEN clause
            ' by exact string match.
            wFiltro = "(DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) " & _
                                        "AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            '
            If Trim(txt_Conta_Contabil.Text) <> "" Then
                ' Each filled field appends an ' AND (...)' group. Fields combine with AND, while
                ' codes inside one field's list combine with OR. A blank or whitespace-only field
                ' adds nothing.
                wFiltro = wFiltro & Monta_Filtro_Codigos("CD_CONTA_CONTABIL", txt_Conta_Contabil.Text)
            End If
            '
            If Trim(ed_Empresa.Text) <> "" Then
                wFiltro = wFiltro & Monta_Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
            End If
            '
            If Trim(ed_Filial.Text) <> "" Then
                wFiltro = wFiltro & Monta_Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
            End If
            '
            If Trim(txt_Entidade.Text) <> "" Then
                ' The entity filter is applied the same way to both the credit and debit views,
                ' because both inserts share wFiltro.
                wFiltro = wFiltro & Monta_Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text)
            End If
            '
            '
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' DoEvents lets the status bar repaint before the synchronous Execute calls block the
            ' UI thread. The DELETE that follows removes only this user's rows and must come
            ' before the inserts. Otherwise rows from an earlier run would stay, and the balance
            ' updates below would add to them again.
            Application.DoEvents()
            '
            '
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_RAZAO_CONTABIL " & _
                                      "WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            '
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados."
            ' Credit-view rows are inserted with VL_LANCAMENTO stored in VL_ENTRADA and
            ' DS_COMPLEMENTO stored in DS_REFERENTE. The tabs and spaces before Codigo_Usuario are
            ' only whitespace in the SQL text. The literal user code becomes CD_USUARIO on every
            ' inserted row.
            Application.DoEvents()
            '
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_RAZAO_CONTABIL" & _
                                                  "(CD_USUARIO, " & _
                                                  " CD_LANCAMENTO, " & _
                                                  " DS_ORIGEM, " & _
                                                  " CD_EMPRESA, " & _
                                                  " CD_FILIAL, " & _
                                                  " CD_ENTIDADE, " & _
                                                  " CD_CONTA_CONTABIL, " & _
                                                  " CD_HISTORICO, " & _
                                                  " DT_LANCAMENTO, " & _
                                                  " NR_DOCUMENTO, " & _
                                                  " VL_ENTRADA, " & _
                                                  " DS_HISTORICO, " & _
                                                  " DS_ENTIDADE, " & _
                                                  " DS_REFERENTE)" & _
                                    " SELECT" & _
                                            vbTab & "     " & vbTab & vbTab & vbTab & vbTab & vbTab & Codigo_Usuario & ", " & _
                                                   "CD_LANCAMENTO, " & _
                                                   "DS_ORIGEM, " & _
                                                   "CD_EMPRESA, " & _
                                                   "CD_FILIAL, " & _
                                                   "CD_ENTIDADE, " & _
                                                   "CD_CONTA_CONTABIL, " & _
                                                   "CD_HISTORICO, " & _
                                                   "DT_LANCAMENTO, " & _
                                                   "NR_DOCUMENTO, " & _
                                                   "VL_LANCAMENTO, " & _
                                                   "DS_HISTORICO, " & _
                                                   "DS_ENTIDADE, " & _
                                                   "DS_COMPLEMENTO " & _
                                        "FROM DBO.SRE_RAZAO_CONTABIL_CREDITO " & _
                                        "WHERE (" & wFiltro & ")")
            '
            '
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados."
            ' Debit-view rows use the same period and code filters, but their VL_LANCAMENTO goes
            ' into VL_SAIDA. A credit entry therefore shows its amount under VL_ENTRADA and a
            ' debit entry under VL_SAIDA.
            Application.DoEvents()
            '
            '
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_RAZAO_CONTABIL" & _
                                                  "(CD_USUARIO, " & _
                                                  " CD_LANCAMENTO, " & _
                                                  " DS_ORIGEM, " & _
                                                  " CD_EMPRESA, " & _
                                                  " CD_FILIAL, " & _
                                                  " CD_ENTIDADE, " & _
                                                  " CD_CONTA_CONTABIL, " & _
                                                  " CD_HISTORICO, " & _
                                                  " DT_LANCAMENTO, " & _
                                                  " NR_DOCUMENTO, " & _
                                                  " VL_SAIDA, " & _
                                                  " DS_HISTORICO, " & _
                                                  " DS_ENTIDADE, " & _
                                                  " DS_REFERENTE)" & _
                                    " SELECT" & _
                                            vbTab & " " & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & Codigo_Usuario & ", " & _
                                                "CD_LANCAMENTO, " & _
                                                "DS_ORIGEM, " & _
                                                "CD_EMPRESA, " & _
                                                "CD_FILIAL, " & _
                                                "CD_ENTIDADE, " & _
                                                "CD_CONTA_CONTABIL, " & _
                                                "CD_HISTORICO, " & _
                                                "DT_LANCAMENTO, " & _
                                                "NR_DOCUMENTO, " & _
                                                "VL_LANCAMENTO, " & _
                                                "DS_HISTORICO, " & _
                                                "DS_ENTIDADE, " & _
                                                "DS_COMPLEMENTO " & _
                                        "FROM DBO.SRE_RAZAO_CONTABIL_DEBITO " & _
                                        "WHERE (" & wFiltro & ")")
            '
            '
            If Not Busca_RecordCount("TMP_RAZAO_CONTABIL", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub
            '
            Dim rAdo As ADODB.Recordset
            ' Balances are computed only when Busca_RecordCount found rows for this user. The
            ' check above returns otherwise, which skips the balance, history and Relatorio steps.
            Dim wSQL As String
            '
            rAdo = New ADODB.Recordset
            ' The Replace below matches the whole BETWEEN clause, including its closing
            ' parenthesis, and puts a less-than comparison in its place while keeping every code
            ' filter. For example, '(DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '2024-03-01', 102)
            ' AND CONVERT(DATETIME, '2024-03-31', 102))' becomes '(DT_LANCAMENTO  <
            ' CONVERT(DATETIME, '2024-03-01', 102))'. The sums below therefore cover only entries
            ' before the period.
            wSQL = ""
            '
            '
            wFiltro = Replace(wFiltro, "BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) " & _
                                       "AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))", _
                                " < CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102))")
            '
            ' Recebimentos
            '
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Recebimentos Livro Razão."
            Application.DoEvents()
            '
            With rAdo
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is adUseClient, which makes RecordCount return the real row
                ' count after opening. State 1 is adStateOpen, so an already open recordset is
                ' closed before reuse.
                .CursorLocation = 3
                If .State = 1 Then .Close()
                '
                wSQL = "SELECT CD_CONTA_CONTABIL, " & _
                            "SUM(VL_LANCAMENTO * (CASE WHEN NR_NATUREZA_CREDITO = 'C' THEN 1 ELSE -1 END)) AS VL_LANCAMENTO " & _
                        "FROM DBO.SRE_RAZAO_CONTABIL_CREDITO " & _
                        "WHERE (" & wFiltro & ") " & _
                        "GROUP BY CD_CONTA_CONTABIL"
                ' The credit query returns one row per account holding a signed sum: +1 for rows
                ' whose NR_NATUREZA_CREDITO is 'C', and -1 for all others. For example, an account
                ' with earlier rows of 500 ('C') and 200 (other) yields 300. Abrir_RecordSet
                ' receives the current method name and form name along with the SQL.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0,
                                     rAdo, wSQL)
                wSQL = String.Empty
                '
                If .RecordCount > 0 Then
                    ' Each account's sum is added to VL_SALDO_ANTERIOR on every temp row of that
                    ' account for this user, so all of that account's rows carry the same opening
                    ' figure. Accounts with no temp rows are unaffected. The addition assumes
                    ' VL_SALDO_ANTERIOR is not NULL, because NULL plus a number stays NULL in SQL.
                    While Not .EOF
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Saldo Anterior Créditos Conta - " & .Fields("CD_CONTA_CONTABIL").Value
                        ' The sum goes through CDbl and then its text has commas changed to dots.
                        ' Under a culture with a comma decimal separator, 1234.5 would be written
                        ' as 1234,5, which SQL would not read as one number.
                        Application.DoEvents()
                        '
                        '
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_RAZAO_CONTABIL " & _
                                                  "SET " & _
                                                    "VL_SALDO_ANTERIOR = VL_SALDO_ANTERIOR + " & Replace(CDbl(.Fields("VL_LANCAMENTO").Value), ",", ".") & " " & _
                                                  "WHERE CD_USUARIO = " & Codigo_Usuario & " " & _
                                                    "AND CD_CONTA_CONTABIL = " & .Fields("CD_CONTA_CONTABIL").Value)
                        ' Without MoveNext the While loop would never reach EOF.
                        .MoveNext()
                    End While
                End If
                '
                .Close()
            End With
            ' The credit recordset is released here. The debit pass creates its own recordset in
            ' the With block and opens it directly rather than through Abrir_RecordSet.
            rAdo = Nothing
            '
            With New ADODB.Recordset
                '
                ' Pagamentos
                '
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Pagamentos Livro Razão."
                Application.DoEvents()
                '
                .ActiveConnection = ConexaoBd.CnBanco
                ' The same client-side cursor location is needed so that the RecordCount check
                ' below works on this fresh recordset.
                .CursorLocation = 3
                If .State = 1 Then .Close()
                '
                wSQL = "SELECT CD_CONTA_CONTABIL, " & _
                            "SUM(VL_LANCAMENTO * (CASE WHEN NR_NATUREZA_DEBITO = 'D' THEN -1 ELSE 1 END)) AS VL_LANCAMENTO " & _
                        "FROM DBO.SRE_RAZAO_CONTABIL_DEBITO " & _
                        "WHERE (" & wFiltro & ") " & _
                        "GROUP BY CD_CONTA_CONTABIL"
                ' The debit query uses -1 for rows whose NR_NATUREZA_DEBITO is 'D' and +1 for all
                ' others. With a client-side location, ADO supplies a static cursor even though a
                ' dynamic one is requested. For example, rows of 400 ('D') and 100 (other) sum to
                ' -300.
                .Open(wSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                wSQL = String.Empty
                '
                If .RecordCount > 0 Then
                    While Not .EOF
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Saldo Anterior Débitos Conta - " & .Fields("CD_CONTA_CONTABIL").Value
                        ' The update subtracts the debit sum, so its sign flips. In the example
                        ' above, -300 becomes 'VL_SALDO_ANTERIOR - -300', which is valid T-SQL and
                        ' raises the balance by 300.
                        Application.DoEvents()
                        '
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_RAZAO_CONTABIL " & _
                                                  "SET " & _
                                                    "VL_SALDO_ANTERIOR = VL_SALDO_ANTERIOR - " & Replace(CDbl(.Fields("VL_LANCAMENTO").Value), ",", ".") & " " & _
                                                  "WHERE CD_USUARIO = " & Codigo_Usuario & " " & _
                                                    "AND CD_CONTA_CONTABIL = " & .Fields("CD_CONTA_CONTABIL").Value)
                        .MoveNext()
                    End While
                End If
                '
                .Close()
            End With
            '
            '
            frm_Principal.st_Status.Text = "Aguarde... Montando Histórico Contábil."
            ' Six UPDATEs, each limited to this user's rows, build the history text. The order
            ' matters: it decides the sequence of the appended parts. Rows without CD_HISTORICO
            ' take DS_REFERENTE as their text. Rows with a CD_HISTORICO get DS_REFERENTE, then
            ' NR_DOCUMENTO, then NR_CHEQUE as CHAR(9), then ' PARC. n/m', then DS_ENTIDADE. Each
            ' part is added only when its value is present and the matching X_ flag in
            ' TBL_CONTABIL_HISTORICO equals 1. The parcel part also needs NR_PARCELA > 0 and a
            ' document number. CHAR(2) pads, so parcel 2 of 5 appears as ' PARC. 2 /5 '. Each flag
            ' subquery must return at most one row per history code.
            Application.DoEvents()
            '
            '
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_RAZAO_CONTABIL " & _
                                    "SET " & _
                                        "DS_HISTORICO = DS_REFERENTE " & _
                                    "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " & _
                                        "AND (CD_HISTORICO IS NULL)")
            '
            '
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_RAZAO_CONTABIL " & _
                                    "SET " & _
                                        "DS_HISTORICO = DS_HISTORICO + ' ' + DS_REFERENTE " & _
                                    "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " & _
                                    " AND (CD_HISTORICO IS NOT NULL) " & _
                                    " AND (DS_REFERENTE IS NOT NULL) " & _
                                    " AND ((SELECT X_COMPLEMENTO " & _
                                            " FROM DBO.TBL_CONTABIL_HISTORICO " & _
                                            " WHERE (CD_HISTORICO = DBO.TMP_RAZAO_CONTABIL.CD_HISTORICO)) = 1)")
            '
            '
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_RAZAO_CONTABIL " & _
                                                    "SET " & _
                                                        "DS_HISTORICO = DS_HISTORICO + ' ' + NR_DOCUMENTO " & _
                                                    "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " & _
                                                      "AND (CD_HISTORICO IS NOT NULL) " & _
                                                      "AND (NR_DOCUMENTO IS NOT NULL) " & _
                                                      "AND ((SELECT X_DOCUMENTO " & _
                                                                 "FROM DBO.TBL_CONTABIL_HISTORICO " & _
                                                                "WHERE (CD_HISTORICO = DBO.TMP_RAZAO_CONTABIL.CD_HISTORICO)) = 1)")
            '
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_RAZAO_CONTABIL " & _
                                                    "SET " & _
                                                        "DS_HISTORICO = DS_HISTORICO + ' ' + CONVERT(CHAR(9), NR_CHEQUE) " & _
                                                    "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " & _
                                                      "AND (CD_HISTORICO IS NOT NULL) " & _
                                                      "AND (NR_CHEQUE    IS NOT NULL) " & _
                                                      "AND ((SELECT X_CHEQUE " & _
                                                                 "FROM DBO.TBL_CONTABIL_HISTORICO " & _
                                                                "WHERE (CD_HISTORICO = DBO.TMP_RAZAO_CONTABIL.CD_HISTORICO)) = 1)")
            '
            '
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_RAZAO_CONTABIL " & _
                                                    "SET " & _
                                                        "DS_HISTORICO = DS_HISTORICO + ' PARC. ' + CONVERT(CHAR(2), NR_PARCELA) + '/' + CONVERT(CHAR(2), NR_PARCELAS) " & _
                                                  " WHERE (CD_USUARIO = " & Codigo_Usuario & ") " & _
                                                      "AND (CD_HISTORICO IS NOT NULL) " & _
                                                      "AND (NR_PARCELA > 0) " & _
                                                      "AND (NR_DOCUMENTO IS NOT NULL) " & _
                                                      "AND ((SELECT X_PARCELA " & _
                                                                 "FROM DBO.TBL_CONTABIL_HISTORICO " & _
                                                                "WHERE (CD_HISTORICO = DBO.TMP_RAZAO_CONTABIL.CD_HISTORICO)) = 1)")
            '
            '
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_RAZAO_CONTABIL " & _
                                  "SET " & _
                                      "DS_HISTORICO = DS_HISTORICO + ' ' + DS_ENTIDADE " & _
                                  "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " & _
                                  "AND (CD_HISTORICO IS NOT NULL) " & _
                                  "AND (DS_ENTIDADE IS NOT NULL) " & _
                                  "AND ((SELECT X_ENTIDADE " & _
                                             "FROM DBO.TBL_CONTABIL_HISTORICO " & _
                                              "WHERE (CD_HISTORICO = DBO.TMP_RAZAO_CONTABIL.CD_HISTORICO)) = 1)")
            '
            wFiltro = String.Empty
            '
            Dim wDs_Empresa As String
            Dim wDs_Filial As String
            Dim wCd_Entidade As String
            Dim wDs_Entidade As String
            Dim wDs_Logradouro As String
            Dim wCd_Conta_Contabil As String
            Dim wDs_Conta_Contabil As String
            Dim wCd_Centro_Custo As String
            Dim wDs_Centro_Custo As String
            '
            wDs_Empresa = String.Empty
            wDs_Filial = String.Empty
            wCd_Entidade = String.Empty
            wDs_Entidade = String.Empty
            wDs_Logradouro = String.Empty
            wCd_Conta_Contabil = String.Empty
            wDs_Conta_Contabil = String.Empty
            wCd_Centro_Custo = String.Empty
            wDs_Centro_Custo = String.Empty
            ' Loading_Fim runs first, and Relatorio is reached only after every balance and
            ' history update has finished.
            Call Loading_Fim(False)
            Relatorio()
            '
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The error text passed on is the exception message plus the method name, along with
            ' the form name.
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name,
                             Nothing)
        End Try
    End Sub
    '**********************************************************************************
    '   Function   : Lancamentos_Contabeis
    '   Descrição  : Função que irá Popular a tabela Temporária dos lançamentos Contábeis
    '   Parâmetros : Nenhum
    '   Retorno    : Nenhum
    '**********************************************************************************
    Private Sub Lancamentos_Contabeis()
        Try
            Dim wFiltro As String
            '
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' The status is set before validation, so it still shows this text if validation stops
            ' the method.
            Application.DoEvents()
            '
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            '
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            '
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                ' The same range rule as in Razao applies: the comparison runs only when both
                ' dates parse, and a reversed range flags the initial-date field.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            '
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '
            '
            Call Loading_Inicia(False)
            '
            wFiltro = ""
            ' The wait cursor stays on through the insert and is set back to Default once the temp
            ' table is filled.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            '
            wFiltro = "(CD_LANCAMENTO > 0)"
            ' The base clause CD_LANCAMENTO > 0 always exists, so every optional filter can safely
            ' begin with AND. The date range uses the same yyyy-MM-dd text with style 102 as the
            ' ledger path.
            wFiltro = wFiltro & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) " & _
                                        "AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            '
            If Trim(ed_Empresa.Text) <> "" Then
                wFiltro = wFiltro & Monta_Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
            End If
            '
            If Trim(ed_Filial.Text) <> "" Then
                wFiltro = wFiltro & Monta_Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
            End If
            '
            If Trim(txt_Conta_Credito.Text) <> "" Then
                ' Credit and debit account filters are combined with AND. If both are filled, an
                ' entry must match a code in each list.
                wFiltro = wFiltro & Monta_Filtro_Codigos("CD_CONTA_CREDITO", txt_Conta_Credito.Text)
            End If
            '
            If Trim(txt_Conta_Debito.Text) <> "" Then
                wFiltro = wFiltro & Monta_Filtro_Codigos("CD_CONTA_DEBITO", txt_Conta_Debito.Text)
            End If
            '
            If Trim(txt_Historico.Text) <> "" Then
                ' History codes filter CD_HISTORICO directly here. The ledger path has no such
                ' filter.
                wFiltro = wFiltro & Monta_Filtro_Codigos("CD_HISTORICO", txt_Historico.Text)
            End If
            '
            If Trim(txt_Entidade.Text) <> "" Then
                wFiltro = wFiltro & Monta_Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text)
            End If
            '
            '
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' Only this user's rows are deleted before the insert, so other users' data in the
            ' shared temp table is untouched.
            Application.DoEvents()
            '
            '
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTABIL_LANCAMENTOS_CTB " & _
                                      "WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            '
            '
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Lançamentos Contábeis."
            ' DISTINCT drops source rows whose selected columns are all equal. Because of
            ' DISTINCT, DT_ATUALIZACAO must stay in the select list, or SQL Server rejects the
            ' ORDER BY. In INSERT...SELECT, ORDER BY only sets the order in which rows are
            ' inserted; it does not fix the order later reads return.
            Application.DoEvents()
            '
            '
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTABIL_LANCAMENTOS_CTB " & _
                                                   "(CD_USUARIO, " & _
                                                    "CD_LANCAMENTO, " & _
                                                    "CD_FILIAL, " & _
                                                    "CD_EMPRESA, " & _
                                                    "CD_ORIGEM, " & _
                                                    "CD_CONTA_CREDITO, " & _
                                                    "CD_CONTA_DEBITO, " & _
                                                    "DS_CONTA_CREDITO, " & _
                                                    "DS_CONTA_DEBITO, " & _
                                                    "CD_ENTIDADE, " & _
                                                    "DT_LANCAMENTO, " & _
                                                    "DS_TEXTO, " & _
                                                    "DS_COMPLEMENTO, " & _
                                                    "NR_DOCUMENTO, " & _
                                                    "NR_PARCELA, " & _
                                                    "CD_ITEM_PARCELA, " & _
                                                    "VL_LANCAMENTO, " & _
                                                    "DT_ATUALIZACAO) " & _
                                        "SELECT DISTINCT" & _
                                                        vbTab & vbTab & "                   " & Codigo_Usuario & ", " & _
                                                        "CD_LANCAMENTO, " & _
                                                        "CD_FILIAL, " & _
                                                        "CD_EMPRESA, " & _
                                                        "CD_ORIGEM, " & _
                                                        "CD_CONTA_CREDITO, " & _
                                                        "CD_CONTA_DEBITO, " & _
                                                        "DS_CONTA_CREDITO, " & _
                                                        "DS_CONTA_DEBITO, " & _
                                                        "CD_ENTIDADE, " & _
                                                        "DT_LANCAMENTO, " & _
                                                        "DS_TEXTO, " & _
                                                        "DS_COMPLEMENTO, " & _
                                                        "NR_DOCUMENTO, " & _
                                                        "NR_PARCELA, " & _
                                                        "CD_ITEM_PARCELA, " & _
                                                        "VL_LANCAMENTO, " & _
                                                        "DT_ATUALIZACAO " & _
                                        "FROM DBO.SRE_CONTABIL_LANCAMENTOS_CTB " & _
                                        "WHERE (" & wFiltro & ") " & _
                                        "ORDER BY DT_ATUALIZACAO ASC")
            '
            wFiltro = String.Empty
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ' After this, Busca_RecordCount decides whether any rows exist for this user. If not,
            ' the method returns without calling Relatorio.
            Call Loading_Fim(False)
            '
            If Not Busca_RecordCount("TMP_CONTABIL_LANCAMENTOS_CTB", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub
            '
            Call Relatorio()
            '
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' As in Razao, errors go to Trata_Erros with the method and form names.
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name,
                             Nothing)
        End Try
    End Sub
    '**********************************************************************************
    '   Function   : Monta_Filtro_Codigos
    '   Descrição  : Monta o filtro de uma lista de códigos separados por ";"
    '   Parâmetros : wCampo - Coluna filtrada; wCodigos - Lista de códigos
    '   Retorno    : Trecho do filtro
    '**********************************************************************************
    Private Function Monta_Filtro_Codigos(ByVal wCampo As String, ByVal wCodigos As String) As String
        ' The list is split on ';' and each piece is normalized or replaced by NULL, then joined
        ' into one OR group. For example, CD_EMPRESA with '10; 020;x' gives ' AND (CD_EMPRESA = 10
        ' OR CD_EMPRESA = 20 OR CD_EMPRESA = NULL)'.
        Dim wLista As New List(Of String)
        ' Decimal holds codes of up to 28 digits. A longer or out-of-range piece fails TryParse
        ' and becomes NULL.
        Dim wValor As Decimal
        '
        For Each wCodigo As String In Split(wCodigos, ";")
            ' NumberStyles.Integer accepts only digits with optional leading and trailing
            ' whitespace and a leading sign, read with invariant culture. Decimal points,
            ' thousands separators and letters all fail.
            If Decimal.TryParse(wCodigo, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, wValor) Then
                ' Reformatting through ToString removes whitespace and leading zeros, so ' 020'
                ' becomes 20. Only digits and a possible minus sign reach the SQL text.
                wLista.Add(wValor.ToString(System.Globalization.CultureInfo.InvariantCulture))
            Else
                ' Empty pieces, such as those from a trailing ';', and non-numeric pieces become
                ' NULL. Under the usual ANSI_NULLS setting, 'column = NULL' never matches, so such
                ' pieces add no rows. A list with no valid codes matches nothing, which empties
                ' the result.
                wLista.Add("NULL")
            End If
        Next
        '
        Return " AND (" & wCampo & " = " & String.Join(" OR " & wCampo & " = ", wLista) & ")"
    End Function
End Class
