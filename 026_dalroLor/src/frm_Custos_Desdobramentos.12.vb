' Validates the management-account and project codes typed into this cost-breakdown form against
' the database, and checks before leaving whether the amounts split per accounting account match
' the accounting entries. Each lookup opens a client-side ADODB recordset on the shared
' connection, reads the first row into labels and then closes it. Problems are shown through the
' main form's error provider. ValidarContaGerencial and the divergence check both depend on the
' DistribuirCentroCustoPlanoContasGerencial flag. The project lookup runs in the Validating event
' and can keep focus in the field, and the apportionment button asks for confirmation before
' splitting the costs.
Imports System.ComponentModel
Imports System.Text
Imports ADODB

Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when msgErro stays empty. Each failing branch sets a message, and later
    ''' checks overwrite earlier ones, so the synthetic-account message replaces any
    ''' accounting-account message. On success it fills the account label and, when the row has
    ''' them, the cost center code and description.
    ''' </summary>
    Private Function ValidarContaGerencial() As Boolean
        Dim msgErro As String = ""

        ' Non-numeric text, including an empty field, skips the database and is treated as no
        ' account entered.
        If IsNumeric(txt_Conta_Gerencial.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()

            Dim ValorConsultaSQl As String
            Dim Rst As New Recordset

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The typed code has passed IsNumeric, and rows are limited to the current company
                ' and to active accounts.
                ValorConsultaSQl = String.Format("SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, CD_CONTA_CTB, X_TIPO_CONTA FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = {0} AND CD_EMPRESA = {1} AND X_ATIVO = 1",
                    txt_Conta_Gerencial.Text, Variaveis.Codigo_Empresa)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Rst, ValorConsultaSQl)
                If .RecordCount = 0 Then
                    msgErro = "Nenhum Registro com este Código"
                Else
                    ' With distribution by management chart, the account must also map to an
                    ' accounting account used in the current entry. For example, entry 123 and
                    ' accounting account 4567 need at least one row with CD_LANCAMENTO = 123 and
                    ' 4567 as either debit or credit.
                    If DistribuirCentroCustoPlanoContasGerencial Then
                        If IsDBNull(.Fields!CD_CONTA_CTB.Value) Then
                            msgErro = "A Conta Gerencial não Possui uma Conta Contábil Cadastrada."
                        Else
                            ' Val turns a blank or non-numeric entry field into 0. Invariant
                            ' culture keeps locale separators out of the number placed in the SQL.
                            If retornarValorConsulta(Of Long)(String.Format("SELECT COUNT(CD_ID) FROM TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = {0} AND (CD_CONTA_DEBITO = {1} OR CD_CONTA_CREDITO = {2})",
                                                                             Val(ed_Lancamento.Text).ToString(Globalization.CultureInfo.InvariantCulture), .Fields!CD_CONTA_CTB.Value, .Fields!CD_CONTA_CTB.Value), 0L, False) = 0 Then
                                msgErro = "A Conta Contábil Cadastrada na Conta Gerencial não Possui nenhum Lançamento Contabil."
                            End If
                        End If
                    End If

                    ' This check runs whatever the distribution flag is, and it overrides any
                    ' earlier message.
                    If .Fields!X_TIPO_CONTA.Value = "S" Then msgErro = "Não é Possível Selecionar Conta do Tipo Sintética!"
                End If

                If msgErro.Equals("") Then
                    lbl_Conta_Gerencial.Text = .Fields!DS_CONTA_GERENCIAL.Value
                    ' The cost center is copied only when it is numeric, so a null leaves the
                    ' current text in place.
                    If IsNumeric(.Fields!CD_CENTRO_CUSTO.Value) Then txt_Centro_Custo.Text = .Fields!CD_CENTRO_CUSTO.Value
                    If Not IsDBNull(.Fields!DS_CENTRO_CUSTO.Value) Then lbl_Centro_Custo.Text = .Fields!DS_CENTRO_CUSTO.Value
                End If

                .Close()
            End With
            Rst = Nothing
        Else
            ' When either flag makes the account required, an empty code is an error. Otherwise
            ' the label is cleared and the field counts as valid.
            If DistribuirCentroCustoPlanoContasGerencial OrElse ContaGerencialObrigatoria Then
                msgErro = "Código da Conta Gerencial é Obrigatório."
            Else
                lbl_Conta_Gerencial.Text = ""
            End If

        End If

        If msgErro.Equals("") Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ValidarContaGerencial = True
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, msgErro, Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' Clearing the label on failure keeps a stale description from staying beside a
            ' rejected code.
            lbl_Conta_Gerencial.Text = ""
            ValidarContaGerencial = False
        End If
    End Function
    ''' <summary>
    ''' Returns True when the user may leave: distribution is off, no comparison SQL was built, or
    ''' no divergent rows came back. Otherwise it lists each divergent account and returns the
    ''' user's Yes/No answer. On an exception the error is reported and the function keeps its
    ''' default of False.
    ''' </summary>
    Private Function VerificarValoresDesdobramentosIguaisValoresLancamentosContabeis() As Boolean
        If DistribuirCentroCustoPlanoContasGerencial = False Then
            VerificarValoresDesdobramentosIguaisValoresLancamentosContabeis = True
            Exit Function
        End If

        Dim sql As String = CarregarSqlDesdobramentosLancamentosContabeis()

        ' An empty SQL string means there is nothing to compare.
        If sql.Equals("") Then
            VerificarValoresDesdobramentosIguaisValoresLancamentosContabeis = True
            Exit Function
        End If

        Dim Rst As New ADODB.Recordset

        Try
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Rst, sql)

                If .RecordCount > 0 Then

                    Dim sbMsg As New StringBuilder

                    ' The row count chooses the singular or plural heading.
                    If .RecordCount = 1 Then
                        sbMsg.Append($"A seguinte conta contábil está apresentando divergência entre o valor do lançamento contábil e o valor desdobrado:{vbNewLine}{vbNewLine}")
                    Else
                        sbMsg.Append($"As seguintes contas contábeis estão apresentando divergência entre o valor do lançamento contábil e o valor desdobrado:{vbNewLine}{vbNewLine}")
                    End If

                    While Not .EOF
                        sbMsg.Append($"Conta: {.Fields("CODIGO_CONTA_LANCAMENTO_CONTABIL").Value} | ")
                        ' Amounts use the "#,##0.00" pattern, so 1234.5 appears with a thousands
                        ' separator and two decimals, in the current culture's separators.
                        sbMsg.Append($"Lançamento (R$): {Format(.Fields("VALOR_LANCAMENTO_CONTABIL").Value, "#,##0.00")} | ")
                        sbMsg.Append($"Desdobrado (R$): {Format(.Fields("VALOR_DESDOBRADO").Value, "#,##0.00")}{vbNewLine}")
                        .MoveNext()
                    End While

                    sbMsg.Append($"{vbNewLine}Deseja sair mesmo assim?")
                    ' vbDefaultButton2 makes No the default button, so pressing Enter keeps the
                    ' user on the form.
                    VerificarValoresDesdobramentosIguaisValoresLancamentosContabeis = MsgBox(sbMsg.ToString, vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes
                Else
                    VerificarValoresDesdobramentosIguaisValoresLancamentosContabeis = True
                End If
            End With
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        Finally
            ' The recordset is closed only if it is open, because Abrir_RecordSet may have failed
            ' before opening it.
            If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then Rst.Close()
            Rst = Nothing
        End Try
    End Function

    Private Sub txt_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Obra.GotFocus
        Call ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub
    Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Obra.LostFocus
        Call SemFocus(Me, txt_Obra, 1)
    End Sub
    Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obra.KeyPress
        ' Each typed character is replaced by the code Numeros returns for it.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
        Try

            ' The key stored in Cd_Campo_Pesq opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Obra_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Obra_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Obra.Validating
        Try

            ' Text equal to txt_DescCampo is left as it is, with no lookup.
            If txt_Obra.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Obra.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim sql As String
                Dim Rst As New ADODB.Recordset

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sql = "SELECT DS_OBRA FROM DBO.TBL_OBRAS" & _
                          " WHERE CD_OBRA = " & txt_Obra.Text

                    ' The open is retried while Get_DeadLock returns True. The loop ends on the
                    ' first success or when Get_DeadLock returns False.
                    While True
                        Try
                            .Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                            Exit While
                        Catch ex As Exception
                            If Not Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbCrLf & "Comando: " & sql) Then Exit While
                        End Try
                    End While

                    sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the field until a valid code is typed or the
                        ' field is cleared.
                        e.Cancel = True
                    Else
                        lbl_Obra.Text = .Fields!DS_OBRA.Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Rst = Nothing
            Else
                ' Non-numeric text clears the description and the error, so the user can leave the
                ' field.
                lbl_Obra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
        Try

            ' The shared frm_Nome is set to this form's name plus a suffix before the search form
            ' opens.
            frm_Nome = Me.Name & "_Obras"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesq_Modelos_de_Rateio_Click(sender As Object, e As EventArgs) Handles btn_Pesq_Modelos_de_Rateio.Click
        frm_Nome = Me.Name & "_Modelo_Rateio"
        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Modelos_Rateio", False, False)

        ' AndAlso checks Codigo_Pesquisado only after a Yes answer. A value of zero or less means
        ' nothing was picked, so no split happens, although the question is still shown.
        If MsgBox("Confirma Desdobrar os Custos de Acordo com o Modelo de Rateio Selecionado?",
                  vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbYes AndAlso Codigo_Pesquisado > 0 Then
            Call Desdobrar_Modelo_Rateio()
        End If

        ' Controla_Botoes(1) runs whether or not the split took place.
        Call Controla_Botoes(1)
    End Sub

End Class
