Partial Class frm_Regra
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ALIMENTACAO.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ALIMENTACAO"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ALIMENTACAO.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ALIMENTACAO.Text = "Valor Redução Alimentação"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_SUBCONTRATADO
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_SUBCONTRATADO.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_SUBCONTRATADO"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_SUBCONTRATADO.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_SUBCONTRATADO.Text = "Valor Redução SubContratado"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_RATEADO
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_RATEADO.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_RATEADO"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_RATEADO.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_RATEADO.Text = "Valor Rateado Desconto"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_ITEM
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_ITEM.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_ITEM"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_ITEM.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_ITEM.Text = "Valor Desconto Item"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ASSISTENCIAMEDICA
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ASSISTENCIAMEDICA.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ASSISTENCIAMEDICA"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ASSISTENCIAMEDICA.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ASSISTENCIAMEDICA.Text = "Valor Assistência Médica"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_MATERIAIS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_MATERIAIS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_MATERIAIS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_MATERIAIS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_MATERIAIS.Text = "Valor Materiais"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(229, 6)
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_DIA
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_DIA.Name = "FAT_OBS_IMPOSTOS_SERVICOS_DIA"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_DIA.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_DIA.Text = "Dia"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_MES
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_MES.Name = "FAT_OBS_IMPOSTOS_SERVICOS_MES"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_MES.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_MES.Text = "Mês"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_ANO
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_ANO.Name = "FAT_OBS_IMPOSTOS_SERVICOS_ANO"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_ANO.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_ANO.Text = "Ano"
        '
        'mnu_Observacao_NF
        '
        Me.mnu_Observacao_NF.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OBS_NF_NR_QUANTIDADE, Me.OBS_NF_VL_TOTAL, Me.OBS_NF_AL_ICMS, Me.OBS_NF_AL_ICMS_SUBST, Me.OBS_NF_AL_IPI, Me.OBS_NF_AL_FUNRURAL, Me.OBS_NF_PR_COTA_CAPITAL_FUNRURAL, Me.OBS_NF_VL_BASE_ICMS, Me.OBS_NF_VL_BASE_ICMS_SUBST, Me.OBS_NF_VL_BASE_IPI, Me.OBS_NF_VL_ICMS, Me.OBS_NF_VL_ICMS_SUBST, Me.OBS_NF_VL_IPI, Me.OBS_NF_AL_FCP, Me.OBS_NF_AL_FCP_ST, Me.OBS_NF_VL_OUTRAS, Me.OBS_NF_VL_FCP, Me.OBS_NF_VL_FCP_ST, Me.OBS_NF_VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO, Me.OBS_NF_VL_TOTAL_CREDITO_ICMS_ST_RETIDO, Me.OBS_NF_VL_BASE_ICMS_ST_GNRE, Me.OBS_NF_VL_ICMS_ST_GNRE, Me.OBS_NF_VL_ST_GUIA, Me.OBS_NF_VL_IRRF, Me.OBS_NF_VL_IRRF_RETIDO, Me.OBS_NF_VL_PIS, Me.OBS_NF_VL_PIS_RETIDO, Me.OBS_NF_VL_COFINS, Me.OBS_NF_VL_COFINS_RETIDO, Me.OBS_NF_VL_ISS, Me.OBS_NF_VL_ISS_RETIDO, Me.OBS_NF_VL_INSS, Me.OBS_NF_VL_INSS_RETIDO, Me.OBS_NF_VL_CSLL, Me.OBS_NF_VL_CSLL_RETIDO, Me.ToolStripMenuItem1, Me.OBS_NF_AL_ICMS_DENTRO_UF, Me.OBS_NF_NR_MARGEM_SITUACAO_TRIBUTARIA, Me.OBS_NF_VL_CUSTO_MEDIO, Me.OBS_NF_VL_ULTIMA_COMPRA, Me.OBS_NF_VL_CUSTO_FINAL_MEDIO, Me.OBS_NF_VL_CUSTO_FINAL, Me.OBS_NF_VALOR_FRETE_FOB, Me.ToolStripMenuItem3, Me.OBS_NF_DT_EMISSAO, Me.OBS_NF_DIA, Me.OBS_NF_MES, Me.OBS_NF_ANO})
        Me.mnu_Observacao_NF.Name = "mnu_Relatorios"
        Me.mnu_Observacao_NF.Size = New System.Drawing.Size(345, 1028)
        '
        'OBS_NF_NR_QUANTIDADE
        '
        Me.OBS_NF_NR_QUANTIDADE.Name = "OBS_NF_NR_QUANTIDADE"
        Me.OBS_NF_NR_QUANTIDADE.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_NR_QUANTIDADE.Text = "Quantidade"
        '
        'OBS_NF_VL_TOTAL
        '
        Me.OBS_NF_VL_TOTAL.Name = "OBS_NF_VL_TOTAL"
        Me.OBS_NF_VL_TOTAL.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_TOTAL.Text = "Valor dos Produtos"
        '
        'OBS_NF_AL_ICMS
        '
        Me.OBS_NF_AL_ICMS.Name = "OBS_NF_AL_ICMS"
        Me.OBS_NF_AL_ICMS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_AL_ICMS.Text = "Aliquota ICMS"
        '
        'OBS_NF_AL_ICMS_SUBST
        '
        Me.OBS_NF_AL_ICMS_SUBST.Name = "OBS_NF_AL_ICMS_SUBST"
        Me.OBS_NF_AL_ICMS_SUBST.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_AL_ICMS_SUBST.Text = "Aliquota ICMS Substituição"
        '
        'OBS_NF_AL_IPI
        '
        Me.OBS_NF_AL_IPI.Name = "OBS_NF_AL_IPI"
        Me.OBS_NF_AL_IPI.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_AL_IPI.Text = "Aliquota IPI"
        '
        'OBS_NF_AL_FUNRURAL
        '
        Me.OBS_NF_AL_FUNRURAL.Name = "OBS_NF_AL_FUNRURAL"
        Me.OBS_NF_AL_FUNRURAL.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_AL_FUNRURAL.Text = "Aliquota Funrural"
        '
        'OBS_NF_PR_COTA_CAPITAL_FUNRURAL
        '
        Me.OBS_NF_PR_COTA_CAPITAL_FUNRURAL.Name = "OBS_NF_PR_COTA_CAPITAL_FUNRURAL"
        Me.OBS_NF_PR_COTA_CAPITAL_FUNRURAL.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_PR_COTA_CAPITAL_FUNRURAL.Text = "Percentual Cota Capital - Funrural"
        '
        'OBS_NF_VL_BASE_ICMS
        '
        Me.OBS_NF_VL_BASE_ICMS.Name = "OBS_NF_VL_BASE_ICMS"
        Me.OBS_NF_VL_BASE_ICMS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_BASE_ICMS.Text = "Valor Base ICMS"
        '
        'OBS_NF_VL_BASE_ICMS_SUBST
        '
        Me.OBS_NF_VL_BASE_ICMS_SUBST.Name = "OBS_NF_VL_BASE_ICMS_SUBST"
        Me.OBS_NF_VL_BASE_ICMS_SUBST.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_BASE_ICMS_SUBST.Text = "Valor Base ICMS Substituição"
        '
        'OBS_NF_VL_BASE_IPI
        '
        Me.OBS_NF_VL_BASE_IPI.Name = "OBS_NF_VL_BASE_IPI"
        Me.OBS_NF_VL_BASE_IPI.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_BASE_IPI.Text = "Valor Base IPI"
        '
        'OBS_NF_VL_ICMS
        '
        Me.OBS_NF_VL_ICMS.Name = "OBS_NF_VL_ICMS"
        Me.OBS_NF_VL_ICMS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_ICMS.Text = "Valor ICMS"
        '
        'OBS_NF_VL_ICMS_SUBST
        '
        Me.OBS_NF_VL_ICMS_SUBST.Name = "OBS_NF_VL_ICMS_SUBST"
        Me.OBS_NF_VL_ICMS_SUBST.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_ICMS_SUBST.Text = "Valor ICMS Substituição"
        '
        'OBS_NF_VL_IPI
        '
        Me.OBS_NF_VL_IPI.Name = "OBS_NF_VL_IPI"
        Me.OBS_NF_VL_IPI.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_IPI.Text = "Valor IPI"
        '
        'OBS_NF_AL_FCP
        '
        Me.OBS_NF_AL_FCP.Name = "OBS_NF_AL_FCP"
        Me.OBS_NF_AL_FCP.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_AL_FCP.Text = "Alíquota FCP"
        '
        'OBS_NF_AL_FCP_ST
        '
        Me.OBS_NF_AL_FCP_ST.Name = "OBS_NF_AL_FCP_ST"
        Me.OBS_NF_AL_FCP_ST.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_AL_FCP_ST.Text = "Alíquota FCP ST"
        '
        'OBS_NF_VL_OUTRAS
        '
        Me.OBS_NF_VL_OUTRAS.Name = "OBS_NF_VL_OUTRAS"
        Me.OBS_NF_VL_OUTRAS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_OUTRAS.Text = "Outros Valores"
        '
        'OBS_NF_VL_FCP
        '
        Me.OBS_NF_VL_FCP.Name = "OBS_NF_VL_FCP"
        Me.OBS_NF_VL_FCP.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_FCP.Text = "Valor FCP"
        '
        'OBS_NF_VL_FCP_ST
        '
        Me.OBS_NF_VL_FCP_ST.Name = "OBS_NF_VL_FCP_ST"
        Me.OBS_NF_VL_FCP_ST.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_FCP_ST.Text = "Valor FCP ST"
        '
        'OBS_NF_VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO
        '
        Me.OBS_NF_VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO.Name = "OBS_NF_VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO"
        Me.OBS_NF_VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO.Text = "Valor Total Base ICMS ST Retido"
        '
        'OBS_NF_VL_TOTAL_CREDITO_ICMS_ST_RETIDO
        '
        Me.OBS_NF_VL_TOTAL_CREDITO_ICMS_ST_RETIDO.Name = "OBS_NF_VL_TOTAL_CREDITO_ICMS_ST_RETIDO"
        Me.OBS_NF_VL_TOTAL_CREDITO_ICMS_ST_RETIDO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_TOTAL_CREDITO_ICMS_ST_RETIDO.Text = "Valor Total ICMS ST Retido"
        '
        'OBS_NF_VL_BASE_ICMS_ST_GNRE
        '
        Me.OBS_NF_VL_BASE_ICMS_ST_GNRE.Name = "OBS_NF_VL_BASE_ICMS_ST_GNRE"
        Me.OBS_NF_VL_BASE_ICMS_ST_GNRE.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_BASE_ICMS_ST_GNRE.Text = "Valor Base ICMS ST GNRE"
        '
        'OBS_NF_VL_ICMS_ST_GNRE
        '
        Me.OBS_NF_VL_ICMS_ST_GNRE.Name = "OBS_NF_VL_ICMS_ST_GNRE"
        Me.OBS_NF_VL_ICMS_ST_GNRE.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_ICMS_ST_GNRE.Text = "Valor ICMS ST GNRE"
        '
        'OBS_NF_VL_ST_GUIA
        '
        Me.OBS_NF_VL_ST_GUIA.Name = "OBS_NF_VL_ST_GUIA"
        Me.OBS_NF_VL_ST_GUIA.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_ST_GUIA.Text = "Valor ICMS ST Pago"
        '
        'OBS_NF_VL_IRRF
        '
        Me.OBS_NF_VL_IRRF.Name = "OBS_NF_VL_IRRF"
        Me.OBS_NF_VL_IRRF.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_IRRF.Text = "Valor IRRF"
        '
        'OBS_NF_VL_IRRF_RETIDO
        '
        Me.OBS_NF_VL_IRRF_RETIDO.Name = "OBS_NF_VL_IRRF_RETIDO"
        Me.OBS_NF_VL_IRRF_RETIDO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_IRRF_RETIDO.Text = "Valor IRRF Retido"
        '
        'OBS_NF_VL_PIS
        '
        Me.OBS_NF_VL_PIS.Name = "OBS_NF_VL_PIS"
        Me.OBS_NF_VL_PIS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_PIS.Text = "Valor PIS"
        '
        'OBS_NF_VL_PIS_RETIDO
        '
        Me.OBS_NF_VL_PIS_RETIDO.Name = "OBS_NF_VL_PIS_RETIDO"
        Me.OBS_NF_VL_PIS_RETIDO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_PIS_RETIDO.Text = "Valor PIS Retido"
        '
        'OBS_NF_VL_COFINS
        '
        Me.OBS_NF_VL_COFINS.Name = "OBS_NF_VL_COFINS"
        Me.OBS_NF_VL_COFINS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_COFINS.Text = "Valor COFINS"
        '
        'OBS_NF_VL_COFINS_RETIDO
        '
        Me.OBS_NF_VL_COFINS_RETIDO.Name = "OBS_NF_VL_COFINS_RETIDO"
        Me.OBS_NF_VL_COFINS_RETIDO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_COFINS_RETIDO.Text = "Valor COFINS Retido"
        '
        'OBS_NF_VL_ISS
        '
        Me.OBS_NF_VL_ISS.Name = "OBS_NF_VL_ISS"
        Me.OBS_NF_VL_ISS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_ISS.Text = "Valor ISS"
        '
        'OBS_NF_VL_ISS_RETIDO
        '
        Me.OBS_NF_VL_ISS_RETIDO.Name = "OBS_NF_VL_ISS_RETIDO"
        Me.OBS_NF_VL_ISS_RETIDO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_ISS_RETIDO.Text = "Valor ISS Retido"
        '
        'OBS_NF_VL_INSS
        '
        Me.OBS_NF_VL_INSS.Name = "OBS_NF_VL_INSS"
        Me.OBS_NF_VL_INSS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_INSS.Text = "Valor INSS "
        '
        'OBS_NF_VL_INSS_RETIDO
        '
        Me.OBS_NF_VL_INSS_RETIDO.Name = "OBS_NF_VL_INSS_RETIDO"
        Me.OBS_NF_VL_INSS_RETIDO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_INSS_RETIDO.Text = "Valor INSS Retido"
        '
        'OBS_NF_VL_CSLL
        '
        Me.OBS_NF_VL_CSLL.Name = "OBS_NF_VL_CSLL"
        Me.OBS_NF_VL_CSLL.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_CSLL.Text = "Valor CSLL"
        '
        'OBS_NF_VL_CSLL_RETIDO
        '
        Me.OBS_NF_VL_CSLL_RETIDO.Name = "OBS_NF_VL_CSLL_RETIDO"
        Me.OBS_NF_VL_CSLL_RETIDO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_CSLL_RETIDO.Text = "Valor CSLL Retido"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(341, 6)
        Me.ToolStripMenuItem1.Visible = False
        '
        'OBS_NF_AL_ICMS_DENTRO_UF
        '
        Me.OBS_NF_AL_ICMS_DENTRO_UF.Name = "OBS_NF_AL_ICMS_DENTRO_UF"
        Me.OBS_NF_AL_ICMS_DENTRO_UF.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_AL_ICMS_DENTRO_UF.Text = "Aliquota ICMS - Cadastro Produto"
        Me.OBS_NF_AL_ICMS_DENTRO_UF.Visible = False
        '
        'OBS_NF_NR_MARGEM_SITUACAO_TRIBUTARIA
        '
        Me.OBS_NF_NR_MARGEM_SITUACAO_TRIBUTARIA.Name = "OBS_NF_NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.OBS_NF_NR_MARGEM_SITUACAO_TRIBUTARIA.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_NR_MARGEM_SITUACAO_TRIBUTARIA.Text = "Margem Substituição Tributária - Cadastro Produto"
        Me.OBS_NF_NR_MARGEM_SITUACAO_TRIBUTARIA.Visible = False
        '
        'OBS_NF_VL_CUSTO_MEDIO
        '
        Me.OBS_NF_VL_CUSTO_MEDIO.Name = "OBS_NF_VL_CUSTO_MEDIO"
        Me.OBS_NF_VL_CUSTO_MEDIO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_CUSTO_MEDIO.Text = "Valor Custo Médio"
        Me.OBS_NF_VL_CUSTO_MEDIO.Visible = False
        '
        'OBS_NF_VL_ULTIMA_COMPRA
        '
        Me.OBS_NF_VL_ULTIMA_COMPRA.Name = "OBS_NF_VL_ULTIMA_COMPRA"
        Me.OBS_NF_VL_ULTIMA_COMPRA.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_ULTIMA_COMPRA.Text = "Valor da Última Compra"
        Me.OBS_NF_VL_ULTIMA_COMPRA.Visible = False
        '
        'OBS_NF_VL_CUSTO_FINAL_MEDIO
        '
        Me.OBS_NF_VL_CUSTO_FINAL_MEDIO.Name = "OBS_NF_VL_CUSTO_FINAL_MEDIO"
        Me.OBS_NF_VL_CUSTO_FINAL_MEDIO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_CUSTO_FINAL_MEDIO.Text = "Valor Custo Final Médio"
        Me.OBS_NF_VL_CUSTO_FINAL_MEDIO.Visible = False
        '
        'OBS_NF_VL_CUSTO_FINAL
        '
        Me.OBS_NF_VL_CUSTO_FINAL.Name = "OBS_NF_VL_CUSTO_FINAL"
        Me.OBS_NF_VL_CUSTO_FINAL.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VL_CUSTO_FINAL.Text = "Valor Custo Final"
        Me.OBS_NF_VL_CUSTO_FINAL.Visible = False
        '
        'OBS_NF_VALOR_FRETE_FOB
        '
        Me.OBS_NF_VALOR_FRETE_FOB.Name = "OBS_NF_VALOR_FRETE_FOB"
        Me.OBS_NF_VALOR_FRETE_FOB.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_VALOR_FRETE_FOB.Text = "Valor Rateado Frete FOB"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(341, 6)
        '
        'OBS_NF_DT_EMISSAO
        '
        Me.OBS_NF_DT_EMISSAO.Name = "OBS_NF_DT_EMISSAO"
        Me.OBS_NF_DT_EMISSAO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_DT_EMISSAO.Text = "Data de Emissão"
        '
        'OBS_NF_DIA
        '
        Me.OBS_NF_DIA.Name = "OBS_NF_DIA"
        Me.OBS_NF_DIA.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_DIA.Text = "Dia"
        '
        'OBS_NF_MES
        '
        Me.OBS_NF_MES.Name = "OBS_NF_MES"
        Me.OBS_NF_MES.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_MES.Text = "Mês"
        '
        'OBS_NF_ANO
        '
        Me.OBS_NF_ANO.Name = "OBS_NF_ANO"
        Me.OBS_NF_ANO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_NF_ANO.Text = "Ano"
        '
        'mnu_Observacao_Item
        '
        Me.mnu_Observacao_Item.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OBS_ITEM_NR_QUANTIDADE, Me.OBS_ITEM_VL_TOTAL, Me.OBS_ITEM_AL_ICMS, Me.OBS_ITEM_AL_ICMS_SUBST, Me.OBS_ITEM_AL_ICMS_ANTIGA, Me.OBS_ITEM_AL_IPI, Me.OBS_ITEM_AL_MARGEM_SUBST, Me.OBS_ITEM_VL_BASE_ICMS, Me.OBS_ITEM_VL_BASE_ICMS_SUBST, Me.OBS_ITEM_VL_BASE_IPI, Me.OBS_ITEM_VL_ICMS, Me.OBS_ITEM_VL_ICMS_SUBST, Me.OBS_ITEM_VL_ICMS_DESONERADO, Me.OBS_ITEM_VL_IPI, Me.OBS_ITEM_AL_FCP, Me.OBS_ITEM_AL_FCP_ST, Me.OBS_ITEM_VL_FCP, Me.OBS_ITEM_VL_FCP_ST, Me.OBS_ITEM_VL_FRETE, Me.OBS_ITEM_VL_FRETEAP, Me.OBS_ITEM_VALOR_FRETE_FOB, Me.OBS_ITEM_VL_SEGURO, Me.OBS_ITEM_VL_OUTRAS, Me.OBS_ITEM_VL_DESCONTO_RATEADO, Me.OBS_ITEM_VL_DESCONTO_ITEM, Me.ToolStripSeparator1, Me.OBS_ITEM_AL_ICMS_DENTRO_UF, Me.OBS_ITEM_NR_MARGEM_SITUACAO_TRIBUTARIA, Me.OBS_ITEM_VL_CUSTO_MEDIO, Me.OBS_ITEM_VL_ULTIMA_COMPRA, Me.OBS_ITEM_VL_CUSTO_REPOSICAO, Me.OBS_ITEM_VL_CUSTO_FINAL_MEDIO, Me.OBS_ITEM_VL_CUSTO_FINAL, Me.OBS_ITEM_VL_CUSTO_FINAL_APONTADO, Me.OBS_ITEM_NR_PESO_BRUTO, Me.OBS_ITEM_NR_PESO_LIQUIDO, Me.OBS_ITEM_NR_INDICE_CALCULO_QUANTIDADE_PESO, Me.ToolStripMenuItem4, Me.OBS_ITEM_DIA, Me.OBS_ITEM_MES, Me.OBS_ITEM_ANO, Me.OBS_ITEM_DS_OBS_LOTE, Me.OBS_ITEM_NR_MARGEM_ST_CNAE})
        Me.mnu_Observacao_Item.Name = "mnu_Relatorios"
        Me.mnu_Observacao_Item.Size = New System.Drawing.Size(345, 918)
        '
        'OBS_ITEM_NR_QUANTIDADE
        '
        Me.OBS_ITEM_NR_QUANTIDADE.Name = "OBS_ITEM_NR_QUANTIDADE"
        Me.OBS_ITEM_NR_QUANTIDADE.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_NR_QUANTIDADE.Text = "Quantidade"
        '
        'OBS_ITEM_VL_TOTAL
        '
        Me.OBS_ITEM_VL_TOTAL.Name = "OBS_ITEM_VL_TOTAL"
        Me.OBS_ITEM_VL_TOTAL.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_TOTAL.Text = "Valor dos Produtos"
        '
        'OBS_ITEM_AL_ICMS
        '
        Me.OBS_ITEM_AL_ICMS.Name = "OBS_ITEM_AL_ICMS"
        Me.OBS_ITEM_AL_ICMS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_AL_ICMS.Text = "Aliquota ICMS"
        '
        'OBS_ITEM_AL_ICMS_SUBST
        '
        Me.OBS_ITEM_AL_ICMS_SUBST.Name = "OBS_ITEM_AL_ICMS_SUBST"
        Me.OBS_ITEM_AL_ICMS_SUBST.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_AL_ICMS_SUBST.Text = "Aliquota ICMS Substituição"
        '
        'OBS_ITEM_AL_ICMS_ANTIGA
        '
        Me.OBS_ITEM_AL_ICMS_ANTIGA.Name = "OBS_ITEM_AL_ICMS_ANTIGA"
        Me.OBS_ITEM_AL_ICMS_ANTIGA.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_AL_ICMS_ANTIGA.Text = "Alíquota ICMS - Anterior Zerar ICMS"
        '
        'OBS_ITEM_AL_IPI
        '
        Me.OBS_ITEM_AL_IPI.Name = "OBS_ITEM_AL_IPI"
        Me.OBS_ITEM_AL_IPI.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_AL_IPI.Text = "Aliquota IPI"
        '
        'OBS_ITEM_AL_MARGEM_SUBST
        '
        Me.OBS_ITEM_AL_MARGEM_SUBST.Name = "OBS_ITEM_AL_MARGEM_SUBST"
        Me.OBS_ITEM_AL_MARGEM_SUBST.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_AL_MARGEM_SUBST.Text = "Margem Substituição Tributária"
        '
        'OBS_ITEM_VL_BASE_ICMS
        '
        Me.OBS_ITEM_VL_BASE_ICMS.Name = "OBS_ITEM_VL_BASE_ICMS"
        Me.OBS_ITEM_VL_BASE_ICMS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_BASE_ICMS.Text = "Valor Base ICMS"
        '
        'OBS_ITEM_VL_BASE_ICMS_SUBST
        '
        Me.OBS_ITEM_VL_BASE_ICMS_SUBST.Name = "OBS_ITEM_VL_BASE_ICMS_SUBST"
        Me.OBS_ITEM_VL_BASE_ICMS_SUBST.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_BASE_ICMS_SUBST.Text = "Valor Base ICMS Substituição"
        '
        'OBS_ITEM_VL_BASE_IPI
        '
        Me.OBS_ITEM_VL_BASE_IPI.Name = "OBS_ITEM_VL_BASE_IPI"
        Me.OBS_ITEM_VL_BASE_IPI.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_BASE_IPI.Text = "Valor Base IPI"
        '
        'OBS_ITEM_VL_ICMS
        '
        Me.OBS_ITEM_VL_ICMS.Name = "OBS_ITEM_VL_ICMS"
        Me.OBS_ITEM_VL_ICMS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_ICMS.Text = "Valor ICMS"
        '
        'OBS_ITEM_VL_ICMS_SUBST
        '
        Me.OBS_ITEM_VL_ICMS_SUBST.Name = "OBS_ITEM_VL_ICMS_SUBST"
        Me.OBS_ITEM_VL_ICMS_SUBST.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_ICMS_SUBST.Text = "Valor ICMS Substituição"
        '
        'OBS_ITEM_VL_ICMS_DESONERADO
        '
        Me.OBS_ITEM_VL_ICMS_DESONERADO.Name = "OBS_ITEM_VL_ICMS_DESONERADO"
        Me.OBS_ITEM_VL_ICMS_DESONERADO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_ICMS_DESONERADO.Text = "Valor ICMS Desonerado"
        '
        'OBS_ITEM_VL_IPI
        '
        Me.OBS_ITEM_VL_IPI.Name = "OBS_ITEM_VL_IPI"
        Me.OBS_ITEM_VL_IPI.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_IPI.Text = "Valor IPI"
        '
        'OBS_ITEM_AL_FCP
        '
        Me.OBS_ITEM_AL_FCP.Name = "OBS_ITEM_AL_FCP"
        Me.OBS_ITEM_AL_FCP.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_AL_FCP.Text = "Alíquota FCP"
        '
        'OBS_ITEM_AL_FCP_ST
        '
        Me.OBS_ITEM_AL_FCP_ST.Name = "OBS_ITEM_AL_FCP_ST"
        Me.OBS_ITEM_AL_FCP_ST.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_AL_FCP_ST.Text = "Alíquota FCP ST"
        '
        'OBS_ITEM_VL_FCP
        '
        Me.OBS_ITEM_VL_FCP.Name = "OBS_ITEM_VL_FCP"
        Me.OBS_ITEM_VL_FCP.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_FCP.Text = "Valor FCP"
        '
        'OBS_ITEM_VL_FCP_ST
        '
        Me.OBS_ITEM_VL_FCP_ST.Name = "OBS_ITEM_VL_FCP_ST"
        Me.OBS_ITEM_VL_FCP_ST.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_FCP_ST.Text = "Valor FCP ST"
        '
        'OBS_ITEM_VL_FRETE
        '
        Me.OBS_ITEM_VL_FRETE.Name = "OBS_ITEM_VL_FRETE"
        Me.OBS_ITEM_VL_FRETE.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_FRETE.Text = "Valor Rateado Frete Nota Fiscal"
        '
        'OBS_ITEM_VL_FRETEAP
        '
        Me.OBS_ITEM_VL_FRETEAP.Name = "OBS_ITEM_VL_FRETEAP"
        Me.OBS_ITEM_VL_FRETEAP.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_FRETEAP.Text = "Valor Rateado Frete à Pagar"
        '
        'OBS_ITEM_VALOR_FRETE_FOB
        '
        Me.OBS_ITEM_VALOR_FRETE_FOB.Name = "OBS_ITEM_VALOR_FRETE_FOB"
        Me.OBS_ITEM_VALOR_FRETE_FOB.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VALOR_FRETE_FOB.Text = "Valor Rateado Frete FOB"
        '
        'OBS_ITEM_VL_SEGURO
        '
        Me.OBS_ITEM_VL_SEGURO.Name = "OBS_ITEM_VL_SEGURO"
        Me.OBS_ITEM_VL_SEGURO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_SEGURO.Text = "Valor Rateado Seguro"
        '
        'OBS_ITEM_VL_OUTRAS
        '
        Me.OBS_ITEM_VL_OUTRAS.Name = "OBS_ITEM_VL_OUTRAS"
        Me.OBS_ITEM_VL_OUTRAS.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_OUTRAS.Text = "Valor Rateado Outras"
        '
        'OBS_ITEM_VL_DESCONTO_RATEADO
        '
        Me.OBS_ITEM_VL_DESCONTO_RATEADO.Name = "OBS_ITEM_VL_DESCONTO_RATEADO"
        Me.OBS_ITEM_VL_DESCONTO_RATEADO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_DESCONTO_RATEADO.Text = "Valor Rateado Desconto"
        '
        'OBS_ITEM_VL_DESCONTO_ITEM
        '
        Me.OBS_ITEM_VL_DESCONTO_ITEM.Name = "OBS_ITEM_VL_DESCONTO_ITEM"
        Me.OBS_ITEM_VL_DESCONTO_ITEM.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_DESCONTO_ITEM.Text = "Valor Desconto Item"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(341, 6)
        '
        'OBS_ITEM_AL_ICMS_DENTRO_UF
        '
        Me.OBS_ITEM_AL_ICMS_DENTRO_UF.Name = "OBS_ITEM_AL_ICMS_DENTRO_UF"
        Me.OBS_ITEM_AL_ICMS_DENTRO_UF.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_AL_ICMS_DENTRO_UF.Text = "Aliquota ICMS - Cadastro Produto"
        '
        'OBS_ITEM_NR_MARGEM_SITUACAO_TRIBUTARIA
        '
        Me.OBS_ITEM_NR_MARGEM_SITUACAO_TRIBUTARIA.Name = "OBS_ITEM_NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.OBS_ITEM_NR_MARGEM_SITUACAO_TRIBUTARIA.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_NR_MARGEM_SITUACAO_TRIBUTARIA.Text = "Margem Substituição Tributária - Cadastro Produto"
        '
        'OBS_ITEM_VL_CUSTO_MEDIO
        '
        Me.OBS_ITEM_VL_CUSTO_MEDIO.Name = "OBS_ITEM_VL_CUSTO_MEDIO"
        Me.OBS_ITEM_VL_CUSTO_MEDIO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_CUSTO_MEDIO.Text = "Valor Custo Médio"
        '
        'OBS_ITEM_VL_ULTIMA_COMPRA
        '
        Me.OBS_ITEM_VL_ULTIMA_COMPRA.Name = "OBS_ITEM_VL_ULTIMA_COMPRA"
        Me.OBS_ITEM_VL_ULTIMA_COMPRA.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_ULTIMA_COMPRA.Text = "Valor da Última Compra"
        '
        'OBS_ITEM_VL_CUSTO_REPOSICAO
        '
        Me.OBS_ITEM_VL_CUSTO_REPOSICAO.Name = "OBS_ITEM_VL_CUSTO_REPOSICAO"
        Me.OBS_ITEM_VL_CUSTO_REPOSICAO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_CUSTO_REPOSICAO.Text = "Valor Custo Reposição"
        '
        'OBS_ITEM_VL_CUSTO_FINAL_MEDIO
        '
        Me.OBS_ITEM_VL_CUSTO_FINAL_MEDIO.Name = "OBS_ITEM_VL_CUSTO_FINAL_MEDIO"
        Me.OBS_ITEM_VL_CUSTO_FINAL_MEDIO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_CUSTO_FINAL_MEDIO.Text = "Valor Custo Final Médio"
        '
        'OBS_ITEM_VL_CUSTO_FINAL
        '
        Me.OBS_ITEM_VL_CUSTO_FINAL.Name = "OBS_ITEM_VL_CUSTO_FINAL"
        Me.OBS_ITEM_VL_CUSTO_FINAL.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_CUSTO_FINAL.Text = "Valor Custo Final"
        '
        'OBS_ITEM_VL_CUSTO_FINAL_APONTADO
        '
        Me.OBS_ITEM_VL_CUSTO_FINAL_APONTADO.Name = "OBS_ITEM_VL_CUSTO_FINAL_APONTADO"
        Me.OBS_ITEM_VL_CUSTO_FINAL_APONTADO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_VL_CUSTO_FINAL_APONTADO.Text = "Valor Custo Final Apontado"
        '
        'OBS_ITEM_NR_PESO_BRUTO
        '
        Me.OBS_ITEM_NR_PESO_BRUTO.Name = "OBS_ITEM_NR_PESO_BRUTO"
        Me.OBS_ITEM_NR_PESO_BRUTO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_NR_PESO_BRUTO.Text = "Peso Bruto"
        '
        'OBS_ITEM_NR_PESO_LIQUIDO
        '
        Me.OBS_ITEM_NR_PESO_LIQUIDO.Name = "OBS_ITEM_NR_PESO_LIQUIDO"
        Me.OBS_ITEM_NR_PESO_LIQUIDO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_NR_PESO_LIQUIDO.Text = "Peso Liquido"
        '
        'OBS_ITEM_NR_INDICE_CALCULO_QUANTIDADE_PESO
        '
        Me.OBS_ITEM_NR_INDICE_CALCULO_QUANTIDADE_PESO.Name = "OBS_ITEM_NR_INDICE_CALCULO_QUANTIDADE_PESO"
        Me.OBS_ITEM_NR_INDICE_CALCULO_QUANTIDADE_PESO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_NR_INDICE_CALCULO_QUANTIDADE_PESO.Text = "Índice/Peso para Cálculo da Quantidade"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(341, 6)
        '
        'OBS_ITEM_DIA
        '
        Me.OBS_ITEM_DIA.Name = "OBS_ITEM_DIA"
        Me.OBS_ITEM_DIA.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_DIA.Text = "Dia"
        '
        'OBS_ITEM_MES
        '
        Me.OBS_ITEM_MES.Name = "OBS_ITEM_MES"
        Me.OBS_ITEM_MES.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_MES.Text = "Mês"
        '
        'OBS_ITEM_ANO
        '
        Me.OBS_ITEM_ANO.Name = "OBS_ITEM_ANO"
        Me.OBS_ITEM_ANO.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_ANO.Text = "Ano"
        '
        'OBS_ITEM_DS_OBS_LOTE
        '
        Me.OBS_ITEM_DS_OBS_LOTE.Name = "OBS_ITEM_DS_OBS_LOTE"
        Me.OBS_ITEM_DS_OBS_LOTE.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_DS_OBS_LOTE.Text = "Observação Lote"
        '
        'OBS_ITEM_NR_MARGEM_ST_CNAE
        '
        Me.OBS_ITEM_NR_MARGEM_ST_CNAE.Name = "OBS_ITEM_NR_MARGEM_ST_CNAE"
        Me.OBS_ITEM_NR_MARGEM_ST_CNAE.Size = New System.Drawing.Size(344, 22)
        Me.OBS_ITEM_NR_MARGEM_ST_CNAE.Text = "% MVA. Cnae"
        '
        'mn_Outras_Notas
        '
        Me.mn_Outras_Notas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OUTRAS_NR_QUANTIDADE, Me.OUTRAS_VL_UNITARIO, Me.OUTRAS_VL_TOTAL, Me.OUTRAS_AL_ICMS, Me.OUTRAS_AL_ICMS_SUBST, Me.OUTRAS_AL_PIS, Me.OUTRAS_AL_COFINS, Me.OUTRAS_AL_IPI, Me.OUTRAS_AL_MARGEM_SUBST, Me.OUTRAS_PR_REDUCAO, Me.OUTRAS_VL_BASE_ICMS, Me.OUTRAS_VL_BASE_ICMS_SUBST, Me.OUTRAS_VL_BASE_IPI, Me.OUTRAS_VL_ICMS, Me.OUTRAS_VL_ICMS_SUBST, Me.OUTRAS_VL_IPI, Me.OUTRAS_VL_FRETE, Me.OUTRAS_VL_FRETEAP, Me.OUTRAS_VL_SEGURO, Me.OUTRAS_VL_OUTRAS, Me.OUTRAS_VL_DESCONTO_RATEADO, Me.OUTRAS_VL_DESCONTO_ITEM, Me.OUTRAS_VL_PIS, Me.OUTRAS_VL_COFINS, Me.ToolStripMenuItem7, Me.OUTRAS_DIA, Me.OUTRAS_MES, Me.OUTRAS_ANO})
        Me.mn_Outras_Notas.Name = "mnu_Relatorios"
        Me.mn_Outras_Notas.Size = New System.Drawing.Size(241, 604)
        '
        'OUTRAS_NR_QUANTIDADE
        '
        Me.OUTRAS_NR_QUANTIDADE.Name = "OUTRAS_NR_QUANTIDADE"
        Me.OUTRAS_NR_QUANTIDADE.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_NR_QUANTIDADE.Text = "Quantidade"
        '
        'OUTRAS_VL_UNITARIO
        '
        Me.OUTRAS_VL_UNITARIO.Name = "OUTRAS_VL_UNITARIO"
        Me.OUTRAS_VL_UNITARIO.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_UNITARIO.Text = "Valor Unitário"
        '
        'OUTRAS_VL_TOTAL
        '
        Me.OUTRAS_VL_TOTAL.Name = "OUTRAS_VL_TOTAL"
        Me.OUTRAS_VL_TOTAL.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_TOTAL.Text = "Valor dos Produtos"
        '
        'OUTRAS_AL_ICMS
        '
        Me.OUTRAS_AL_ICMS.Name = "OUTRAS_AL_ICMS"
        Me.OUTRAS_AL_ICMS.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_AL_ICMS.Text = "Aliquota ICMS"
        '
        'OUTRAS_AL_ICMS_SUBST
        '
        Me.OUTRAS_AL_ICMS_SUBST.Name = "OUTRAS_AL_ICMS_SUBST"
        Me.OUTRAS_AL_ICMS_SUBST.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_AL_ICMS_SUBST.Text = "Aliquota ICMS Substituição"
        '
        'OUTRAS_AL_PIS
        '
        Me.OUTRAS_AL_PIS.Name = "OUTRAS_AL_PIS"
        Me.OUTRAS_AL_PIS.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_AL_PIS.Text = "Alíquota PIS"
        '
        'OUTRAS_AL_COFINS
        '
        Me.OUTRAS_AL_COFINS.Name = "OUTRAS_AL_COFINS"
        Me.OUTRAS_AL_COFINS.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_AL_COFINS.Text = "Alíquota COFINS"
        '
        'OUTRAS_AL_IPI
        '
        Me.OUTRAS_AL_IPI.Name = "OUTRAS_AL_IPI"
        Me.OUTRAS_AL_IPI.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_AL_IPI.Text = "Aliquota IPI"
        '
        'OUTRAS_AL_MARGEM_SUBST
        '
        Me.OUTRAS_AL_MARGEM_SUBST.Name = "OUTRAS_AL_MARGEM_SUBST"
        Me.OUTRAS_AL_MARGEM_SUBST.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_AL_MARGEM_SUBST.Text = "Margem Substituição Tributária"
        '
        'OUTRAS_PR_REDUCAO
        '
        Me.OUTRAS_PR_REDUCAO.Name = "OUTRAS_PR_REDUCAO"
        Me.OUTRAS_PR_REDUCAO.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_PR_REDUCAO.Text = "Percentual Redução ICMS"
        '
        'OUTRAS_VL_BASE_ICMS
        '
        Me.OUTRAS_VL_BASE_ICMS.Name = "OUTRAS_VL_BASE_ICMS"
        Me.OUTRAS_VL_BASE_ICMS.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_BASE_ICMS.Text = "Valor Base ICMS"
        '
        'OUTRAS_VL_BASE_ICMS_SUBST
        '
        Me.OUTRAS_VL_BASE_ICMS_SUBST.Name = "OUTRAS_VL_BASE_ICMS_SUBST"
        Me.OUTRAS_VL_BASE_ICMS_SUBST.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_BASE_ICMS_SUBST.Text = "Valor Base ICMS Substituição"
        '
        'OUTRAS_VL_BASE_IPI
        '
        Me.OUTRAS_VL_BASE_IPI.Name = "OUTRAS_VL_BASE_IPI"
        Me.OUTRAS_VL_BASE_IPI.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_BASE_IPI.Text = "Valor Base IPI"
        '
        'OUTRAS_VL_ICMS
        '
        Me.OUTRAS_VL_ICMS.Name = "OUTRAS_VL_ICMS"
        Me.OUTRAS_VL_ICMS.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_ICMS.Text = "Valor ICMS"
        '
        'OUTRAS_VL_ICMS_SUBST
        '
        Me.OUTRAS_VL_ICMS_SUBST.Name = "OUTRAS_VL_ICMS_SUBST"
        Me.OUTRAS_VL_ICMS_SUBST.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_ICMS_SUBST.Text = "Valor ICMS Substituição"
        '
        'OUTRAS_VL_IPI
        '
        Me.OUTRAS_VL_IPI.Name = "OUTRAS_VL_IPI"
        Me.OUTRAS_VL_IPI.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_IPI.Text = "Valor IPI"
        '
        'OUTRAS_VL_FRETE
        '
        Me.OUTRAS_VL_FRETE.Name = "OUTRAS_VL_FRETE"
        Me.OUTRAS_VL_FRETE.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_FRETE.Text = "Valor Rateado Frete Nota Fiscal"
        '
        'OUTRAS_VL_FRETEAP
        '
        Me.OUTRAS_VL_FRETEAP.Name = "OUTRAS_VL_FRETEAP"
        Me.OUTRAS_VL_FRETEAP.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_FRETEAP.Text = "Valor Rateado Frete à Pagar"
        '
        'OUTRAS_VL_SEGURO
        '
        Me.OUTRAS_VL_SEGURO.Name = "OUTRAS_VL_SEGURO"
        Me.OUTRAS_VL_SEGURO.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_SEGURO.Text = "Valor Rateado Seguro"
        '
        'OUTRAS_VL_OUTRAS
        '
        Me.OUTRAS_VL_OUTRAS.Name = "OUTRAS_VL_OUTRAS"
        Me.OUTRAS_VL_OUTRAS.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_OUTRAS.Text = "Valor Rateado Outras"
        '
        'OUTRAS_VL_DESCONTO_RATEADO
        '
        Me.OUTRAS_VL_DESCONTO_RATEADO.Name = "OUTRAS_VL_DESCONTO_RATEADO"
        Me.OUTRAS_VL_DESCONTO_RATEADO.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_DESCONTO_RATEADO.Text = "Valor Rateado Desconto"
        '
        'OUTRAS_VL_DESCONTO_ITEM
        '
        Me.OUTRAS_VL_DESCONTO_ITEM.Name = "OUTRAS_VL_DESCONTO_ITEM"
        Me.OUTRAS_VL_DESCONTO_ITEM.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_DESCONTO_ITEM.Text = "Valor Desconto Item"
        '
        'OUTRAS_VL_PIS
        '
        Me.OUTRAS_VL_PIS.Name = "OUTRAS_VL_PIS"
        Me.OUTRAS_VL_PIS.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_PIS.Text = "Valor PIS"
        '
        'OUTRAS_VL_COFINS
        '
        Me.OUTRAS_VL_COFINS.Name = "OUTRAS_VL_COFINS"
        Me.OUTRAS_VL_COFINS.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_VL_COFINS.Text = "Valor COFINS"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(237, 6)
        '
        'OUTRAS_DIA
        '
        Me.OUTRAS_DIA.Name = "OUTRAS_DIA"
        Me.OUTRAS_DIA.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_DIA.Text = "Dia"
        '
        'OUTRAS_MES
        '
        Me.OUTRAS_MES.Name = "OUTRAS_MES"
        Me.OUTRAS_MES.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_MES.Text = "Mês"
        '
        'OUTRAS_ANO
        '
        Me.OUTRAS_ANO.Name = "OUTRAS_ANO"
        Me.OUTRAS_ANO.Size = New System.Drawing.Size(240, 22)
        Me.OUTRAS_ANO.Text = "Ano"
        '
        'mnu_Impostos
        '
        Me.mnu_Impostos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IMPOSTOS_NR_QUANTIDADE, Me.IMPOSTOS_VL_UNITARIO, Me.IMPOSTOS_VL_TOTAL, Me.IMPOSTOS_AL_ICMS, Me.IMPOSTOS_AL_ICMS_SUBST, Me.IMPOSTOS_AL_ICMS_ANTIGA, Me.IMPOSTOS_AL_PIS, Me.IMPOSTOS_AL_COFINS, Me.IMPOSTOS_AL_IPI, Me.IMPOSTOS_AL_MARGEM_SUBST, Me.IMPOSTOS_PR_REDUCAO, Me.IMPOSTOS_PR_REDUCAO_ST, Me.IMPOSTOS_VL_BASE_ICMS, Me.IMPOSTOS_VL_BASE_ICMS_SUBST, Me.IMPOSTOS_VL_BASE_IPI, Me.IMPOSTOS_VL_ICMS, Me.IMPOSTOS_VL_ICMS_SUBST, Me.IMPOSTOS_VL_IPI, Me.IMPOSTOS_VL_FRETE, Me.IMPOSTOS_VL_FRETEAP, Me.IMPOSTOS_VL_FRETE_FOB, Me.IMPOSTOS_VL_SEGURO, Me.IMPOSTOS_VL_DESCONTO_RATEADO, Me.IMPOSTOS_VL_OUTRAS, Me.IMPOSTOS_VL_DESCONTO_ITEM, Me.IMPOSTOS_VL_PIS, Me.IMPOSTOS_VL_COFINS, Me.IMPOSTOS_VL_BASE_II, Me.IMPOSTOS_VL_II, Me.IMPOSTOS_VL_OUTRAS_ADICAO, Me.IMPOSTOS_VL_ADUANEIRO, Me.IMPOSTOS_VL_IOF, Me.ToolStripMenuItem2, Me.IMPOSTOS_VL_VALOR_PAUTA, Me.IMPOSTOS_PR_II, Me.ToolStripMenuItem9, Me.IMPOSTOS_AL_PIS_DACON_ENTRADA, Me.IMPOSTOS_AL_COFINS_DACON_ENTRADA, Me.IMPOSTOS_AL_PIS_DACON_SAIDA, Me.IMPOSTOS_AL_COFINS_DACON_SAIDA, Me.IMPOSTOS_NR_MARGEM_ST_CNAE, Me.IMPOSTOS_AL_ICMS_ESTADO_CLIENTE, Me.IMPOSTOS_PR_ICMS_DESTINO, Me.IMPOSTOS_PR_ICMS_REMETENTE, Me.ToolStripSeparator6, Me.IMPOSTOS_VL_PIS_RETIDO, Me.IMPOSTOS_VL_COFINS_RETIDO, Me.IMPOSTOS_VL_ISS_RETIDO, Me.IMPOSTOS_VL_INSS_RETIDO, Me.IMPOSTOS_VL_IRRF_RETIDO, Me.IMPOSTOS_VL_ICMS_SUBST_RETIDO, Me.IMPOSTOS_VL_CSLL_RETIDO})
        Me.mnu_Impostos.Name = "mnu_Relatorios"
        Me.mnu_Impostos.Size = New System.Drawing.Size(269, 1030)
        '
        'IMPOSTOS_NR_QUANTIDADE
        '
        Me.IMPOSTOS_NR_QUANTIDADE.Name = "IMPOSTOS_NR_QUANTIDADE"
        Me.IMPOSTOS_NR_QUANTIDADE.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_NR_QUANTIDADE.Text = "Quantidade"
        '
        'IMPOSTOS_VL_UNITARIO
        '
        Me.IMPOSTOS_VL_UNITARIO.Name = "IMPOSTOS_VL_UNITARIO"
        Me.IMPOSTOS_VL_UNITARIO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_UNITARIO.Text = "Valor Unitário"
        '
        'IMPOSTOS_VL_TOTAL
        '
        Me.IMPOSTOS_VL_TOTAL.Name = "IMPOSTOS_VL_TOTAL"
        Me.IMPOSTOS_VL_TOTAL.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_TOTAL.Text = "Valor dos Produtos"
        '
        'IMPOSTOS_AL_ICMS
        '
        Me.IMPOSTOS_AL_ICMS.Name = "IMPOSTOS_AL_ICMS"
        Me.IMPOSTOS_AL_ICMS.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_ICMS.Text = "Aliquota ICMS"
        '
        'IMPOSTOS_AL_ICMS_SUBST
        '
        Me.IMPOSTOS_AL_ICMS_SUBST.Name = "IMPOSTOS_AL_ICMS_SUBST"
        Me.IMPOSTOS_AL_ICMS_SUBST.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_ICMS_SUBST.Text = "Aliquota ICMS Substituição"
        '
        'IMPOSTOS_AL_ICMS_ANTIGA
        '
        Me.IMPOSTOS_AL_ICMS_ANTIGA.Name = "IMPOSTOS_AL_ICMS_ANTIGA"
        Me.IMPOSTOS_AL_ICMS_ANTIGA.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_ICMS_ANTIGA.Text = "Alíquota ICMS - Anterior Zerar ICMS"
        '
        'IMPOSTOS_AL_PIS
        '
        Me.IMPOSTOS_AL_PIS.Name = "IMPOSTOS_AL_PIS"
        Me.IMPOSTOS_AL_PIS.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_PIS.Text = "Alíquota PIS"
        '
        'IMPOSTOS_AL_COFINS
        '
        Me.IMPOSTOS_AL_COFINS.Name = "IMPOSTOS_AL_COFINS"
        Me.IMPOSTOS_AL_COFINS.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_COFINS.Text = "Alíquota COFINS"
        '
        'IMPOSTOS_AL_IPI
        '
        Me.IMPOSTOS_AL_IPI.Name = "IMPOSTOS_AL_IPI"
        Me.IMPOSTOS_AL_IPI.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_IPI.Text = "Aliquota IPI"
        '
        'IMPOSTOS_AL_MARGEM_SUBST
        '
        Me.IMPOSTOS_AL_MARGEM_SUBST.Name = "IMPOSTOS_AL_MARGEM_SUBST"
        Me.IMPOSTOS_AL_MARGEM_SUBST.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_MARGEM_SUBST.Text = "Margem Substituição Tributária"
        '
        'IMPOSTOS_PR_REDUCAO
        '
        Me.IMPOSTOS_PR_REDUCAO.Name = "IMPOSTOS_PR_REDUCAO"
        Me.IMPOSTOS_PR_REDUCAO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_PR_REDUCAO.Text = "Percentual Redução ICMS"
        '
        'IMPOSTOS_PR_REDUCAO_ST
        '
        Me.IMPOSTOS_PR_REDUCAO_ST.Name = "IMPOSTOS_PR_REDUCAO_ST"
        Me.IMPOSTOS_PR_REDUCAO_ST.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_PR_REDUCAO_ST.Text = "Percentual Redução ICMS ST"
        '
        'IMPOSTOS_VL_BASE_ICMS
        '
        Me.IMPOSTOS_VL_BASE_ICMS.Name = "IMPOSTOS_VL_BASE_ICMS"
        Me.IMPOSTOS_VL_BASE_ICMS.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_BASE_ICMS.Text = "Valor Base ICMS"
        '
        'IMPOSTOS_VL_BASE_ICMS_SUBST
        '
        Me.IMPOSTOS_VL_BASE_ICMS_SUBST.Name = "IMPOSTOS_VL_BASE_ICMS_SUBST"
        Me.IMPOSTOS_VL_BASE_ICMS_SUBST.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_BASE_ICMS_SUBST.Text = "Valor Base ICMS Substituição"
        '
        'IMPOSTOS_VL_BASE_IPI
        '
        Me.IMPOSTOS_VL_BASE_IPI.Name = "IMPOSTOS_VL_BASE_IPI"
        Me.IMPOSTOS_VL_BASE_IPI.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_BASE_IPI.Text = "Valor Base IPI"
        '
        'IMPOSTOS_VL_ICMS
        '
        Me.IMPOSTOS_VL_ICMS.Name = "IMPOSTOS_VL_ICMS"
        Me.IMPOSTOS_VL_ICMS.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_ICMS.Text = "Valor ICMS"
        '
        'IMPOSTOS_VL_ICMS_SUBST
        '
        Me.IMPOSTOS_VL_ICMS_SUBST.Name = "IMPOSTOS_VL_ICMS_SUBST"
        Me.IMPOSTOS_VL_ICMS_SUBST.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_ICMS_SUBST.Text = "Valor ICMS Substituição"
        '
        'IMPOSTOS_VL_IPI
        '
        Me.IMPOSTOS_VL_IPI.Name = "IMPOSTOS_VL_IPI"
        Me.IMPOSTOS_VL_IPI.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_IPI.Text = "Valor IPI"
        '
        'IMPOSTOS_VL_FRETE
        '
        Me.IMPOSTOS_VL_FRETE.Name = "IMPOSTOS_VL_FRETE"
        Me.IMPOSTOS_VL_FRETE.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_FRETE.Text = "Valor Rateado Frete Nota Fiscal"
        '
        'IMPOSTOS_VL_FRETEAP
        '
        Me.IMPOSTOS_VL_FRETEAP.Name = "IMPOSTOS_VL_FRETEAP"
        Me.IMPOSTOS_VL_FRETEAP.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_FRETEAP.Text = "Valor Rateado Frete à Pagar"
        '
        'IMPOSTOS_VL_FRETE_FOB
        '
        Me.IMPOSTOS_VL_FRETE_FOB.Name = "IMPOSTOS_VL_FRETE_FOB"
        Me.IMPOSTOS_VL_FRETE_FOB.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_FRETE_FOB.Text = "Valor Rateado Frete FOB"
        '
        'IMPOSTOS_VL_SEGURO
        '
        Me.IMPOSTOS_VL_SEGURO.Name = "IMPOSTOS_VL_SEGURO"
        Me.IMPOSTOS_VL_SEGURO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_SEGURO.Text = "Valor Rateado Seguro"
        '
        'IMPOSTOS_VL_DESCONTO_RATEADO
        '
        Me.IMPOSTOS_VL_DESCONTO_RATEADO.Name = "IMPOSTOS_VL_DESCONTO_RATEADO"
        Me.IMPOSTOS_VL_DESCONTO_RATEADO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_DESCONTO_RATEADO.Text = "Valor Rateado Desconto"
        '
        'IMPOSTOS_VL_OUTRAS
        '
        Me.IMPOSTOS_VL_OUTRAS.Name = "IMPOSTOS_VL_OUTRAS"
        Me.IMPOSTOS_VL_OUTRAS.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_OUTRAS.Text = "Valor Rateado Outras"
        '
        'IMPOSTOS_VL_DESCONTO_ITEM
        '
        Me.IMPOSTOS_VL_DESCONTO_ITEM.Name = "IMPOSTOS_VL_DESCONTO_ITEM"
        Me.IMPOSTOS_VL_DESCONTO_ITEM.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_DESCONTO_ITEM.Text = "Valor Desconto Item"
        '
        'IMPOSTOS_VL_PIS
        '
        Me.IMPOSTOS_VL_PIS.Name = "IMPOSTOS_VL_PIS"
        Me.IMPOSTOS_VL_PIS.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_PIS.Text = "Valor PIS"
        '
        'IMPOSTOS_VL_COFINS
        '
        Me.IMPOSTOS_VL_COFINS.Name = "IMPOSTOS_VL_COFINS"
        Me.IMPOSTOS_VL_COFINS.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_COFINS.Text = "Valor COFINS"
        '
        'IMPOSTOS_VL_BASE_II
        '
        Me.IMPOSTOS_VL_BASE_II.Name = "IMPOSTOS_VL_BASE_II"
        Me.IMPOSTOS_VL_BASE_II.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_BASE_II.Text = "Valor Base II"
        '
        'IMPOSTOS_VL_II
        '
        Me.IMPOSTOS_VL_II.Name = "IMPOSTOS_VL_II"
        Me.IMPOSTOS_VL_II.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_II.Text = "Valor II"
        '
        'IMPOSTOS_VL_OUTRAS_ADICAO
        '
        Me.IMPOSTOS_VL_OUTRAS_ADICAO.Name = "IMPOSTOS_VL_OUTRAS_ADICAO"
        Me.IMPOSTOS_VL_OUTRAS_ADICAO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_OUTRAS_ADICAO.Text = "Valor Outras Adição - NF Importação"
        '
        'IMPOSTOS_VL_ADUANEIRO
        '
        Me.IMPOSTOS_VL_ADUANEIRO.Name = "IMPOSTOS_VL_ADUANEIRO"
        Me.IMPOSTOS_VL_ADUANEIRO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_ADUANEIRO.Text = "Valor Despesas Aduaneiras"
        '
        'IMPOSTOS_VL_IOF
        '
        Me.IMPOSTOS_VL_IOF.Name = "IMPOSTOS_VL_IOF"
        Me.IMPOSTOS_VL_IOF.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_IOF.Text = "Valor I.O.F."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(265, 6)
        '
        'IMPOSTOS_VL_VALOR_PAUTA
        '
        Me.IMPOSTOS_VL_VALOR_PAUTA.Name = "IMPOSTOS_VL_VALOR_PAUTA"
        Me.IMPOSTOS_VL_VALOR_PAUTA.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_VALOR_PAUTA.Text = "Valor Pauta - Cadastro Produto"
        '
        'IMPOSTOS_PR_II
        '
        Me.IMPOSTOS_PR_II.Name = "IMPOSTOS_PR_II"
        Me.IMPOSTOS_PR_II.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_PR_II.Text = "% II - Cadastro do Produto"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(265, 6)
        '
        'IMPOSTOS_AL_PIS_DACON_ENTRADA
        '
        Me.IMPOSTOS_AL_PIS_DACON_ENTRADA.Name = "IMPOSTOS_AL_PIS_DACON_ENTRADA"
        Me.IMPOSTOS_AL_PIS_DACON_ENTRADA.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_PIS_DACON_ENTRADA.Text = "Alíquota PIS Dacon - Entrada"
        '
        'IMPOSTOS_AL_COFINS_DACON_ENTRADA
        '
        Me.IMPOSTOS_AL_COFINS_DACON_ENTRADA.Name = "IMPOSTOS_AL_COFINS_DACON_ENTRADA"
        Me.IMPOSTOS_AL_COFINS_DACON_ENTRADA.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_COFINS_DACON_ENTRADA.Text = "Alíquota COFINS Dacon - Entrada"
        '
        'IMPOSTOS_AL_PIS_DACON_SAIDA
        '
        Me.IMPOSTOS_AL_PIS_DACON_SAIDA.Name = "IMPOSTOS_AL_PIS_DACON_SAIDA"
        Me.IMPOSTOS_AL_PIS_DACON_SAIDA.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_PIS_DACON_SAIDA.Text = "Alíquota PIS Dacon - Saída"
        '
        'IMPOSTOS_AL_COFINS_DACON_SAIDA
        '
        Me.IMPOSTOS_AL_COFINS_DACON_SAIDA.Name = "IMPOSTOS_AL_COFINS_DACON_SAIDA"
        Me.IMPOSTOS_AL_COFINS_DACON_SAIDA.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_COFINS_DACON_SAIDA.Text = "Alíquota COFINS Dacon - Saída"
        '
        'IMPOSTOS_NR_MARGEM_ST_CNAE
        '
        Me.IMPOSTOS_NR_MARGEM_ST_CNAE.Name = "IMPOSTOS_NR_MARGEM_ST_CNAE"
        Me.IMPOSTOS_NR_MARGEM_ST_CNAE.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_NR_MARGEM_ST_CNAE.Text = "% MVA. Cnae"
        '
        'IMPOSTOS_AL_ICMS_ESTADO_CLIENTE
        '
        Me.IMPOSTOS_AL_ICMS_ESTADO_CLIENTE.Name = "IMPOSTOS_AL_ICMS_ESTADO_CLIENTE"
        Me.IMPOSTOS_AL_ICMS_ESTADO_CLIENTE.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_AL_ICMS_ESTADO_CLIENTE.Text = "Alíquota ICMS Dentro UF Destino"
        '
        'IMPOSTOS_PR_ICMS_DESTINO
        '
        Me.IMPOSTOS_PR_ICMS_DESTINO.Name = "IMPOSTOS_PR_ICMS_DESTINO"
        Me.IMPOSTOS_PR_ICMS_DESTINO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_PR_ICMS_DESTINO.Text = "% Partilha ICMS Destino"
        '
        'IMPOSTOS_PR_ICMS_REMETENTE
        '
        Me.IMPOSTOS_PR_ICMS_REMETENTE.Name = "IMPOSTOS_PR_ICMS_REMETENTE"
        Me.IMPOSTOS_PR_ICMS_REMETENTE.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_PR_ICMS_REMETENTE.Text = "% Partilha ICMS Remetente"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(265, 6)
        '
        'IMPOSTOS_VL_PIS_RETIDO
        '
        Me.IMPOSTOS_VL_PIS_RETIDO.Name = "IMPOSTOS_VL_PIS_RETIDO"
        Me.IMPOSTOS_VL_PIS_RETIDO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_PIS_RETIDO.Text = "Valor Retido Pis"
        '
        'IMPOSTOS_VL_COFINS_RETIDO
        '
        Me.IMPOSTOS_VL_COFINS_RETIDO.Name = "IMPOSTOS_VL_COFINS_RETIDO"
        Me.IMPOSTOS_VL_COFINS_RETIDO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_COFINS_RETIDO.Text = "Valor Retido Cofins"
        '
        'IMPOSTOS_VL_ISS_RETIDO
        '
        Me.IMPOSTOS_VL_ISS_RETIDO.Name = "IMPOSTOS_VL_ISS_RETIDO"
        Me.IMPOSTOS_VL_ISS_RETIDO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_ISS_RETIDO.Text = "Valor Retido ISS"
        '
        'IMPOSTOS_VL_INSS_RETIDO
        '
        Me.IMPOSTOS_VL_INSS_RETIDO.Name = "IMPOSTOS_VL_INSS_RETIDO"
        Me.IMPOSTOS_VL_INSS_RETIDO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_INSS_RETIDO.Text = "Valor Retido INSS"
        '
        'IMPOSTOS_VL_IRRF_RETIDO
        '
        Me.IMPOSTOS_VL_IRRF_RETIDO.Name = "IMPOSTOS_VL_IRRF_RETIDO"
        Me.IMPOSTOS_VL_IRRF_RETIDO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_IRRF_RETIDO.Text = "Valor Retido IRRF"
        '
        'IMPOSTOS_VL_ICMS_SUBST_RETIDO
        '
        Me.IMPOSTOS_VL_ICMS_SUBST_RETIDO.Name = "IMPOSTOS_VL_ICMS_SUBST_RETIDO"
        Me.IMPOSTOS_VL_ICMS_SUBST_RETIDO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_ICMS_SUBST_RETIDO.Text = "Valor Retido ICMS Subst"
        '
        'IMPOSTOS_VL_CSLL_RETIDO
        '
        Me.IMPOSTOS_VL_CSLL_RETIDO.Name = "IMPOSTOS_VL_CSLL_RETIDO"
        Me.IMPOSTOS_VL_CSLL_RETIDO.Size = New System.Drawing.Size(268, 22)
        Me.IMPOSTOS_VL_CSLL_RETIDO.Text = "Valor Retido CSLL"
        '
        'CONTABILIZACAO_VL_BASE_CBS
        '
        Me.CONTABILIZACAO_VL_BASE_CBS.Name = "CONTABILIZACAO_VL_BASE_CBS"
        Me.CONTABILIZACAO_VL_BASE_CBS.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_VL_BASE_CBS.Text = "Valor Base CBS"
        '
        'CONTABILIZACAO_VL_BASE_IBS_ESTADUAL
        '
        Me.CONTABILIZACAO_VL_BASE_IBS_ESTADUAL.Name = "CONTABILIZACAO_VL_BASE_IBS_ESTADUAL"
        Me.CONTABILIZACAO_VL_BASE_IBS_ESTADUAL.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_VL_BASE_IBS_ESTADUAL.Text = "Valor Base IBS Estadual"
        '
        'CONTABILIZACAO_VL_BASE_IBS_MUNICIPAL
        '
        Me.CONTABILIZACAO_VL_BASE_IBS_MUNICIPAL.Name = "CONTABILIZACAO_VL_BASE_IBS_MUNICIPAL"
        Me.CONTABILIZACAO_VL_BASE_IBS_MUNICIPAL.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_VL_BASE_IBS_MUNICIPAL.Text = "Valor Base IBS Municipal"
        '
        'CONTABILIZACAO_VL_BASE_IMPOSTO_SELETIVO
        '
        Me.CONTABILIZACAO_VL_BASE_IMPOSTO_SELETIVO.Name = "CONTABILIZACAO_VL_BASE_IMPOSTO_SELETIVO"
        Me.CONTABILIZACAO_VL_BASE_IMPOSTO_SELETIVO.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_VL_BASE_IMPOSTO_SELETIVO.Text = "Valor Base Imposto Seletivo"
        '
        'CONTABILIZACAO_VL_CBS
        '
        Me.CONTABILIZACAO_VL_CBS.Name = "CONTABILIZACAO_VL_CBS"
        Me.CONTABILIZACAO_VL_CBS.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_VL_CBS.Text = "Valor CBS"
        '
        'CONTABILIZACAO_VL_IBS_ESTADUAL
        '
        Me.CONTABILIZACAO_VL_IBS_ESTADUAL.Name = "CONTABILIZACAO_VL_IBS_ESTADUAL"
        Me.CONTABILIZACAO_VL_IBS_ESTADUAL.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_VL_IBS_ESTADUAL.Text = "Valor IBS Estadual"
        '
        'CONTABILIZACAO_VL_IBS_MUNICIPAL
        '
        Me.CONTABILIZACAO_VL_IBS_MUNICIPAL.Name = "CONTABILIZACAO_VL_IBS_MUNICIPAL"
        Me.CONTABILIZACAO_VL_IBS_MUNICIPAL.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_VL_IBS_MUNICIPAL.Text = "Valor IBS Municipal"
        '
        'CONTABILIZACAO_VL_IMPOSTO_SELETIVO
        '
        Me.CONTABILIZACAO_VL_IMPOSTO_SELETIVO.Name = "CONTABILIZACAO_VL_IMPOSTO_SELETIVO"
        Me.CONTABILIZACAO_VL_IMPOSTO_SELETIVO.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_VL_IMPOSTO_SELETIVO.Text = "Valor Imposto Seletivo"
        '
        'CONTABILIZACAO_ITEM_VL_BASE_CBS
        '
        Me.CONTABILIZACAO_ITEM_VL_BASE_CBS.Name = "CONTABILIZACAO_ITEM_VL_BASE_CBS"
        Me.CONTABILIZACAO_ITEM_VL_BASE_CBS.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_ITEM_VL_BASE_CBS.Text = "Valor Base CBS"
        '
        'CONTABILIZACAO_ITEM_VL_BASE_IBS_ESTADUAL
        '
        Me.CONTABILIZACAO_ITEM_VL_BASE_IBS_ESTADUAL.Name = "CONTABILIZACAO_ITEM_VL_BASE_IBS_ESTADUAL"
        Me.CONTABILIZACAO_ITEM_VL_BASE_IBS_ESTADUAL.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_ITEM_VL_BASE_IBS_ESTADUAL.Text = "Valor Base IBS Estadual"
        '
        'CONTABILIZACAO_ITEM_VL_BASE_IBS_MUNICIPAL
        '
        Me.CONTABILIZACAO_ITEM_VL_BASE_IBS_MUNICIPAL.Name = "CONTABILIZACAO_ITEM_VL_BASE_IBS_MUNICIPAL"
        Me.CONTABILIZACAO_ITEM_VL_BASE_IBS_MUNICIPAL.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_ITEM_VL_BASE_IBS_MUNICIPAL.Text = "Valor Base IBS Municipal"
        '
        'CONTABILIZACAO_ITEM_VL_BASE_IMPOSTO_SELETIVO
        '
        Me.CONTABILIZACAO_ITEM_VL_BASE_IMPOSTO_SELETIVO.Name = "CONTABILIZACAO_ITEM_VL_BASE_IMPOSTO_SELETIVO"
        Me.CONTABILIZACAO_ITEM_VL_BASE_IMPOSTO_SELETIVO.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_ITEM_VL_BASE_IMPOSTO_SELETIVO.Text = "Valor Base Imposto Seletivo"
        '
        'CONTABILIZACAO_ITEM_VL_CBS
        '
        Me.CONTABILIZACAO_ITEM_VL_CBS.Name = "CONTABILIZACAO_ITEM_VL_CBS"
        Me.CONTABILIZACAO_ITEM_VL_CBS.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_ITEM_VL_CBS.Text = "Valor CBS"
        '
        'CONTABILIZACAO_ITEM_VL_IBS_ESTADUAL
        '
        Me.CONTABILIZACAO_ITEM_VL_IBS_ESTADUAL.Name = "CONTABILIZACAO_ITEM_VL_IBS_ESTADUAL"
        Me.CONTABILIZACAO_ITEM_VL_IBS_ESTADUAL.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_ITEM_VL_IBS_ESTADUAL.Text = "Valor IBS Estadual"
        '
        'CONTABILIZACAO_ITEM_VL_IBS_MUNICIPAL
        '
        Me.CONTABILIZACAO_ITEM_VL_IBS_MUNICIPAL.Name = "CONTABILIZACAO_ITEM_VL_IBS_MUNICIPAL"
        Me.CONTABILIZACAO_ITEM_VL_IBS_MUNICIPAL.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_ITEM_VL_IBS_MUNICIPAL.Text = "Valor IBS Municipal"
        '
        'CONTABILIZACAO_ITEM_VL_IMPOSTO_SELETIVO
        '
        Me.CONTABILIZACAO_ITEM_VL_IMPOSTO_SELETIVO.Name = "CONTABILIZACAO_ITEM_VL_IMPOSTO_SELETIVO"
        Me.CONTABILIZACAO_ITEM_VL_IMPOSTO_SELETIVO.Size = New System.Drawing.Size(239, 22)
        Me.CONTABILIZACAO_ITEM_VL_IMPOSTO_SELETIVO.Text = "Valor Imposto Seletivo"
        '
        'mnu_Ordem_Servico_Observacao_Servico
        '
        Me.mnu_Ordem_Servico_Observacao_Servico.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OBS_OSS_NR_QUANTIDADE, Me.OBS_OSS_VL_TOTAL, Me.OBS_OSS_VL_UNITARIO, Me.OBS_OSS_DS_IDENTIFICACAO_DOT, Me.OBS_OSS_DS_IDENTIFICACAO_FOGO, Me.OBS_OSS_DS_MATRICULA, Me.OBS_OSS_DS_MARCA, Me.OBS_OSS_DS_MODELO, Me.ToolStripMenuItem5, Me.OBS_OSS_DIA, Me.OBS_OSS_MES, Me.OBS_OSS_ANO})
    End Sub
End Class
