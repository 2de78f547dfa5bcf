' The layout of frm_Analise_Credito, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Analise_Credito

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Análise de Crédito")
        ' The items the code selects by position.
        Itens_Combo({"Não", "Sim"}, cmb_Utiliza_DDA, cmbContaPoupanca, cmbContaPadrao)
    End Sub

End Class
