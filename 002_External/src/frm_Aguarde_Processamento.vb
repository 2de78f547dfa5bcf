''' <summary>
''' A window that restores itself from minimized, shows itself and comes to the front on each timer
''' tick, then disposes itself once closed.
''' </summary>
Public Class frm_Aguarde_Processamento

    Private Sub frm_Aguarde_Processamento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Time_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Time.Tick
        Try
            ' A minimized window only needs restoring; otherwise Show makes it visible if hidden,
            ' and any error here is ignored.
            If WindowState = FormWindowState.Minimized Then
                WindowState = FormWindowState.Normal
            Else
                Me.Show()
            End If
            Me.BringToFront()
        Catch ex As Exception
        End Try
    End Sub
End Class
