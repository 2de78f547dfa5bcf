''' <summary>
''' Form closed by its OK button, whose link label starts whatever text it displays.
''' </summary>
Public Class frm_Sobre

    Private Sub btn_Ok_Click(sender As Object, _
                             e As EventArgs) Handles btn_Ok.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkl_Mivorio.LinkClicked
        ' The label's visible text is the target passed to Process.Start, so editing the text
        ' changes what opens.
        System.Diagnostics.Process.Start(lkl_Mivorio.Text)
    End Sub
End Class
