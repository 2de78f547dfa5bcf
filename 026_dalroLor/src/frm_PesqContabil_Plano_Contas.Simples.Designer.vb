' The layout of frm_PesqContabil_Plano_Contas, whose designer is not in the files: Designer_Simples builds it from the declared controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_PesqContabil_Plano_Contas

    Private Sub InitializeComponent()
        Montar_Tela(Me, "Pesquisa do Plano de Contas")
    End Sub

End Class
