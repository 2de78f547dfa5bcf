' The layout of frm_Orcamentos_Itens, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Orcamentos_Itens

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Itens do Orçamento")
        ' The columns the code reads from each grid.
        Colunas(dgv_Detalhamento, NR_QUANTIDADE, VL_UNITARIO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_ITEM, CD_MATERIAL, DS_MATERIAL,
            VL_LIQUIDO, VL_DESCONTO, VL_TOTAL, DS_UNIDADE, DT_ENTREGA, CD_ALMOXARIFADO)
        Colunas(dgv_Ultimos_Orcamentos, DT_EMISSAO_ULTIMOS_ORCAMENTOS, VL_UNITARIO_ULTIMOS_ORCAMENTOS,
            NR_QUANTIDADE_ULTIMOS_ORCAMENTOS, VL_TOTAL_ULTIMOS_ORCAMENTOS)
        Colunas(dgv_Orcamentos_Clientes, DT_EMISSAO_ORCAMENTO, DS_STATUS_ORCAMENTO, VL_TOTAL_ORCAMENTO)
        Colunas(dgv_UltimaVenda, DS_ENTIDADE_ULTIMA_NF, DT_EMISSAO_ULTIMA_NF, VL_UNITARIO_ULTIMA_NF, NR_QUANTIDADE_ULTIMA_NF,
            VL_TOTAL_ULTIMA_NF)
        Colunas(dgv_OrdemCompra, CD_ORDEM_COMPRA, CD_ENTIDADE_OC, DS_ENTIDADE_OC, CD_MATERIAL_OC, DS_MATERIAL_OC, NR_QUANTIDADE_OC,
            DT_ENTREGA_OC)
    End Sub

End Class
