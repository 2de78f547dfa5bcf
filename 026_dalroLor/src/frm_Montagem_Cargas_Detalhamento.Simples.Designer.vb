' The layout of frm_Montagem_Cargas_Detalhamento, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Montagem_Cargas_Detalhamento

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Montagem de Cargas")
        ' The columns the code reads from each grid.
        Colunas(dgv_Pesquisa, CD_USUARIO_AUTORIZOU_CREDITO, DS_ORIGEM, X_FATURAMENTO_BLOQUEADO_APRAZO, DS_INADIMPLENTE,
            CD_FORMA_PAGAMENTO, CD_ENTIDADE, X_INCLUIR, NR_CHAVE_NFE, NR_DOCUMENTO, CD_LANCAMENTO, NR_SEQUENCIA, NR_PESO_BRUTO,
            NR_PESO_LIQUIDO, VL_TOTAL, NR_ITENS_NF, NR_QUANTIDADE_VOLUMES_NF, "CD_ROTA", "DS_ROTA", DT_EMISSAO, CD_VEICULO,
            DS_VEICULO, CD_RESPONSAVEL, DS_RESPONSAVEL, CD_AJUDANTE_UM, DS_AJUDANTE_UM, CD_AJUDANTE_DOIS, DS_AJUDANTE_DOIS,
            CD_AJUDANTE_TRES, DS_AJUDANTE_TRES, CD_CONFERENTE, DS_CONFERENTE, "VL_CARGA", "DT_CARREGAMENTO",
            "CD_STATUS_ORDEM_SERVICO", DS_OBS)
        Colunas(dgv_Carga, CD_ORIGEM, CD_LANCAMENTO_CARGA, NR_SEQUENCIA_CARGA, NR_DOCUMENTO_CARGA, BTN_REMOVER_NOTA_CARGA,
            BTN_ENTREGUE, VL_TOTAL_CARGA, DS_ORIGEM_CARGA, NR_PESO_BRUTO_CARGA, NR_PESO_LIQUIDO_CARGA, NR_ITENS,
            NR_QUANTIDADE_VOLUMES, CD_ID)
    End Sub

End Class
