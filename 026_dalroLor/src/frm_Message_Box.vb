Public Class frm_Message_Box
    ''' <summary>
    ''' Each call replaces this shared instance, and the OK click disposes whatever it holds, so
    ''' only one box should be open at a time.
    ''' </summary>
    Shared newMessageBox As frm_Message_Box
    Private Shared Button_id As String
    Private disposeFormTimer As Integer


    ''' <summary>
    ''' ShowDialog blocks until the box is closed. The function returns Nothing.
    ''' </summary>
    Public Shared Function MessageBoxOk(ByVal txtMessage As String, ByVal txtTitle As String, Optional ByVal notFocus As Boolean = False)
        'Make a new instance of the MessageBoxForm in MessageBoxForm.vb
        newMessageBox = New frm_Message_Box

        'Set the MessageBox text
        newMessageBox.lbl_Mensagem.Text = txtMessage

        'Set the Title text
        newMessageBox.Text = txtTitle

        'Set focus
        If notFocus Then
            newMessageBox.ActiveControl = newMessageBox.lbl_Mensagem
        Else
            newMessageBox.ActiveControl = newMessageBox.btn_Ok
        End If

        'Show the MessageBox
        newMessageBox.ShowDialog()
        newMessageBox.Dispose()

    End Function

    Private Sub frm_Message_Box_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'Set the size of the form
        Me.Size = New Drawing.Size(494, 156)
    End Sub

    Private Sub frm_Message_Box_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    End Sub

    Private Sub btn_Sim_Click(sender As Object, e As System.EventArgs) Handles btn_Ok.Click
        newMessageBox.Dispose()
    End Sub
End Class
