' The layout of frm_Pre_Venda_Simplificado, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Pre_Venda_Simplificado

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Pré-Venda Simplificada")
    End Sub

End Class
