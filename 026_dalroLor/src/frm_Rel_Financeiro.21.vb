' Builds the bank statement report for this form from a date range and optional code filters.
' Extrato_Bancario checks the dates through the main form's error provider and stops if any field
' is flagged. It then builds a SQL WHERE clause from the dates and from the company, branch and
' account code lists, which Filtro_Codigos turns into OR conditions. It clears the current user's
' rows from a temporary table, copies the matching rows from the selection view into it under the
' user's code, and calls Relatorio only when that table holds rows for the user.
Imports ADODB

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

#Region "REGRAS"
    Private Sub Extrato_Bancario()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status bar repaint before the slower steps that follow, since the
            ' work runs on the UI thread.
            Application.DoEvents()

            If IsDate(txt_DtInicial.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtFinal.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The order is checked only when both texts parse as dates, so CDate cannot throw
            ' here; the error is attached to the initial date field.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Every check above only marks controls, so this single test decides whether to stop;
            ' focus then moves to the first flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Loading_Inicia(False)

            ' Starts with an always-true condition so each later part can be appended with a plain
            ' " AND ".
            Dim Filtro As String = "(CD_EXTRATO_BANCARIO > 0)"

            ' Both dates are formatted as yyyy-MM-dd and converted with style 102, so the server
            ' reads them the same way whatever the client's locale; BETWEEN includes both ends.
            Filtro = Filtro & " AND " & _
                     "(DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                     "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            If Trim(ed_Empresa.Text) <> "" Then
                Filtro = Filtro & " AND " & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Filtro = Filtro & " AND " & Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
            End If

            If Trim(txt_Conta_Corrente.Text) <> "" Then
                Filtro = Filtro & " AND " & Filtro_Codigos("CD_CONTA_CORRENTE", txt_Conta_Corrente.Text)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Rows are keyed by CD_USUARIO, so clearing only this user's rows leaves other users'
            ' report data untouched.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_EXTRATO_BANCARIO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
            Application.DoEvents()

            ' The user code is written into each copied row as a literal, and the SELECT columns
            ' must stay in the same order as the INSERT list.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_EXTRATO_BANCARIO(CD_USUARIO,          " & _
                                                                            "CD_EXTRATO_BANCARIO, " & _
                                                                            "CD_EMPRESA, " & _
                                                                            "CD_FILIAL, " & _
                                                                            "CD_CONTA_CORRENTE, " & _
                                                                            "DT_LANCAMENTO, " & _
                                                                            "NR_SEQUENCIA, " & _
                                                                            "NR_DOCUMENTO, " & _
                                                                            "NR_IDENTIFICADOR, " & _
                                                                            "DS_BANCARIA, " & _
                                                                            "X_LANCAMENTO_CONCILIADO, " & _
                                                                            "VL_LANCAMENTO, " & _
                                                                            "DS_NATUREZA_OPERACAO, " & _
                                                                            "X_IMPORTADO) " & _
                            "SELECT " & vbTab & "                      " & vbTab & vbTab & "     " & Codigo_Usuario & " , " & _
                                   "CD_EXTRATO_BANCARIO, " & _
                                   "CD_EMPRESA, " & _
                                   "CD_FILIAL, " & _
                                   "CD_CONTA_CORRENTE, " & _
                                   "DT_LANCAMENTO, " & _
                                   "NR_SEQUENCIA, " & _
                                   "NR_DOCUMENTO, " & _
                                   "NR_IDENTIFICADOR, " & _
                                   "DS_BANCARIA, " & _
                                   "X_LANCAMENTO_CONCILIADO, " & _
                                   "VL_LANCAMENTO, " & _
                                   "DS_NATUREZA_OPERACAO, " & _
                                   "X_IMPORTADO " & _
                            "FROM DBO.SEL_FINANCEIRO_EXTRATO_BANCARIO " & _
                            "WHERE (" & Filtro & ")")

            Filtro = String.Empty

            Call Loading_Fim(False)

            ' When this returns False for the user's rows, the report is not opened.
            If Busca_RecordCount("TMP_FINANCEIRO_EXTRATO_BANCARIO", "CD_USUARIO = " & Codigo_Usuario) = False Then
                Exit Sub
            End If

            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            ' The method name is added to the message so the logged error shows which step failed.
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function Filtro_Codigos(ByVal Coluna As String, ByVal Codigos As String) As String
        Dim Lista As New List(Of String)
        ' Codes are split on semicolons and each piece is trimmed and parsed as Long, so a
        ' non-numeric or empty piece throws and the caller's Catch reports it.
        For Each Codigo As String In Split(Codigos, ";")
            Lista.Add(Long.Parse(Trim(Codigo)).ToString())
        Next
        ' Example: ("CD_EMPRESA", "1; 2") gives "(CD_EMPRESA = 1 OR CD_EMPRESA = 2)", and a single
        ' code gives "(CD_EMPRESA = 1)".
        Return "(" & Coluna & " = " & String.Join(" OR " & Coluna & " = ", Lista) & ")"
    End Function
#End Region

End Class
