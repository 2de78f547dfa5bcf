' The layout of frm_Ordem_Servico_Produtos, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Ordem_Servico_Produtos

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Produtos da Ordem de Serviço")
    End Sub

End Class
