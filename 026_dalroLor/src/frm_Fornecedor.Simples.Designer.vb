' The layout of frm_Fornecedor, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Fornecedor

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Cadastro de Fornecedores")
    End Sub

End Class
