' The layout of frm_Pre_Venda, whose designer is not in the files: Designer_Simples builds it from the declared controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Pre_Venda

    Private Sub InitializeComponent()
        Montar_Tela(Me, "Pré-Venda")
    End Sub

End Class
