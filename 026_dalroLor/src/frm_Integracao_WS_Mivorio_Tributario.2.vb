' Form-level keyboard handling: pressing the Cd_Sair key without Shift closes the form, and every
' key press is passed to Enter_Tab with this form. Any exception goes to Trata_Erros together with
' the failing method's name and the form's name.
Imports nMivorio_NFe
Imports System.Xml.XPath

Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    Private Sub frm_Integracao_WS_Mivorio_Tributario_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' With Shift held, the same key leaves the form open.
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Close()
                Exit Sub
            End If

        Catch ex As Exception
            ' The current method's name is appended on a new line so the error report shows which
            ' handler failed.
            Call Trata_Erros(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Integracao_WS_Mivorio_Tributario_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            Call Enter_Tab(Me, e)
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

End Class
