' The layout of frm_Fornecedor, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Fornecedor

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Cadastro de Fornecedores")
        ' The items the code selects by position.
        Itens_Combo({"Não", "Sim"}, cmb_Grade_Tributaria, cmb_Enviar_Boleto_PDF, cmb_Enviar_Danfe_PDF, cmb_ExibirMovimentacao,
            cmbDescontaRetencao, cmbBloquearNFVenda, cmb_Produtor, cmb_Fornecedor_Despesas, cmb_Ativo)
    End Sub

End Class
