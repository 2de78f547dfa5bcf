' Handles the form's keyboard: KeyDown closes the form on the Cd_Sair key without Shift, and
' KeyPress passes each key to Enter_Tab. Errors go to Trata_Erros with the message, method name
' and form name.
Partial Public Class frm_Integracao_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

  Private Sub frm_Integracao_Mivorio_Tributario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try
      ' With Shift held, the Cd_Sair key does not close the form.
      If e.KeyCode = Cd_Sair And e.Shift = False Then
        e.Handled = False
        Me.Close()
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub

  Private Sub frm_Integracao_Mivorio_Tributario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    Try
      Enter_Tab(Me, e)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
    End Try
  End Sub

End Class
