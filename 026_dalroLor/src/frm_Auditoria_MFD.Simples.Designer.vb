' The layout of frm_Auditoria_MFD, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Auditoria_MFD

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Auditoria MFD")
        ' The columns the code reads from each grid.
        Colunas(dgv_Sistema, X_CORRIGIR, CD_PDV, NR_SERIE_S, NR_CUPOM_FISCAL_S, DT_CUPOM_FISCAL_S, VL_TOTAL_CUPOM_S, VL_DESCONTO_S,
            VL_ACRESCIMO_S, DS_STATUS_S)
        Colunas(dgv_Pesquisa, NR_CUPOM, NR_SERIE_IMPRESSORA, DT_CUPOM_FISCAL, VL_TOTAL_CUPOM, VL_DESCONTO, VL_ACRESCIMO, DS_STATUS,
            btnInserir)
        Colunas(dgv_Pesquisa_Itens, CD_ITEM, CD_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, CD_SITUACAO_TRIBUTARIA,
            VL_BASE_ICMS, AL_ICMS, VL_DESCONTO_ITEM, VL_ACRESCIMO_ITEM, X_CANCELADO)
        Colunas(dgv_Sistema_Itens, CD_ITEM_S, CD_MATERIAL_S, NR_QUANTIDADE_S, VL_UNITARIO_S, VL_TOTAL_S, DS_SITTRIBUTARIA,
            VL_BASE_ICMS_S, AL_ICMS_S, VL_DESCONTO_ITEM_S, VL_ACRESCIMO_ITEM_S, X_CANCELADO_S)
    End Sub

End Class
