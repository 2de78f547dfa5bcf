' The layout of frm_Outras_Notas_Itens, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Outras_Notas_Itens

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Itens da Nota Fiscal")
        ' The items the code selects by position.
        Itens_Combo({"Não", "Sim"}, cmbIndicadorDoacao)
    End Sub

End Class
