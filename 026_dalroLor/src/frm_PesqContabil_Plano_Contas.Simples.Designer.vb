' The layout of frm_PesqContabil_Plano_Contas, whose designer is not in the files: Designer_Simples builds it from the declared controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_PesqContabil_Plano_Contas

    Private Sub InitializeComponent()
        Montar_Tela(Me, "Pesquisa do Plano de Contas")
        ' The items the code selects by position.
        Itens_Combo({"INICIANDO EM", "CONTENDO"}, cmb_Metodo)
        Itens_Combo({"CÓDIGO", "CONTA", "CPF / CNPJ", "CLASSIFICAÇÃO", "CONTA VINCULADA"}, cmb_Campos)
    End Sub

End Class
