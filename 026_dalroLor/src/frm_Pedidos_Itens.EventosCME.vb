''' <summary>
''' The focus, key filter and search key of the item's stock nature (CFOP) field, as the other
''' item screens handle txt_CME; its look-up stays in txt_CME_Validating.
''' </summary>
Partial Public Class frm_Pedidos_Itens

    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_CME.GotFocus
        ComFocus(Me, txt_CME, "Código da Natureza do Estoque.", 0)
    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_CME_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As EventArgs) Handles txt_CME.LostFocus
        SemFocus(Me, txt_CME, 1)
    End Sub

End Class
