' Event handlers for a form that edits a received-check movement record, built from toolbar
' buttons, a detail grid and four input fields. Most toolbar buttons do no work themselves: each
' sends a synthesized keystroke, so the form's key handling runs the action. Double-clicking the
' grid stores the row's item code and index in form-level fields and then calls Localizar. The
' history and line fields check typed codes against database tables through ADODB recordsets, fill
' a description label and mark errors with the main form's ErrorProvider. Pressing Enter in the
' observations field calls Gravar, and most handlers pass any exception to Trata_Erros along with
' the method name and the form name.
Imports System.ComponentModel
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Financeiro_Cheques_Recebidos_Movimentacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Busca_Descricao_Tecla turns the action code into a key description, and the braces put it in
    ''' SendKeys named-key syntax. SendKeys delivers the keystroke to whichever window has focus, so
    ''' the button and its keyboard shortcut share the same path.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")

        Catch ex As Exception
            ' The error text joins the exception message and the current method's name, so the
            ' report shows which handler failed.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same keystroke pattern as btn_Novo, using the code Cd_Editar.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Printing also runs only through the synthesized keystroke for Cd_Imprimir.
    ''' </summary>
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' This button uses the code Cd_InfoTab, not a Cd_ name that matches the button.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Closing the form also goes through the keystroke path, not a direct Close call.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid has no CurrentRow, so this guard keeps the next lines from reading
            ' Nothing.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub

            End If

            ' CLng throws if CD_ITEM is null or not numeric, and the Catch below reports it. Both
            ' form-level values are assigned before Localizar is called.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The log is opened only when lbl_ID holds a number, that is, when a saved record is
        ' loaded. This handler has no Try, so an exception from Centra_Pesquisa is not passed to
        ' Trata_Erros.
        If IsNumeric(lbl_ID.Text) Then
            ' frm_Nome is shared state that the lookup form receives. Here it holds the bare form
            ' name, while the field lookups below add a suffix.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If
    End Sub
    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        ' ComFocus receives the hint text shown for this field, and SemFocus undoes the focus
        ' styling when focus leaves.
        Call ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
    End Sub
    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento, 1)
    End Sub
    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code,
        ' which filters input before it reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            ' An empty date shows the error icon but does not set e.Cancel, so focus can still
            ' leave the field.
            If (txt_DtLancamento.Text = "") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ElseIf (Trim(txt_DtLancamento.Text) <> "") Then
                If Format_Data(txt_DtLancamento, txt_DtLancamento.Text) = False Then
                    e.Cancel = True

                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub
    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, txt_Historico, 1)
    End Sub
    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            ' The lookup key opens the same search as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Historico_Click(sender, e)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Historico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico.Validating
        Dim Rec As Recordset, stSql As String

        Try
            If (txt_Historico.Text = "") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ElseIf (txt_Historico.Text = txt_DescCampo) Then
                Exit Sub

            Else
                If IsNumeric(txt_Historico.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                    ' DoEvents lets the status-bar message repaint before the blocking query runs.
                    Application.DoEvents()

                    Rec = New Recordset
                    With Rec
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount return the real row count. ADO
                        ' server cursors can report -1, which would skip the "not found" branch.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Only active histories match (X_ATIVO = 1), so an inactive code is
                        ' reported as not found.
                        stSql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " + txt_Historico.Text + " AND X_ATIVO = 1"

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, stSql)
                        stSql = ""
                        ' When no row is found, the handler sets the error and cancels, keeping
                        ' focus until a valid code is typed. For example, code 999 with no active
                        ' row is rejected here.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True

                        Else
                            ' The label takes the description from the first row, and the empty
                            ' message that follows clears any earlier error icon.
                            lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)

                        End If
                        .Close()
                    End With
                    Rec = Nothing
                Else
                    ' Non-numeric text clears the description and the error without cancelling, so
                    ' focus can move on.
                    lbl_Historico.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        Try
            ' The "_Historicos" suffix sets the shared value apart from the one the line lookup
            ' leaves in frm_Nome.
            frm_Nome = Me.Name + "_Historicos"
            ' The second argument names the form whose data the standard search lists.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub txt_Linha_GotFocus(sender As Object, e As EventArgs) Handles txt_Linha.GotFocus
        Call ComFocus(Me, txt_Linha, "Código da Linha do Cheque.", 0)
    End Sub
    Private Sub txt_Linha_LostFocus(sender As Object, e As EventArgs) Handles txt_Linha.LostFocus
        Call SemFocus(Me, txt_Linha, 1)
    End Sub
    Private Sub txt_Linha_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Linha.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Linha_Click(sender, e)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub txt_Linha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Linha.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Linha_Validating(sender As Object, e As CancelEventArgs) Handles txt_Linha.Validating
        Dim Rec As Recordset, stSql As String

        Try
            ' Unlike the history field, this one has no required check. An empty box fails
            ' IsNumeric and goes to the branch that clears the label with no error, so the line
            ' can be left blank.
            If (txt_Linha.Text = txt_DescCampo) Then
                Exit Sub

            Else
                If IsNumeric(txt_Linha.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Linha de Cheques."
                    Application.DoEvents()

                    Rec = New Recordset
                    With Rec
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' No X_ATIVO filter here, so any existing line code is accepted.
                        stSql = "SELECT DS_LINHA FROM DBO.TBL_FINANCEIRO_CHEQUES_LINHAS WHERE CD_LINHA = " + txt_Linha.Text

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, stSql)
                        stSql = ""
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Linha, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True

                        Else
                            lbl_Linha.Text = .Fields("DS_LINHA").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Linha, "", ErrorIconAlignment.MiddleLeft)

                        End If
                        .Close()
                    End With
                    Rec = Nothing
                Else
                    lbl_Linha.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Linha, "", ErrorIconAlignment.MiddleLeft)

                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub btn_Linha_Click(sender As Object, e As EventArgs) Handles btn_Linha.Click
        Try
            frm_Nome = Me.Name + "_Linha"
            ' This lookup uses the three-column search with an empty second argument, unlike the
            ' history lookup.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' SuppressKeyPress stops the Enter from being added to the text or passed on as a
                ' key press.
                e.SuppressKeyPress = True

                ' Without a numeric ID the record is new, so Gravar(0) runs right away. If lbl_ID
                ' is still not numeric afterwards, no record was created and the handler stops.
                If IsNumeric(lbl_ID.Text) = False Then
                    Call Gravar(0)

                    If IsNumeric(lbl_ID.Text) = False Then
                        Exit Sub
                    End If

                Else
                    ' For a loaded record, saving is offered only when the permissions row allows
                    ' changes (X_ALTERAR) and btn_Editar is disabled.
                    If (TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False) Then
                        ' vbDefaultButton2 makes No the default, so pressing Enter again at the
                        ' prompt does not save.
                        If MsgBox("Salvar Registro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

        End Try
    End Sub
End Class
