' The layout of frm_PesqMateriais_NCM, whose designer is not in the files: Designer_Simples builds it from the declared controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_PesqMateriais_NCM

    Private Sub InitializeComponent()
        Montar_Tela(Me, "Pesquisa de NCM")
    End Sub

End Class
