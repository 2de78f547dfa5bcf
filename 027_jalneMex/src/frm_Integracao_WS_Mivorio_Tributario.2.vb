' Handles form-level keys: the Cd_Sair key without Shift closes the form, each key press goes to
' Enter_Tab, and exceptions go to Trata_Erros.
Imports System.Math

Imports System.Data.SqlClient


Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    Private Sub frm_Integracao_WS_Mivorio_Tributario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' With Shift held, the same key leaves the form open.
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            ' GetCurrentMethod.Name adds this handler's name, so the message shows which routine
            ' failed.
            Call Trata_Erros(ex.Message & " na rotina: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Integracao_WS_Mivorio_Tributario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & " na rotina: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
