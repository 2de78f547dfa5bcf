' The layout of frm_Analise_Credito, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Analise_Credito

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Análise de Crédito")
    End Sub

End Class
