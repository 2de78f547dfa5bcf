' Disposes the form once it has closed, and passes each key press on the form to Enter_Tab,
' reporting any exception through Trata_Erros.
Partial Public Class frm_Regra
    Inherits System.Windows.Forms.Form

    Private Sub frm_Regra_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            Me.Dispose()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub frm_Regra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception

            ' The handler's name, read by reflection, is appended to the exception message.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
