''' <summary>
''' Collects proxy credentials: confirming copies the typed user and password into shared variables
''' and closes the form, so closing by other means leaves them unchanged. Every key press on the
''' form goes to Enter_Tab, and failures are reported through Trata_Erros.
''' </summary>
Public Class frm_Senha_Proxy

    Private Sub cmd_Confirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Confirmar.Click
        Ds_Usuario_Internet_Proxy = txt_Usuario.Text
        Ds_Senha_Internet_Proxy = txt_Senha.Text
        Me.Close()
    End Sub

    Private Sub frm_Senha_Proxy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            'Enter e Tab na tela inteira
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
