' The layout of frm_Ordem_Servico_Produtos_Dados_Adicionais, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Ordem_Servico_Produtos_Dados_Adicionais

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Dados Adicionais do Produto da Ordem de Serviço")
    End Sub

End Class
