' Moves the payment date of the selected receivable or payable settlements to the date typed in
' txt_Para. AtualizarBaixasCPCR walks the grid rows ticked in X_ATUALIZAR. For each row it updates
' the settlement, its accounting entries and its cost-center entries inside one ADO transaction on
' ConexaoBd.CnBanco. ExecutarComCompetencia binds the new MM/yyyy competence as a parameter. After
' each commit, GravarLogAlteracao writes the old and new dates through a separate SqlClient
' connection, so the log sits outside the transaction. The grid is reloaded only when every row
' succeeds.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

    Private Sub AtualizarBaixasCPCR()
#Disable Warning BC42105 ' A função não retorna um valor em todos os caminhos do código
#Disable Warning BC42105 ' A função não retorna um valor em todos os caminhos do código
        ' emTransacao is true only between BeginTrans and CommitTrans, so the Catch rolls back
        ' only when a row's transaction is actually open.
        Dim emTransacao As Boolean = False
        Try

            ' Commits a pending cell edit, so a checkbox ticked just before this action already
            ' reads True in X_ATUALIZAR.
            dgv_Pesquisa.EndEdit()

            Dim dt_Shadow As Date                ' Variável que receberá a data convertida do TextBox

            If txt_Para.Text = "" Then
                MsgBox("Informe uma nova data de baixa para os títulos selecionados", MsgBoxStyle.Information)
                txt_Para.Focus()
                Exit Sub
            Else
                ' The implicit conversion from text follows the current culture. Text that is not
                ' a date throws here, before any transaction opens, so the Catch reports it
                ' without a rollback.
                dt_Shadow = txt_Para.Text
            End If

            Dim qtdRegistros As Integer
            Dim aux As Integer

            ' Index 4 selects receivable settlements, and any other index falls to the payable
            ' branch. That branch issues the same three updates with the payable table and
            ' accounting origin 5 and cost origin 10, where receivables use 6 or 9 and 11.
            If cmb_Exibir.SelectedIndex = 4 Then ' Atualização das Contas a Receber em baixa.

                qtdRegistros = dgv_Pesquisa.RowCount

                For aux = 0 To qtdRegistros - 1

                    ' The statements for each row run in one transaction. If one fails, that row is
                    ' rolled back, the Catch stops the loop, earlier rows keep the new date and the
                    ' list is not reloaded.
                    If dgv_Pesquisa.Rows(aux).Cells("X_ATUALIZAR").Value = True Then
                        ' Each UPDATE embeds the new date in year, month, day order for CONVERT
                        ' style 102, so 15 March 2024 becomes 2024/03/15. The cost-center update
                        ' also receives the competence 03/2024 built from dt_Shadow.
                        ConexaoBd.CnBanco.BeginTrans()
                        emTransacao = True
                        ' Atualização da Baixa do Recebimento
                        Call ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS SET DT_PAGAMENTO = CONVERT(DATETIME, '{0}',102) , CD_USUARIOAT = {1} WHERE CD_LANCAMENTO = {2} AND CD_ID = {3}", Format(CDate(txt_Para.Text), "yyyy/MM/dd"), Codigo_Usuario, dgv_Pesquisa.Rows(aux).Cells("CD_LANCAMENTO").Value, dgv_Pesquisa.Rows(aux).Cells("_CD_ITEM").Value))
                        ' Atualiza os Lançamentos Contábeis
                        Call ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_CONTABIL_LANCAMENTOS_CTB SET DT_LANCAMENTO = CONVERT(DATETIME, '{0}',102), CD_USUARIOAT = {1} WHERE CD_LANCAMENTO = {2} AND (CD_ORIGEM = 6 OR CD_ORIGEM = 9)", Format(CDate(txt_Para.Text), "yyyy/MM/dd"), Codigo_Usuario, dgv_Pesquisa.Rows(aux).Cells("CD_LANCAMENTO").Value))
                        ' Atualiza os Lançamentos de Centro de Resultado
                        Call ExecutarComCompetencia(String.Format("UPDATE TBL_CUSTOS_DESDOBRADOS SET DT_LANCAMENTO = CONVERT(DATETIME, '{0}',102), DT_COMPETENCIA = ?, CD_USUARIOAT = {1} WHERE CD_LANCAMENTO = {2} AND CD_ORIGEM = 11", Format(CDate(txt_Para.Text), "yyyy/MM/dd"), Codigo_Usuario, dgv_Pesquisa.Rows(aux).Cells("CD_LANCAMENTO").Value), Format(dt_Shadow, "MM/yyyy"))
                        ConexaoBd.CnBanco.CommitTrans()
                        emTransacao = False

                        ' Runs after the commit, passing the grid's previous date and the typed
                        ' text, keyed by _CD_ITEM. A logging failure cannot undo the committed
                        ' update.
                        Call GravarLogAlteracao(dgv_Pesquisa.Rows(aux).Cells("_CD_ITEM").Value, "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", dgv_Pesquisa.Rows(aux).Cells("_DT_PAGAMENTO").Value, txt_Para.Text)

                    End If

                Next

                ' Reloads the receivable list so the grid shows the new dates. It is reached only
                ' when the loop ends without an exception.
                Call ContasAReceberBaixas()

            Else ' Atualização das Contas a Pagar em Baixa

                qtdRegistros = dgv_Pesquisa.RowCount

                For aux = 0 To qtdRegistros - 1

                    If dgv_Pesquisa.Rows(aux).Cells("X_ATUALIZAR").Value = True Then
                        ' Same per-row transaction as the receivable branch, applied to the
                        ' payable settlement table.
                        ConexaoBd.CnBanco.BeginTrans()
                        emTransacao = True
                        ' Atualiza a Baixa
                        Call ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS SET DT_PAGAMENTO = CONVERT(DATETIME, '{0}',102), CD_USUARIOAT = {1} WHERE CD_LANCAMENTO = {2} AND CD_ID = {3}", Format(CDate(txt_Para.Text), "yyyy/MM/dd"), Codigo_Usuario, dgv_Pesquisa.Rows(aux).Cells("CD_LANCAMENTO").Value, dgv_Pesquisa.Rows(aux).Cells("_CD_ITEM").Value))
                        ' Atualiza os Lançamentos Contábeis
                        Call ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_CONTABIL_LANCAMENTOS_CTB SET DT_LANCAMENTO = CONVERT(DATETIME, '{0}',102), CD_USUARIOAT = {1} WHERE CD_LANCAMENTO = {2} AND CD_ORIGEM = 5", Format(CDate(txt_Para.Text), "yyyy/MM/dd"), Codigo_Usuario, dgv_Pesquisa.Rows(aux).Cells("CD_LANCAMENTO").Value))
                        ' Atualiza os Lançamentos de Centro de Resultado
                        Call ExecutarComCompetencia(String.Format("UPDATE TBL_CUSTOS_DESDOBRADOS SET DT_LANCAMENTO = CONVERT(DATETIME, '{0}',102), DT_COMPETENCIA = ?, CD_USUARIOAT = {1} WHERE CD_LANCAMENTO = {2} AND CD_ORIGEM = 10", Format(CDate(txt_Para.Text), "yyyy/MM/dd"), Codigo_Usuario, dgv_Pesquisa.Rows(aux).Cells("CD_LANCAMENTO").Value), Format(dt_Shadow, "MM/yyyy"))
                        ConexaoBd.CnBanco.CommitTrans()
                        emTransacao = False

                        Call GravarLogAlteracao(dgv_Pesquisa.Rows(aux).Cells("_CD_ITEM").Value, "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", dgv_Pesquisa.Rows(aux).Cells("_DT_PAGAMENTO").Value, txt_Para.Text)

                    End If

                Next

                ' Reloads the payable list. It is skipped when any row fails.
                Call ContasAPagarBaixas()

            End If

        Catch EX As Exception
            ' Errors raised before BeginTrans or after CommitTrans reach this point with no open
            ' transaction, so no rollback is attempted.
            If emTransacao Then
                ConexaoBd.CnBanco.RollbackTrans()
                emTransacao = False
            End If
            ' The error is reported with the method name and not rethrown, so the caller continues
            ' normally.
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
#Enable Warning BC42105 ' A função não retorna um valor em todos os caminhos do código
#Enable Warning BC42105 ' A função não retorna um valor em todos os caminhos do código
    End Sub

    ''' <summary>
    ''' The competence is bound to the single positional ? in sql, so the statement must contain
    ''' exactly one. The callers pass the new date as MM/yyyy, e.g. "03/2024".
    ''' </summary>
    Private Sub ExecutarComCompetencia(ByVal sql As String, ByVal competencia As String)
        ' The command uses the shared connection, so it runs inside whatever transaction the
        ' caller opened on CnBanco.
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = ConexaoBd.CnBanco
        cmd.CommandText = sql
        cmd.CommandType = CommandTypeEnum.adCmdText
        ' The size is at least 1, so an empty competence still yields a positive length for the
        ' adVarChar parameter.
        cmd.Parameters.Append(cmd.CreateParameter("DT_COMPETENCIA", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(competencia.Length, 1), competencia))
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' Writes one row to the log database describing a date change. dataAtual is the old date,
    ''' stored in DS_DADOS_ANTERIORES, and dataAtualizada is the new one, stored in DS_DADOS_ATUAIS.
    ''' </summary>
    Private Sub GravarLogAlteracao(ByVal idLancamento As Integer, ByVal tabela As String, ByVal dataAtual As String, ByVal dataAtualizada As String)
        Try
            ' The log uses its own connection string, independent of ConexaoBd.CnBanco and its
            ' transaction.
            Dim cn As New SqlClient.SqlConnection(StringConnAdoNetBancoLOG)
            Dim cd_formulario_form As Integer
            Dim cmdLog As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim strSqlLog As String = String.Empty

            cn.Open()

            ' Looks up this form's code by its fixed name, so renaming the form requires matching
            ' the TBL_FORMULARIOS entry.
            cd_formulario_form = retornarValorConsulta(Of Integer)("SELECT CD_FORMULARIO FROM TBL_FORMULARIOS WHERE DS_NOMEFORM = 'frm_Financeiro_Manutencao'", 0, False)

            ' The user, key and form code are concatenated as numbers, while the text values go
            ' through named parameters.
            strSqlLog = "INSERT INTO DBO.TBL_LOG " & _
                        "(    CD_USUARIO, " & _
                        "    CD_CHAVE_TABELA, " & _
                        "    CD_FORMULARIO, " & _
                        "    DS_FORMULARIO, " & _
                        "    DS_NOMEFORM, " & _
                        "    DS_DATABASE_LOG, " & _
                        "    DT_LOG, " & _
                        "    DS_CAMPO, " & _
                        "    DS_DADOS_ATUAIS, " & _
                        "    DS_DADOS_ANTERIORES, " & _
                        "    DS_TABELA, " & _
                        "    DS_LOGIN" & _
                        ")VALUES  (" & _
                         Codigo_Usuario & ", " & _
                         idLancamento & ", " & _
                         cd_formulario_form & ", " & _
                         "'frm_Financeiro_Manutencao', " & _
                         " 'Manutenção de Dados', " & _
                         "@DS_DATABASE_LOG, " & _
                         "GETDATE(), " & _
                         " 'Data Recebimento/Pagamento', " & _
                         " @DS_DADOS_ATUAIS, " & _
                         " @DS_DADOS_ANTERIORES, " & _
                         "  @DS_TABELA, " & _
                         "@DS_LOGIN)"

            cmdLog = New SqlClient.SqlCommand(strSqlLog, cn)
            ' Each If(..., String.Empty) turns a Nothing value into empty text, so every named
            ' parameter is supplied a value.
            cmdLog.Parameters.AddWithValue("@DS_DATABASE_LOG", If(ConexaoBd.CnBanco.DefaultDatabase, String.Empty))
            cmdLog.Parameters.AddWithValue("@DS_DADOS_ATUAIS", If(dataAtualizada, String.Empty))
            cmdLog.Parameters.AddWithValue("@DS_DADOS_ANTERIORES", If(dataAtual, String.Empty))
            cmdLog.Parameters.AddWithValue("@DS_TABELA", If(tabela, String.Empty))
            ' The login is read from the status text of the main form.
            cmdLog.Parameters.AddWithValue("@DS_LOGIN", If(frm_Principal.st_Usuario.Text, String.Empty))
            cmdLog.ExecuteNonQuery()

            cn.Close()
        Catch ex As Exception
            ' Errors are handled here, so a failed log entry does not stop the update loop in
            ' AtualizarBaixasCPCR.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
