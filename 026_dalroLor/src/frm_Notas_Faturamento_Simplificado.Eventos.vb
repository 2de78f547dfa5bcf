' Event handlers for the simplified invoicing screen. The invoice button checks the client's
' invoicing block before it generates the document. The status code field accepts only digits and
' is looked up in TBL_STATUS when it is validated. The observations, product and seller fields
' show or clear a focus hint through ComFocus and SemFocus. Handlers that can fail pass the
' message and the handler name to Trata_Erros, so the exception never reaches the form.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    Private Sub btn_Nota_Click(sender As Object, e As System.EventArgs) Handles btn_Nota.Click
        Try
            ' A client with the invoicing block set in its registration stops here with a message,
            ' so Documento_NotaFiscal is never reached for it.
            If Funcoes.validarVendaEntidade(txt_Cliente.Text) Then
                MsgBox(String.Format("Bloquear Faturamento NF ativado no cadastro da entidade: {0}", txt_Cliente.Text), MsgBoxStyle.Information, "Atenção")
                Return
            End If

            Call Documento_NotaFiscal(False, False, False)
        Catch ex As Exception
            ' The current method's name is appended so the error report says which event failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
        ' Each typed character is replaced by what Numeros returns for its code, which is how the
        ' field is held to digits.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Status_Validating(sender As Object, e As CancelEventArgs) Handles ed_Status.Validating
        Try
            ' Empty or non-numeric text skips the query and clears both the description label and
            ' any error icon.
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim cmd As New ADODB.Command
                cmd.ActiveConnection = CnBanco
                cmd.CommandText = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = ?"
                ' The code goes into the query as a bigint parameter, not as text in the SQL.
                cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(ed_Status.Text)))
                Dim Tb As ADODB.Recordset = cmd.Execute()
                ' e.Cancel is never set, so an unknown code only shows the error icon. Focus still
                ' moves on, and the label keeps the text it had before.
                If Tb.EOF Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    lbl_Status.Text = Tb.Fields("DS_STATUS").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                End If
                Tb.Close()
            Else
                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 1)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' Ctrl combinations, Ctrl+Enter included, stay in the box as new lines.
            If e.Modifiers = Keys.Control Then
            ElseIf e.KeyCode = Keys.Enter Then
                ' Suppressing the key press keeps Enter from also putting a line break in the box.
                e.SuppressKeyPress = True
                ' Enter moves on, as the other header fields of this screen do.
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

End Class
