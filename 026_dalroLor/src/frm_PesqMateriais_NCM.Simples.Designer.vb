' The layout of frm_PesqMateriais_NCM, whose designer is not in the files: Designer_Simples builds it from the declared controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_PesqMateriais_NCM

    Private Sub InitializeComponent()
        Montar_Tela(Me, "Pesquisa de NCM")
        ' The items the code selects by position.
        Itens_Combo({"INICIANDO EM", "CONTENDO"}, cmb_Metodo)
        Itens_Combo({"NCM", "DESCRIÇÃO", "ALÍQUOTA"}, cmb_Campos)
    End Sub

End Class
