' The layout of frm_Transportador_Veiculos_Detalhamento, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Transportador_Veiculos_Detalhamento

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Veículos do Transportador")
    End Sub

End Class
