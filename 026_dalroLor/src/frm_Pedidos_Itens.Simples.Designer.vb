' The layout of frm_Pedidos_Itens, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Pedidos_Itens

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Itens do Pedido")
        ' The columns the code reads from each grid.
        Colunas(dgv_Detalhamento, CD_ITEM, CD_MATERIAL, DS_LOTE, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_TOTAL, VL_UNITARIO,
            VL_TOTAL_MOEDA, VL_UNITARIO_MOEDA, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_LIQUIDO, DT_ENTREGA, "NR_QUANTIDADE", CD_LOTE,
            CD_ALMOXARIFADO)
        Colunas(dgv_UltimaVenda, DS_MATERIAL_ULTIMA_VENDA)
        Colunas(dgv_Pedidos, CD_PEDIDO)
    End Sub

End Class
