' The layout of frm_Email, whose designer is not in the files: Designer_Simples builds it from the declared controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Email
    ' The button the code enables that no piece declares.
    Friend WithEvents btn_Copia_Oculta As Button

    Private Sub InitializeComponent()
        Montar_Tela(Me, "E-mail")
    End Sub

End Class
