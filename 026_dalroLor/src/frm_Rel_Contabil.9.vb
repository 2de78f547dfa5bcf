' Builds the prior-balance figures for the trial balance in per-user work tables, reading
' TMP_BALANCETE_SALDO_ANTERIOR and writing into TMP_BALANCETE. The single method runs a fixed
' chain of steps over one ADO connection: optionally add synthetic accounts from the chart of
' accounts, total debits and credits, copy accounts missing from TMP_BALANCETE, compute each prior
' balance by account nature, roll analytic balances up into synthetic accounts, and spread each
' account's latest posting date. Every query and statement is filtered by CD_USUARIO =
' Codigo_Usuario, so other users' rows are left alone. Later steps read values that earlier steps
' wrote, so the order matters. Progress goes to frm_Principal's status bar, and any exception is
' passed to Trata_Erros.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Runtime.CompilerServices
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reuses one recordset for each step, closing it before the next query opens. rs_Cadastro is
    ''' used only for the chart-of-accounts lookups in the synthetic-account step.
    ''' </summary>
    Private Sub Balancete_Saldo_Anterior()
        Dim rs As New Recordset
        Dim rs_Cadastro As New Recordset
        Try

            Dim sCmdSql As String : sCmdSql = ""

            ' A client-side cursor fills RecordCount, which the If RecordCount > 0 checks rely on.
            ' It also loads the lookup rows before the INSERT loop starts writing.
            rs_Cadastro.ActiveConnection = ConexaoBd.CnBanco : rs_Cadastro.CursorLocation = CursorLocationEnum.adUseClient

            Call Loading_Inicia(False)

            Dim wsql_Empresa As String : wsql_Empresa = ""

            ' Base filter for the chart-of-accounts lookup. Company codes, if any, are ANDed onto
            ' it.
            wsql_Empresa = "(CD_CONTA > 0)"

            ' ed_Empresa holds company codes separated by semicolons. Each code goes through CLng,
            ' so a blank or non-numeric part throws and ends up in the Catch.
            If Not Trim(ed_Empresa.Text) = "" Then

                Dim wEmpresas As New List(Of String)

                For Each wEmpresa As String In ed_Empresa.Text.Split(";"c)
                    wEmpresas.Add(CLng(wEmpresa).ToString)
                Next

                ' Example: "1;3" gives "(CD_CONTA > 0) AND (CD_EMPRESA = 1 OR CD_EMPRESA = 3)".
                ' The parentheses keep the OR inside the company test.
                wsql_Empresa = wsql_Empresa & " AND (CD_EMPRESA = " & String.Join(" OR CD_EMPRESA = ", wEmpresas) & ")"

            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados - Saldo Anterior."
            Cursor.Current = Cursors.WaitCursor
            ' DoEvents lets the form repaint the status text and cursor before the long database
            ' work blocks the UI thread.
            Application.DoEvents()

            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Synthetic accounts are added only when account codes are typed in
                ' txt_Conta_Contabil. Those codes, parsed with CLng like the company codes, are
                ' left out of the rows that decide which classification groups to look up.
                If Not String.IsNullOrEmpty(txt_Conta_Contabil.Text) Then

                    Dim wContas As New List(Of String)

                    For Each wConta As String In txt_Conta_Contabil.Text.Split(";"c)
                        wContas.Add(CLng(wConta).ToString)
                    Next

                    sCmdSql = String.Format("SELECT CD_CONTA_CTB, DS_CLASSIFICACAO FROM DBO.TMP_BALANCETE_SALDO_ANTERIOR WHERE CD_USUARIO = {0} AND CD_CONTA_CTB NOT IN ({1}) GROUP BY CD_CONTA_CTB, DS_CLASSIFICACAO ORDER BY DS_CLASSIFICACAO", Codigo_Usuario, String.Join(",", wContas))

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sCmdSql)

                    sCmdSql = String.Empty

                    ' Holds the classification that last triggered a lookup. Because it starts
                    ' empty, the first row always differs and triggers one.
                    Dim wClassificacao As String = ""

                    If .RecordCount > 0 Then

                        Cursor.Current = Cursors.WaitCursor

                        Do While Not .EOF

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Contas Sintéticas - Saldo Anterior."
                            Application.DoEvents()

                            ' Rows are sorted by DS_CLASSIFICACAO, so comparing only the first
                            ' character runs one chart-of-accounts lookup per leading character.
                            ' Example: "1.1.01" and "1.2.05" share "1" and cause a single lookup.
                            If Not Mid(wClassificacao, 1, 1) = Mid(.Fields("DS_CLASSIFICACAO").Value, 1, 1) Then

                                wClassificacao = .Fields("DS_CLASSIFICACAO").Value

                                With rs_Cadastro

                                    ' Fetches synthetic accounts (X_TIPO = 1) of the chosen
                                    ' companies whose classification starts with the current
                                    ' leading character.
                                    sCmdSql = "SELECT CD_CONTA, DS_CONTA, DS_CLASSIFICACAO, NR_NATUREZA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE " & wsql_Empresa & " AND DS_CLASSIFICACAO LIKE '" & Mid(wClassificacao, 1, 1) & "%' AND X_TIPO = 1"

                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Cadastro, sCmdSql)

                                    sCmdSql = String.Empty

                                    If .RecordCount > 0 Then

                                        Cursor.Current = Cursors.WaitCursor

                                        Do While Not .EOF

                                            frm_Principal.st_Status.Text = "Aguarde... Gravando Contas Sintéticas " & .Fields("CD_CONTA").Value & "  - Saldo Anterior."
                                            Application.DoEvents()

                                            ' Each synthetic account is inserted as X_TIPO 1 with
                                            ' no debit or credit. Quotes in the account name are
                                            ' doubled so the SQL literal stays valid.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_BALANCETE_SALDO_ANTERIOR (" & _
                                                               "  CD_USUARIO," & _
                                                               "                CD_CONTA_CTB," & _
                                                               "                       DS_CONTA_CTB," & _
                                                               "                  X_TIPO," & _
                                                               "  DS_CLASSIFICACAO," & _
                                                               "                            NR_NATUREZA)" & _
                                                               "VALUES" & _
                                                               "                                       (" & Codigo_Usuario & ", " & _
                                                                                      .Fields("CD_CONTA").Value & ", " & _
                                                               "'" & Replace(.Fields("DS_CONTA").Value & "", "'", "''") & "', " & _
                                                               "1, " & _
                                                               "'" & .Fields("DS_CLASSIFICACAO").Value & "', " & _
                                                               "'" & .Fields("NR_NATUREZA").Value & "')")

                                            .MoveNext()

                                        Loop

                                    End If

                                    ' Closes rs_Cadastro so the next group's lookup can reopen it.
                                    .Close()

                                End With

                            End If

                            .MoveNext()

                        Loop

                    End If

                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Dados - Saldo Anterior."
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                ' State 1 is adStateOpen. The recordset may still be closed here when the
                ' synthetic-account branch was skipped.
                If .State = 1 Then
                    .Close()
                End If

                ' Lists every distinct account and classification pair for this user, including
                ' synthetic rows added above.
                sCmdSql = "SELECT CD_CONTA_CTB, DS_CLASSIFICACAO FROM DBO.TMP_BALANCETE_SALDO_ANTERIOR WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_CONTA_CTB, DS_CLASSIFICACAO ORDER BY DS_CLASSIFICACAO"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sCmdSql)

                sCmdSql = String.Empty

                If .RecordCount > 0 Then

                    Dim wsql As String = ""

                    Cursor.Current = Cursors.WaitCursor

                    Do While Not .EOF

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Script Saldo das Contas - Saldo Anterior."
                        Application.DoEvents()

                        ' The UPDATEs are collected into one script, separated by vbCrLf, and sent
                        ' in a single Execute. The subquery sums VL_DEBITO over rows with the same
                        ' account code whose classification starts with this row's classification.
                        ' The result is written only to the rows whose classification matches
                        ' exactly.
                        wsql = wsql & "UPDATE DBO.TMP_BALANCETE_SALDO_ANTERIOR" & _
                                      " SET VL_DEBITO  = (SELECT ISNULL(SUM(VL_DEBITO), 0)  AS VL_DEBITO " & _
                                      " FROM DBO.TMP_BALANCETE_SALDO_ANTERIOR WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_CLASSIFICACAO LIKE '" & .Fields("DS_CLASSIFICACAO").Value & "%' AND CD_CONTA_CTB = " & .Fields("CD_CONTA_CTB").Value & ")" & _
                                      " WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_CLASSIFICACAO  = '" & .Fields("DS_CLASSIFICACAO").Value & "' AND CD_CONTA_CTB = " & .Fields("CD_CONTA_CTB").Value & vbCrLf

                        ' Same rule as the debit statement, applied to VL_CREDITO.
                        wsql = wsql & "UPDATE DBO.TMP_BALANCETE_SALDO_ANTERIOR" & _
                                      " SET VL_CREDITO = (SELECT ISNULL(SUM(VL_CREDITO), 0) AS VL_CREDITO" & _
                                      " FROM DBO.TMP_BALANCETE_SALDO_ANTERIOR WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_CLASSIFICACAO LIKE '" & .Fields("DS_CLASSIFICACAO").Value & "%' AND CD_CONTA_CTB = " & .Fields("CD_CONTA_CTB").Value & ")" & _
                                      " WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_CLASSIFICACAO  = '" & .Fields("DS_CLASSIFICACAO").Value & "' AND CD_CONTA_CTB = " & .Fields("CD_CONTA_CTB").Value & vbCrLf

                        .MoveNext()

                    Loop

                    ' No statement is sent when the loop built no text.
                    If Not Trim(wsql) = "" Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Saldo das Contas - Saldo Anterior."
                        Cursor.Current = Cursors.WaitCursor
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute(wsql)

                    End If

                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Contas sem Movimento - Saldo Anterior."
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                If .State = 1 Then
                    .Close()
                End If

                ' Finds accounts that have prior-period rows but no row in TMP_BALANCETE for this
                ' user. Copying them in lets them still show a prior balance.
                sCmdSql = "SELECT CD_CONTA_CTB, DS_CONTA_CTB, X_TIPO, NR_NATUREZA, DS_CLASSIFICACAO, CD_EMPRESA" & _
                        " FROM DBO.TMP_BALANCETE_SALDO_ANTERIOR" & _
                        " WHERE CD_CONTA_CTB NOT IN(SELECT CD_CONTA_CTB FROM DBO.TMP_BALANCETE WHERE CD_USUARIO = " & Codigo_Usuario & ") AND CD_USUARIO = " & Codigo_Usuario & _
                        " GROUP BY CD_CONTA_CTB, DS_CONTA_CTB, X_TIPO, NR_NATUREZA, DS_CLASSIFICACAO, CD_EMPRESA" & _
                        " ORDER BY CD_CONTA_CTB"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sCmdSql)

                sCmdSql = String.Empty

                If .RecordCount > 0 Then

                    Cursor.Current = Cursors.WaitCursor

                    Do While Not .EOF

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Contas sem Movimento - Saldo Anterior."
                        Application.DoEvents()

                        ' X_TIPO is written as a quoted literal. CD_EMPRESA is concatenated
                        ' unquoted, as a numeric value.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_BALANCETE (" & _
                                           "  CD_USUARIO," & _
                                           "                CD_CONTA_CTB," & _
                                           "                           DS_CONTA_CTB," & _
                                           "                            X_TIPO," & _
                                           "                            DS_CLASSIFICACAO," & _
                                           "                            NR_NATUREZA" & _
                                           "                   , CD_EMPRESA)" & _
                                           "VALUES" & _
                                           "                        (" & Codigo_Usuario & ", " & _
                                                  .Fields("CD_CONTA_CTB").Value & ", " & _
                                           "'" & Replace(.Fields("DS_CONTA_CTB").Value & "", "'", "''") & "', " & _
                                           "'" & .Fields("X_TIPO").Value & "', " & _
                                           "'" & .Fields("DS_CLASSIFICACAO").Value & "', " & _
                                           "'" & .Fields("NR_NATUREZA").Value & "', " & _
                                           .Fields("CD_EMPRESA").Value & ")")

                        .MoveNext()

                    Loop

                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Saldo Anterior Balancete - Saldo Anterior."
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                If .State = 1 Then
                    .Close()
                End If

                ' Reads the debit and credit totals written by the UPDATE script above, so this
                ' step must run after it.
                sCmdSql = "SELECT CD_CONTA_CTB, VL_DEBITO, VL_CREDITO, DS_CLASSIFICACAO, NR_NATUREZA" & _
                        " FROM DBO.TMP_BALANCETE_SALDO_ANTERIOR" & _
                        " WHERE CD_USUARIO = " & Codigo_Usuario & _
                        " GROUP BY CD_CONTA_CTB, VL_DEBITO, VL_CREDITO, DS_CLASSIFICACAO, NR_NATUREZA" & _
                        " ORDER BY DS_CLASSIFICACAO"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sCmdSql)

                sCmdSql = String.Empty

                If .RecordCount > 0 Then

                    Dim wsql As String = ""

                    Cursor.Current = Cursors.WaitCursor

                    Do While Not .EOF

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Script Saldo Anterior Balancete."
                        Application.DoEvents()

                        ' Rows with no nature get no UPDATE, so their VL_SALDO_ANTERIOR stays as
                        ' it was in TMP_BALANCETE.
                        If Not IsDBNull(.Fields("NR_NATUREZA").Value) Then

                            ' For nature "D", balance = debit − credit. For any other nature,
                            ' balance = credit − debit.
                            If .Fields("NR_NATUREZA").Value = "D" Then

                                ' The Double is turned into text in the current culture, and
                                ' Replace swaps a comma decimal separator for a period so SQL
                                ' reads it as a number. Example: debit 1500.5 and credit 200 give
                                ' 1300.5. Under a comma-decimal culture that prints "1300,5" and
                                ' is sent as 1300.5.
                                wsql = wsql & "UPDATE DBO.TMP_BALANCETE SET VL_SALDO_ANTERIOR = " & Replace((CDbl(rs.Fields("VL_DEBITO").Value) - CDbl(rs.Fields("VL_CREDITO").Value)), ",", ".") & _
                                              " WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_CONTA_CTB = " & .Fields("CD_CONTA_CTB").Value & vbCrLf

                            Else

                                ' Credit-nature branch. Example: credit 800 and debit 950 give
                                ' −150, so a negative balance is sent as is.
                                wsql = wsql & "UPDATE DBO.TMP_BALANCETE SET VL_SALDO_ANTERIOR = " & Replace((CDbl(rs.Fields("VL_CREDITO").Value) - CDbl(rs.Fields("VL_DEBITO").Value)), ",", ".") & _
                                              " WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_CONTA_CTB = " & .Fields("CD_CONTA_CTB").Value & vbCrLf

                            End If

                        End If

                        .MoveNext()

                    Loop

                    If Not Trim(wsql) = "" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Saldo Anterior."
                        Cursor.Current = Cursors.WaitCursor
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute(wsql)

                    End If

                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Saldo Anterior - Sintéticas."
                Cursor.Current = Cursors.WaitCursor

                If .State = 1 Then
                    .Close()
                End If

                ' Synthetic rows are processed after the analytic balances have been written,
                ' because their totals are built from those values.
                sCmdSql = "SELECT CD_CONTA_CTB, DS_CLASSIFICACAO, X_TIPO, VL_SALDO_ANTERIOR" & _
                        " FROM DBO.TMP_BALANCETE" & _
                        " WHERE CD_USUARIO = " & Codigo_Usuario & " AND X_TIPO = 1" & _
                        " GROUP BY CD_CONTA_CTB, DS_CLASSIFICACAO, X_TIPO, VL_SALDO_ANTERIOR" & _
                        " ORDER BY DS_CLASSIFICACAO"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sCmdSql)

                sCmdSql = String.Empty

                If .RecordCount > 0 Then

                    Dim wDsClassificacao As String = ""

                    Cursor.Current = Cursors.WaitCursor

                    Do While Not .EOF

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Saldo Anterior - Sintéticas."
                        Application.DoEvents()

                        ' Trimmed and quote-doubled so it can be embedded safely in both the LIKE
                        ' pattern and the equality test.
                        wDsClassificacao = .Fields("DS_CLASSIFICACAO").Value.ToString.Trim.Replace("'", "''")

                        ' Sets the prior balance to the sum over analytic rows (X_TIPO = 0) whose
                        ' classification starts with this one but is not equal to it. Example:
                        ' "1.1" sums "1.1.01" and "1.1.02". Each synthetic row runs its own
                        ' Execute rather than joining a batch.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_BALANCETE" & _
                                           " SET VL_SALDO_ANTERIOR = " & _
                                           "(SELECT ISNULL(SUM(VL_SALDO_ANTERIOR), 0) FROM DBO.TMP_BALANCETE WHERE CD_USUARIO = " & Codigo_Usuario & " AND X_TIPO = 0 AND DS_CLASSIFICACAO LIKE '" & wDsClassificacao & "%' AND DS_CLASSIFICACAO <> '" & wDsClassificacao & "')" & _
                                           " WHERE DS_CLASSIFICACAO = '" & wDsClassificacao & "' AND (CD_USUARIO = " & Codigo_Usuario & ")")

                        .MoveNext()

                    Loop

                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Data Último Movimento - Saldo Anterior."
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                If .State = 1 Then
                    .Close()
                End If

                ' Takes the latest posting date per account across all of this user's
                ' TMP_BALANCETE rows.
                sCmdSql = "SELECT CD_CONTA_CTB, MAX(DT_ULTIMO_LANCAMENTO) AS DT_ULTIMO_LANCAMENTO" & _
                        " FROM DBO.TMP_BALANCETE" & _
                        " WHERE CD_USUARIO = " & Codigo_Usuario & _
                        " GROUP BY CD_CONTA_CTB"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sCmdSql)

                sCmdSql = String.Empty

                If .RecordCount > 0 Then

                    Dim wsql As String = ""

                    Cursor.Current = Cursors.WaitCursor

                    Do While Not .EOF

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Script Data Último Movimento - Saldo Anterior."
                        Application.DoEvents()

                        ' Accounts with no posting date produce no UPDATE.
                        If Not IsDBNull(.Fields("DT_ULTIMO_LANCAMENTO").Value) Then

                            ' Writes the maximum date to every row of the account. Formatting as
                            ' yyyy-MM-dd keeps the literal independent of the client's date
                            ' culture.
                            wsql = wsql & "UPDATE DBO.TMP_BALANCETE SET DT_ULTIMO_LANCAMENTO = CONVERT(DATETIME, '" & Format(CDate(.Fields("DT_ULTIMO_LANCAMENTO").Value), "yyyy-MM-dd") & "', 102)" & _
                                          " WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_CONTA_CTB = " & .Fields("CD_CONTA_CTB").Value & vbCrLf

                        End If

                        .MoveNext()

                    Loop

                    If Not Trim(wsql) = "" Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Data Último Movimento - Saldo Anterior."
                        Cursor.Current = Cursors.WaitCursor
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute(wsql)

                    End If

                End If

                ' Reached only when no step threw, so this Close is skipped on error. The Finally
                ' block handles cleanup in every case.
                .Close()

                rs = Nothing

            End With

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Adds the method name to the error text passed to Trata_Erros. No exception is raised
            ' further, so callers continue after a failed step.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Runs on both success and failure. On the success path rs was already set to Nothing
            ' at this point.
            Fechar_Recordset(rs)
            Fechar_Recordset(rs_Cadastro)
        End Try

    End Sub

End Class
