Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.nAtualizador.frm_Principal
        End Sub
    End Class
End Namespace
