' The layout of frm_PesqFinanceiro_Conta_Corrente, whose designer is not in the files: Designer_Simples builds it from the declared controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_PesqFinanceiro_Conta_Corrente

    Private Sub InitializeComponent()
        Montar_Tela(Me, "Pesquisa de Contas Correntes")
        ' The items the code selects by position.
        Itens_Combo({"INICIANDO EM", "CONTENDO"}, cmb_Metodo)
        Itens_Combo({"CÓDIGO", "CONTA CORRENTE", "AGÊNCIA", "NÚMERO DA CONTA"}, cmb_Campos)
    End Sub

End Class
