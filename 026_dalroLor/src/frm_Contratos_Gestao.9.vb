' Handles events on the contract management form: the search code box, the copy button and the
' comments box. Keystrokes in the code box are filtered through Numeros. On validation, a numeric
' code is looked up in TBL_CONTRATOS_GESTAO and loaded through Localizar, or the box is cleared
' and Novo(0) runs. Focus changes are passed to ComFocus and SemFocus.
Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

#Region "Mascara do Código Pesquisar"

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The key's character code goes through Numeros, and the code it returns replaces the
        ' keystroke, so Numeros decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

#Region "Sem Foco - Código"

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

#End Region

#Region "Novo - Codigo Pesquisar - Validando"

    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' When the box still holds the value in Variaveis.txt_DescCampo, no lookup is done.
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric text skips the query and only resets the status.
            If IsNumeric(txt_Codigo.Text) Then 'Se o campo for numério Executa as Instruções Caso, não, salta para o Proximo Campo.
                'Cria o objeto do tipo recordset
                Dim Rst_Geral As New ADODB.Recordset()
                Dim Rst_GeralIs As ADODB.Recordset = Rst_Geral
                Dim objSQL As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados." 'Mensagem de Status
                ' Lets the status bar repaint before the query blocks the form.
                Application.DoEvents()


                'Instruçao de SQL
                With Rst_GeralIs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count tested
                    ' below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    objSQL = "SELECT CD_CONTRATO FROM DBO.TBL_CONTRATOS_GESTAO WHERE (CD_CONTRATO = " & txt_Codigo.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, objSQL)
                    objSQL = String.Empty


                    If .RecordCount > 0 Then
                        ' The found code is stored before Localizar runs.
                        Codigo_Pesquisado = .Fields("CD_CONTRATO").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                        ' A code not found is cleared and the form reset, since this box only
                        ' searches and never creates a record.
                        txt_Codigo.Text = ""
                        Call Novo(0)

                    End If

                    'Libera os objetos da memoria

                    .Close()
                    Rst_Geral = Nothing
                    Rst_GeralIs = Nothing


                End With

            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any failure goes to Trata_Erros with the method name appended.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Copiar Registro"

    Private Sub btn_Copiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

#End Region

#Region "Com Foco - Comentários"

    Private Sub txt_Comentarios_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Comentarios.GotFocus
        ComFocus(Me, txt_Comentarios, "Comentários.", 0)
    End Sub

#End Region

#Region "Sem Foco - Comentários"

    Private Sub txt_Comentarios_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Comentarios.LostFocus
        SemFocus(Me, txt_Comentarios, 1)
    End Sub

#End Region

End Class
