' The layout of frm_Importar_Cupom, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Importar_Cupom

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Importar Cupons Fiscais")
        ' The columns the code reads from each grid.
        Colunas(dgv_Cupom, X_GERAR, CD_PDV, CD_FILIAL, CD_CARTEIRA, DT_LANCAMENTO, DS_FORMA_PAGAMENTO, VL_TOTAL_CUPOM, CD_ENTIDADE,
            DS_ENTIDADE, NR_CUPOM_FISCAL, VL_TOTAL_LIQUIDO, CD_IMPRESSORA, X_IMPORTAR, CD_FORMA_PAGAMENTO)
        Colunas(dgv_Cupom_Importado, CD_FILIAL_IMPORTADO, CD_CARTEIRA_IMPORTADO, DT_LANCAMENTO_IMPORTADO,
            DS_FORMA_PAGAMENTO_IMPORTADO, VL_TOTAL_CUPOM_IMPORTADO, CD_CLIENTE_IMPORTADO, DS_CLIENTE_IMPORTADO,
            NR_CUPOM_FISCAL_IMPORTADO, NR_DOCUMENTO_NF, DT_EMISSAO_NF, CD_IMPRESSORA_IMPORTADO, CD_PDV_IMPORTADO,
            CD_NOTA_IMPORTADA)
        Colunas(dgv_Cupom_Item, CD_ITEM, CD_MATERIAL, "X_IMPORTAR", VL_UNITARIO, VL_TOTAL, VL_TOTAL_LIQUIDO_ITEM, NR_QUANTIDADE,
            NR_QUANTIDADE_DEVOLVER)
        Colunas(dgv_Cupom_Item_Devolvido, CD_ITEM_DEVOLVIDO, CD_MATERIAL_DEVOLVIDO, NR_QUANTIDADE_DEVOLVIDA)
    End Sub

End Class
