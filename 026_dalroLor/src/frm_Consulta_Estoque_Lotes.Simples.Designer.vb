' The layout of frm_Consulta_Estoque_Lotes, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Consulta_Estoque_Lotes

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Consulta de Estoque por Lotes")
    End Sub

End Class
