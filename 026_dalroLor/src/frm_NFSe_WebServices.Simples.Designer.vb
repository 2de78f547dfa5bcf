' The layout of frm_NFSe_WebServices, whose designer is not in the files: Designer_Simples builds it from the declared controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_NFSe_WebServices

    Private Sub InitializeComponent()
        Montar_Tela(Me, "WebServices NFS-e")
    End Sub

End Class
