' The layout of frm_Orcamentos_Servicos, whose designer is not in the files: Designer_Simples builds it from the declared controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Orcamentos_Servicos

    Private Sub InitializeComponent()
        Montar_Tela(Me, "Serviços do Orçamento")
    End Sub

End Class
