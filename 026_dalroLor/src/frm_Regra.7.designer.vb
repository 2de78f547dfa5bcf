Partial Class frm_Regra
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Me.MARKUP_MINIMO_OP_PR_CUSTO_ALOCADO_MARKUP.Text = "% Custo Alocado Markup - Cadastro do Produto"
        Me.MARKUP_MINIMO_OP_PR_DESPESA_ALOCADA_MARKUP.Name = "MARKUP_MINIMO_OP_PR_DESPESA_ALOCADA_MARKUP"
        Me.MARKUP_MINIMO_OP_PR_DESPESA_ALOCADA_MARKUP.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_MINIMO_OP_PR_DESPESA_ALOCADA_MARKUP.Text = "% Despesa Alocada Markup - Cadastro do Produto"
        Me.MARKUP_MINIMO_OP_PR_II.Name = "MARKUP_MINIMO_OP_PR_II"
        Me.MARKUP_MINIMO_OP_PR_II.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_MINIMO_OP_PR_II.Text = "% II - Cadastro do Produto"
        Me.MARKUP_MINIMO_OP_NR_MARGEM_SITUACAO_TRIBUTARIA.Name = "MARKUP_MINIMO_OP_NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.MARKUP_MINIMO_OP_NR_MARGEM_SITUACAO_TRIBUTARIA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_MINIMO_OP_NR_MARGEM_SITUACAO_TRIBUTARIA.Text = "% Margem Substituição Tributária - Cadastro Produto"
        Me.MARKUP_MINIMO_OP_AL_IPI.Name = "MARKUP_MINIMO_OP_AL_IPI"
        Me.MARKUP_MINIMO_OP_AL_IPI.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_MINIMO_OP_AL_IPI.Text = "% Aliquota IPI - Cadastro Produto"
        '
        'mnu_ComprasSugestao
        '
        Me.mnu_ComprasSugestao.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.COMPRAS_SUGESTAO_NR_ESTOQUE_DISPONIVEL, Me.COMPRAS_SUGESTAO_NR_ESTOQUE_MAXIMO, Me.COMPRAS_SUGESTAO_NR_ESTOQUE_MINIMO, Me.COMPRAS_SUGESTAO_NR_MESES, Me.COMPRAS_SUGESTAO_NR_QUANTIDADE_VENDA})
        Me.mnu_ComprasSugestao.Name = "mnu_ComprasSugestao"
        Me.mnu_ComprasSugestao.Size = New System.Drawing.Size(182, 114)
        '
        'COMPRAS_SUGESTAO_NR_ESTOQUE_DISPONIVEL
        '
        Me.COMPRAS_SUGESTAO_NR_ESTOQUE_DISPONIVEL.Name = "COMPRAS_SUGESTAO_NR_ESTOQUE_DISPONIVEL"
        Me.COMPRAS_SUGESTAO_NR_ESTOQUE_DISPONIVEL.Size = New System.Drawing.Size(181, 22)
        Me.COMPRAS_SUGESTAO_NR_ESTOQUE_DISPONIVEL.Text = "Estoque Atual"
        '
        'COMPRAS_SUGESTAO_NR_ESTOQUE_MAXIMO
        '
        Me.COMPRAS_SUGESTAO_NR_ESTOQUE_MAXIMO.Name = "COMPRAS_SUGESTAO_NR_ESTOQUE_MAXIMO"
        Me.COMPRAS_SUGESTAO_NR_ESTOQUE_MAXIMO.Size = New System.Drawing.Size(181, 22)
        Me.COMPRAS_SUGESTAO_NR_ESTOQUE_MAXIMO.Text = "Estoque Máximo"
        '
        'COMPRAS_SUGESTAO_NR_ESTOQUE_MINIMO
        '
        Me.COMPRAS_SUGESTAO_NR_ESTOQUE_MINIMO.Name = "COMPRAS_SUGESTAO_NR_ESTOQUE_MINIMO"
        Me.COMPRAS_SUGESTAO_NR_ESTOQUE_MINIMO.Size = New System.Drawing.Size(181, 22)
        Me.COMPRAS_SUGESTAO_NR_ESTOQUE_MINIMO.Text = "Estoque Mínimo"
        '
        'COMPRAS_SUGESTAO_NR_MESES
        '
        Me.COMPRAS_SUGESTAO_NR_MESES.Name = "COMPRAS_SUGESTAO_NR_MESES"
        Me.COMPRAS_SUGESTAO_NR_MESES.Size = New System.Drawing.Size(181, 22)
        Me.COMPRAS_SUGESTAO_NR_MESES.Text = "Meses"
        '
        'COMPRAS_SUGESTAO_NR_QUANTIDADE_VENDA
        '
        Me.COMPRAS_SUGESTAO_NR_QUANTIDADE_VENDA.Name = "COMPRAS_SUGESTAO_NR_QUANTIDADE_VENDA"
        Me.COMPRAS_SUGESTAO_NR_QUANTIDADE_VENDA.Size = New System.Drawing.Size(181, 22)
        Me.COMPRAS_SUGESTAO_NR_QUANTIDADE_VENDA.Text = "Quantidade Vendida"
        '
        'mnu_Ressarcimento_ICMS_ST
        '
        Me.mnu_Ressarcimento_ICMS_ST.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RESSARCIMENTO_VL_ICMS_SUBST, Me.RESSARCIMENTO_VL_ST_GUIA, Me.RESSARCIMENTO_AL_ICMS_SUBST, Me.RESSARCIMENTO_AL_MARGEM_SUBST, Me.RESSARCIMENTO_AL_ICMS, Me.RESSARCIMENTO_VL_ICMS_ULT_CMP, Me.RESSARCIMENTO_DS_UF_CLIENTE, Me.RESSARCIMENTO_CD_TRIBUTACAO, Me.RESSARCIMENTO_DS_UF_EMISSOR})
        Me.mnu_Ressarcimento_ICMS_ST.Name = "mnu_Relatorios"
        Me.mnu_Ressarcimento_ICMS_ST.Size = New System.Drawing.Size(262, 202)
        '
        'RESSARCIMENTO_VL_ICMS_SUBST
        '
        Me.RESSARCIMENTO_VL_ICMS_SUBST.Name = "RESSARCIMENTO_VL_ICMS_SUBST"
        Me.RESSARCIMENTO_VL_ICMS_SUBST.Size = New System.Drawing.Size(261, 22)
        Me.RESSARCIMENTO_VL_ICMS_SUBST.Text = "Valor ICMS ST Última Compra"
        '
        'RESSARCIMENTO_VL_ST_GUIA
        '
        Me.RESSARCIMENTO_VL_ST_GUIA.Name = "RESSARCIMENTO_VL_ST_GUIA"
        Me.RESSARCIMENTO_VL_ST_GUIA.Size = New System.Drawing.Size(261, 22)
        Me.RESSARCIMENTO_VL_ST_GUIA.Text = "Valor ICMS ST Pago Última Compra"
        '
        'RESSARCIMENTO_AL_ICMS_SUBST
        '
        Me.RESSARCIMENTO_AL_ICMS_SUBST.Name = "RESSARCIMENTO_AL_ICMS_SUBST"
        Me.RESSARCIMENTO_AL_ICMS_SUBST.Size = New System.Drawing.Size(261, 22)
        Me.RESSARCIMENTO_AL_ICMS_SUBST.Text = "Alíquota ICMS ST Última Compra"
        '
        'RESSARCIMENTO_AL_MARGEM_SUBST
        '
        Me.RESSARCIMENTO_AL_MARGEM_SUBST.Name = "RESSARCIMENTO_AL_MARGEM_SUBST"
        Me.RESSARCIMENTO_AL_MARGEM_SUBST.Size = New System.Drawing.Size(261, 22)
        Me.RESSARCIMENTO_AL_MARGEM_SUBST.Text = "MVA Última Compra"
        '
        'RESSARCIMENTO_AL_ICMS
        '
        Me.RESSARCIMENTO_AL_ICMS.Name = "RESSARCIMENTO_AL_ICMS"
        Me.RESSARCIMENTO_AL_ICMS.Size = New System.Drawing.Size(261, 22)
        Me.RESSARCIMENTO_AL_ICMS.Text = "Alíquota de ICMS Última Compra"
        '
        'RESSARCIMENTO_VL_ICMS_ULT_CMP
        '
        Me.RESSARCIMENTO_VL_ICMS_ULT_CMP.Name = "RESSARCIMENTO_VL_ICMS_ULT_CMP"
        Me.RESSARCIMENTO_VL_ICMS_ULT_CMP.Size = New System.Drawing.Size(261, 22)
        Me.RESSARCIMENTO_VL_ICMS_ULT_CMP.Text = "Valor ICMS Última Compra"
        '
        'RESSARCIMENTO_DS_UF_CLIENTE
        '
        Me.RESSARCIMENTO_DS_UF_CLIENTE.Name = "RESSARCIMENTO_DS_UF_CLIENTE"
        Me.RESSARCIMENTO_DS_UF_CLIENTE.Size = New System.Drawing.Size(261, 22)
        Me.RESSARCIMENTO_DS_UF_CLIENTE.Text = "Estado Cliente"
        '
        'RESSARCIMENTO_CD_TRIBUTACAO
        '
        Me.RESSARCIMENTO_CD_TRIBUTACAO.Name = "RESSARCIMENTO_CD_TRIBUTACAO"
        Me.RESSARCIMENTO_CD_TRIBUTACAO.Size = New System.Drawing.Size(261, 22)
        Me.RESSARCIMENTO_CD_TRIBUTACAO.Text = "Tributação Cliente"
        '
        'RESSARCIMENTO_DS_UF_EMISSOR
        '
        Me.RESSARCIMENTO_DS_UF_EMISSOR.Name = "RESSARCIMENTO_DS_UF_EMISSOR"
        Me.RESSARCIMENTO_DS_UF_EMISSOR.Size = New System.Drawing.Size(261, 22)
        Me.RESSARCIMENTO_DS_UF_EMISSOR.Text = "Estado Emissor"
        '
        'mnu_Regra_Margem
        '
        Me.mnu_Regra_Margem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem12, Me.MARGEM_LUCRO_NR_QUANTIDADE, Me.MARGEM_LUCRO_VL_UNITARIO, Me.MARGEM_LUCRO_VL_TOTAL, Me.MARGEM_LUCRO_AL_IPI, Me.MARGEM_LUCRO_AL_ICMS, Me.MARGEM_LUCRO_VL_IPI, Me.MARGEM_LUCRO_VL_ICMS, Me.MARGEM_LUCRO_VL_DESCONTO, Me.MARGEM_LUCRO_PR_DESCONTO, Me.MARGEM_LUCRO_VL_DESCONTO_RATEADO, Me.MARGEM_LUCRO_VL_OUTRAS, Me.MARGEM_LUCRO_VL_FRETE, Me.MARGEM_LUCRO_AL_ICMS_SUBST, Me.MARGEM_LUCRO_AL_MARGEM_SUBST, Me.MARGEM_LUCRO_AL_PIS, Me.MARGEM_LUCRO_AL_COFINS, Me.MARGEM_LUCRO_VL_BASE_ICMS, Me.MARGEM_LUCRO_VL_BASE_ICMS_SUBST, Me.MARGEM_LUCRO_VL_ICMS_SUBST, Me.MARGEM_LUCRO_VL_BASE_IPI, Me.MARGEM_LUCRO_VL_PIS, Me.MARGEM_LUCRO_VL_COFINS, Me.MARGEM_LUCRO_VL_BASE_PIS, Me.MARGEM_LUCRO_VL_BASE_COFINS, Me.MARGEM_LUCRO_VL_SEGURO, Me.MARGEM_LUCRO_PR_REDUCAO, Me.MARGEM_LUCRO_PR_REDUCAO_ST, Me.MARGEM_LUCRO_PR_COMISSAO, Me.MARGEM_LUCRO_VL_COMISSAO, Me.MARGEM_LUCRO_VL_FRETE_FOB, Me.ToolStripSeparator9, Me.ToolStripMenuItem13, Me.MARGEM_LUCRO_VL_CUSTO_MEDIO, Me.MARGEM_LUCRO_VL_CUSTO_FINAL, Me.MARGEM_LUCRO_VL_CUSTO_REPOSICAO, Me.MARGEM_LUCRO_VL_CUSTO_GERENCIAL, Me.MARGEM_LUCRO_VL_VENDA, Me.MARGEM_LUCRO_VL_VENDA_DOIS, Me.MARGEM_LUCRO_VL_MINIMO_VENDA, Me.MARGEM_LUCRO_NR_LUCRO_ESTIMADO, Me.MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO, Me.MARGEM_LUCRO_NR_LUCRO_ESTIMADO_SUBGRUPO, Me.MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO, Me.MARGEM_LUCRO_PR_CUSTO_ALOCADO_MARKUP, Me.MARGEM_LUCRO_PR_DESPESA_ALOCADA_MARKUP})
        Me.mnu_Regra_Margem.Name = "mnu_Relatorios"
        Me.mnu_Regra_Margem.Size = New System.Drawing.Size(240, 1000)
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Enabled = False
        Me.ToolStripMenuItem12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(239, 22)
        Me.ToolStripMenuItem12.Text = "Variáveis Orçamento Itens"
        '
        'MARGEM_LUCRO_NR_QUANTIDADE
        '
        Me.MARGEM_LUCRO_NR_QUANTIDADE.Name = "MARGEM_LUCRO_NR_QUANTIDADE"
        Me.MARGEM_LUCRO_NR_QUANTIDADE.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_NR_QUANTIDADE.Text = "Quantidade"
        '
        'MARGEM_LUCRO_VL_UNITARIO
        '
        Me.MARGEM_LUCRO_VL_UNITARIO.Name = "MARGEM_LUCRO_VL_UNITARIO"
        Me.MARGEM_LUCRO_VL_UNITARIO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_UNITARIO.Text = "Valor Unitário"
        '
        'MARGEM_LUCRO_VL_TOTAL
        '
        Me.MARGEM_LUCRO_VL_TOTAL.Name = "MARGEM_LUCRO_VL_TOTAL"
        Me.MARGEM_LUCRO_VL_TOTAL.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_TOTAL.Text = "Valor Total"
        '
        'MARGEM_LUCRO_AL_IPI
        '
        Me.MARGEM_LUCRO_AL_IPI.Name = "MARGEM_LUCRO_AL_IPI"
        Me.MARGEM_LUCRO_AL_IPI.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_AL_IPI.Text = "% IPI"
        '
        'MARGEM_LUCRO_AL_ICMS
        '
        Me.MARGEM_LUCRO_AL_ICMS.Name = "MARGEM_LUCRO_AL_ICMS"
        Me.MARGEM_LUCRO_AL_ICMS.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_AL_ICMS.Text = "% ICMS"
        '
        'MARGEM_LUCRO_VL_IPI
        '
        Me.MARGEM_LUCRO_VL_IPI.Name = "MARGEM_LUCRO_VL_IPI"
        Me.MARGEM_LUCRO_VL_IPI.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_IPI.Text = "Valor IPI"
        '
        'MARGEM_LUCRO_VL_ICMS
        '
        Me.MARGEM_LUCRO_VL_ICMS.Name = "MARGEM_LUCRO_VL_ICMS"
        Me.MARGEM_LUCRO_VL_ICMS.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_ICMS.Text = "Valor ICMS"
        '
        'MARGEM_LUCRO_VL_DESCONTO
        '
        Me.MARGEM_LUCRO_VL_DESCONTO.Name = "MARGEM_LUCRO_VL_DESCONTO"
        Me.MARGEM_LUCRO_VL_DESCONTO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_DESCONTO.Text = "Valor Desconto"
        '
        'MARGEM_LUCRO_PR_DESCONTO
        '
        Me.MARGEM_LUCRO_PR_DESCONTO.Name = "MARGEM_LUCRO_PR_DESCONTO"
        Me.MARGEM_LUCRO_PR_DESCONTO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_PR_DESCONTO.Text = "% Desconto"
        '
        'MARGEM_LUCRO_VL_DESCONTO_RATEADO
        '
        Me.MARGEM_LUCRO_VL_DESCONTO_RATEADO.Name = "MARGEM_LUCRO_VL_DESCONTO_RATEADO"
        Me.MARGEM_LUCRO_VL_DESCONTO_RATEADO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_DESCONTO_RATEADO.Text = "Valor Desconto Rateado"
        '
        'MARGEM_LUCRO_VL_OUTRAS
        '
        Me.MARGEM_LUCRO_VL_OUTRAS.Name = "MARGEM_LUCRO_VL_OUTRAS"
        Me.MARGEM_LUCRO_VL_OUTRAS.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_OUTRAS.Text = "Valor Outras"
        '
        'MARGEM_LUCRO_VL_FRETE
        '
        Me.MARGEM_LUCRO_VL_FRETE.Name = "MARGEM_LUCRO_VL_FRETE"
        Me.MARGEM_LUCRO_VL_FRETE.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_FRETE.Text = "Valor Frete"
        '
        'MARGEM_LUCRO_AL_ICMS_SUBST
        '
        Me.MARGEM_LUCRO_AL_ICMS_SUBST.Name = "MARGEM_LUCRO_AL_ICMS_SUBST"
        Me.MARGEM_LUCRO_AL_ICMS_SUBST.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_AL_ICMS_SUBST.Text = "% ICMS ST"
        '
        'MARGEM_LUCRO_AL_MARGEM_SUBST
        '
        Me.MARGEM_LUCRO_AL_MARGEM_SUBST.Name = "MARGEM_LUCRO_AL_MARGEM_SUBST"
        Me.MARGEM_LUCRO_AL_MARGEM_SUBST.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_AL_MARGEM_SUBST.Text = "% Margem ST"
        '
        'MARGEM_LUCRO_AL_PIS
        '
        Me.MARGEM_LUCRO_AL_PIS.Name = "MARGEM_LUCRO_AL_PIS"
        Me.MARGEM_LUCRO_AL_PIS.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_AL_PIS.Text = "% PIS"
        '
        'MARGEM_LUCRO_AL_COFINS
        '
        Me.MARGEM_LUCRO_AL_COFINS.Name = "MARGEM_LUCRO_AL_COFINS"
        Me.MARGEM_LUCRO_AL_COFINS.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_AL_COFINS.Text = "% COFINS"
        '
        'MARGEM_LUCRO_VL_BASE_ICMS
        '
        Me.MARGEM_LUCRO_VL_BASE_ICMS.Name = "MARGEM_LUCRO_VL_BASE_ICMS"
        Me.MARGEM_LUCRO_VL_BASE_ICMS.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_BASE_ICMS.Text = "Base ICMS"
        '
        'MARGEM_LUCRO_VL_BASE_ICMS_SUBST
        '
        Me.MARGEM_LUCRO_VL_BASE_ICMS_SUBST.Name = "MARGEM_LUCRO_VL_BASE_ICMS_SUBST"
        Me.MARGEM_LUCRO_VL_BASE_ICMS_SUBST.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_BASE_ICMS_SUBST.Text = "Base ICMS ST"
        '
        'MARGEM_LUCRO_VL_ICMS_SUBST
        '
        Me.MARGEM_LUCRO_VL_ICMS_SUBST.Name = "MARGEM_LUCRO_VL_ICMS_SUBST"
        Me.MARGEM_LUCRO_VL_ICMS_SUBST.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_ICMS_SUBST.Text = "Valor ICMS ST"
        '
        'MARGEM_LUCRO_VL_BASE_IPI
        '
        Me.MARGEM_LUCRO_VL_BASE_IPI.Name = "MARGEM_LUCRO_VL_BASE_IPI"
        Me.MARGEM_LUCRO_VL_BASE_IPI.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_BASE_IPI.Text = "Base IPI"
        '
        'MARGEM_LUCRO_VL_PIS
        '
        Me.MARGEM_LUCRO_VL_PIS.Name = "MARGEM_LUCRO_VL_PIS"
        Me.MARGEM_LUCRO_VL_PIS.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_PIS.Text = "Valor PIS"
        '
        'MARGEM_LUCRO_VL_COFINS
        '
        Me.MARGEM_LUCRO_VL_COFINS.Name = "MARGEM_LUCRO_VL_COFINS"
        Me.MARGEM_LUCRO_VL_COFINS.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_COFINS.Text = "Valor COFINS"
        '
        'MARGEM_LUCRO_VL_BASE_PIS
        '
        Me.MARGEM_LUCRO_VL_BASE_PIS.Name = "MARGEM_LUCRO_VL_BASE_PIS"
        Me.MARGEM_LUCRO_VL_BASE_PIS.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_BASE_PIS.Text = "Base PIS"
        '
        'MARGEM_LUCRO_VL_BASE_COFINS
        '
        Me.MARGEM_LUCRO_VL_BASE_COFINS.Name = "MARGEM_LUCRO_VL_BASE_COFINS"
        Me.MARGEM_LUCRO_VL_BASE_COFINS.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_BASE_COFINS.Text = "Base Cofins"
        '
        'MARGEM_LUCRO_VL_SEGURO
        '
        Me.MARGEM_LUCRO_VL_SEGURO.Name = "MARGEM_LUCRO_VL_SEGURO"
        Me.MARGEM_LUCRO_VL_SEGURO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_SEGURO.Text = "Valor Seguro"
        '
        'MARGEM_LUCRO_PR_REDUCAO
        '
        Me.MARGEM_LUCRO_PR_REDUCAO.Name = "MARGEM_LUCRO_PR_REDUCAO"
        Me.MARGEM_LUCRO_PR_REDUCAO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_PR_REDUCAO.Text = "% Redução ICMS"
        '
        'MARGEM_LUCRO_PR_REDUCAO_ST
        '
        Me.MARGEM_LUCRO_PR_REDUCAO_ST.Name = "MARGEM_LUCRO_PR_REDUCAO_ST"
        Me.MARGEM_LUCRO_PR_REDUCAO_ST.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_PR_REDUCAO_ST.Text = "% Redução ICMS ST"
        '
        'MARGEM_LUCRO_PR_COMISSAO
        '
        Me.MARGEM_LUCRO_PR_COMISSAO.Name = "MARGEM_LUCRO_PR_COMISSAO"
        Me.MARGEM_LUCRO_PR_COMISSAO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_PR_COMISSAO.Text = "% Comissão"
        '
        'MARGEM_LUCRO_VL_COMISSAO
        '
        Me.MARGEM_LUCRO_VL_COMISSAO.Name = "MARGEM_LUCRO_VL_COMISSAO"
        Me.MARGEM_LUCRO_VL_COMISSAO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_COMISSAO.Text = "Valor Comissão"
        '
        'MARGEM_LUCRO_VL_FRETE_FOB
        '
        Me.MARGEM_LUCRO_VL_FRETE_FOB.Name = "MARGEM_LUCRO_VL_FRETE_FOB"
        Me.MARGEM_LUCRO_VL_FRETE_FOB.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_FRETE_FOB.Text = "Valor Frete FOB"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(236, 6)
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Enabled = False
        Me.ToolStripMenuItem13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(239, 22)
        Me.ToolStripMenuItem13.Text = "Variáveis Produto"
        '
        'MARGEM_LUCRO_VL_CUSTO_MEDIO
        '
        Me.MARGEM_LUCRO_VL_CUSTO_MEDIO.Name = "MARGEM_LUCRO_VL_CUSTO_MEDIO"
        Me.MARGEM_LUCRO_VL_CUSTO_MEDIO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_CUSTO_MEDIO.Text = "Custo Médio"
        '
        'MARGEM_LUCRO_VL_CUSTO_FINAL
        '
        Me.MARGEM_LUCRO_VL_CUSTO_FINAL.Name = "MARGEM_LUCRO_VL_CUSTO_FINAL"
        Me.MARGEM_LUCRO_VL_CUSTO_FINAL.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_CUSTO_FINAL.Text = "Custo Final"
        '
        'MARGEM_LUCRO_VL_CUSTO_REPOSICAO
        '
        Me.MARGEM_LUCRO_VL_CUSTO_REPOSICAO.Name = "MARGEM_LUCRO_VL_CUSTO_REPOSICAO"
        Me.MARGEM_LUCRO_VL_CUSTO_REPOSICAO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_CUSTO_REPOSICAO.Text = "Custo Reposição"
        '
        'MARGEM_LUCRO_VL_CUSTO_GERENCIAL
        '
        Me.MARGEM_LUCRO_VL_CUSTO_GERENCIAL.Name = "MARGEM_LUCRO_VL_CUSTO_GERENCIAL"
        Me.MARGEM_LUCRO_VL_CUSTO_GERENCIAL.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_CUSTO_GERENCIAL.Text = "Custo Gerencial"
        '
        'MARGEM_LUCRO_VL_VENDA
        '
        Me.MARGEM_LUCRO_VL_VENDA.Name = "MARGEM_LUCRO_VL_VENDA"
        Me.MARGEM_LUCRO_VL_VENDA.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_VENDA.Text = "Valor Venda"
        '
        'MARGEM_LUCRO_VL_VENDA_DOIS
        '
        Me.MARGEM_LUCRO_VL_VENDA_DOIS.Name = "MARGEM_LUCRO_VL_VENDA_DOIS"
        Me.MARGEM_LUCRO_VL_VENDA_DOIS.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_VENDA_DOIS.Text = "Valor Venda 2"
        '
        'MARGEM_LUCRO_VL_MINIMO_VENDA
        '
        Me.MARGEM_LUCRO_VL_MINIMO_VENDA.Name = "MARGEM_LUCRO_VL_MINIMO_VENDA"
        Me.MARGEM_LUCRO_VL_MINIMO_VENDA.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_VL_MINIMO_VENDA.Text = "Valor Mínimo Venda"
        '
        'MARGEM_LUCRO_NR_LUCRO_ESTIMADO
        '
        Me.MARGEM_LUCRO_NR_LUCRO_ESTIMADO.Name = "MARGEM_LUCRO_NR_LUCRO_ESTIMADO"
        Me.MARGEM_LUCRO_NR_LUCRO_ESTIMADO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_NR_LUCRO_ESTIMADO.Text = "Lucro Estimado"
        '
        'MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO
        '
        Me.MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO.Name = "MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO"
        Me.MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO.Text = "Lucro Min. Estimado"
        '
        'MARGEM_LUCRO_NR_LUCRO_ESTIMADO_SUBGRUPO
        '
        Me.MARGEM_LUCRO_NR_LUCRO_ESTIMADO_SUBGRUPO.Name = "MARGEM_LUCRO_NR_LUCRO_ESTIMADO_SUBGRUPO"
        Me.MARGEM_LUCRO_NR_LUCRO_ESTIMADO_SUBGRUPO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_NR_LUCRO_ESTIMADO_SUBGRUPO.Text = "Lucro Estimado SubGrupo"
        '
        'MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO
        '
        Me.MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Name = "MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO"
        Me.MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Text = "Lucro Min. Estimado SubGrupo"
        '
        'MARGEM_LUCRO_PR_CUSTO_ALOCADO_MARKUP
        '
        Me.MARGEM_LUCRO_PR_CUSTO_ALOCADO_MARKUP.Name = "MARGEM_LUCRO_PR_CUSTO_ALOCADO_MARKUP"
        Me.MARGEM_LUCRO_PR_CUSTO_ALOCADO_MARKUP.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_PR_CUSTO_ALOCADO_MARKUP.Text = "Custo Aloc. Markup"
        '
        'MARGEM_LUCRO_PR_DESPESA_ALOCADA_MARKUP
        '
        Me.MARGEM_LUCRO_PR_DESPESA_ALOCADA_MARKUP.Name = "MARGEM_LUCRO_PR_DESPESA_ALOCADA_MARKUP"
        Me.MARGEM_LUCRO_PR_DESPESA_ALOCADA_MARKUP.Size = New System.Drawing.Size(239, 22)
        Me.MARGEM_LUCRO_PR_DESPESA_ALOCADA_MARKUP.Text = "Despesa Aloc. Markup"
        '
        'mnu_Cme_Imposto_Retido
        '
        Me.mnu_Cme_Imposto_Retido.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IMPOSTORETIDO_NR_QUANTIDADE, Me.IMPOSTORETIDO_VL_TOTAL_CABECALHO, Me.IMPOSTORETIDO_VL_MATERIAIS, Me.IMPOSTORETIDO_AL_ICMS, Me.IMPOSTORETIDO_AL_ICMS_SUBST, Me.IMPOSTORETIDO_AL_IPI, Me.IMPOSTORETIDO_AL_FUNRURAL, Me.IMPOSTORETIDO_VL_BASE_ICMS, Me.IMPOSTORETIDO_VL_BASE_ICMS_SUBST, Me.IMPOSTORETIDO_VL_BASE_IPI, Me.IMPOSTORETIDO_VL_ICMS, Me.IMPOSTORETIDO_VL_ICMS_SUBST, Me.IMPOSTORETIDO_VL_IPI, Me.IMPOSTORETIDO_PR_FCP, Me.IMPOSTORETIDO_PR_FCP_ST, Me.IMPOSTORETIDO_VL_OUTRAS, Me.IMPOSTORETIDO_VL_OUTRAS_DESPESAS, Me.IMPOSTORETIDO_VL_FRETENF, Me.IMPOSTORETIDO_VL_SEGURO, Me.IMPOSTORETIDO_VL_FCP_ICMS, Me.IMPOSTORETIDO_VL_FCP_ST, Me.IMPOSTORETIDO_VL_BASE_ICMS_ST_GNRE, Me.IMPOSTORETIDO_VL_ICMS_ST_GNRE, Me.IMPOSTORETIDO_VL_IRRF, Me.IMPOSTORETIDO_VL_PIS, Me.IMPOSTORETIDO_VL_PIS_RETIDO, Me.IMPOSTORETIDO_VL_COFINS, Me.IMPOSTORETIDO_VL_ISS, Me.IMPOSTORETIDO_VL_INSS, Me.IMPOSTORETIDO_VL_CSLL, Me.IMPOSTORETIDO_VL_DESCONTO, Me.IMPOSTORETIDO_VL_DESCONTO_ITENS})
        Me.mnu_Cme_Imposto_Retido.Name = "mnu_Relatorios"
        Me.mnu_Cme_Imposto_Retido.ShowItemToolTips = False
        Me.mnu_Cme_Imposto_Retido.Size = New System.Drawing.Size(227, 708)
        '
        'IMPOSTORETIDO_NR_QUANTIDADE
        '
        Me.IMPOSTORETIDO_NR_QUANTIDADE.Name = "IMPOSTORETIDO_NR_QUANTIDADE"
        Me.IMPOSTORETIDO_NR_QUANTIDADE.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_NR_QUANTIDADE.Tag = ""
        Me.IMPOSTORETIDO_NR_QUANTIDADE.Text = "Quantidade"
        '
        'IMPOSTORETIDO_VL_TOTAL_CABECALHO
        '
        Me.IMPOSTORETIDO_VL_TOTAL_CABECALHO.Name = "IMPOSTORETIDO_VL_TOTAL_CABECALHO"
        Me.IMPOSTORETIDO_VL_TOTAL_CABECALHO.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_TOTAL_CABECALHO.Text = "Valor Total NF"
        '
        'IMPOSTORETIDO_VL_MATERIAIS
        '
        Me.IMPOSTORETIDO_VL_MATERIAIS.Name = "IMPOSTORETIDO_VL_MATERIAIS"
        Me.IMPOSTORETIDO_VL_MATERIAIS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_MATERIAIS.Text = "Valor dos Produtos"
        '
        'IMPOSTORETIDO_AL_ICMS
        '
        Me.IMPOSTORETIDO_AL_ICMS.Name = "IMPOSTORETIDO_AL_ICMS"
        Me.IMPOSTORETIDO_AL_ICMS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_AL_ICMS.Text = "Alíquota ICMS"
        '
        'IMPOSTORETIDO_AL_ICMS_SUBST
        '
        Me.IMPOSTORETIDO_AL_ICMS_SUBST.Name = "IMPOSTORETIDO_AL_ICMS_SUBST"
        Me.IMPOSTORETIDO_AL_ICMS_SUBST.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_AL_ICMS_SUBST.Text = "Alíquota ICMS Substituição"
        '
        'IMPOSTORETIDO_AL_IPI
        '
        Me.IMPOSTORETIDO_AL_IPI.Name = "IMPOSTORETIDO_AL_IPI"
        Me.IMPOSTORETIDO_AL_IPI.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_AL_IPI.Text = "Alíquota IPI"
        '
        'IMPOSTORETIDO_AL_FUNRURAL
        '
        Me.IMPOSTORETIDO_AL_FUNRURAL.Name = "IMPOSTORETIDO_AL_FUNRURAL"
        Me.IMPOSTORETIDO_AL_FUNRURAL.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_AL_FUNRURAL.Text = "Alíquota Funrural"
        '
        'IMPOSTORETIDO_VL_BASE_ICMS
        '
        Me.IMPOSTORETIDO_VL_BASE_ICMS.Name = "IMPOSTORETIDO_VL_BASE_ICMS"
        Me.IMPOSTORETIDO_VL_BASE_ICMS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_BASE_ICMS.Text = "Valor Base ICMS"
        '
        'IMPOSTORETIDO_VL_BASE_ICMS_SUBST
        '
        Me.IMPOSTORETIDO_VL_BASE_ICMS_SUBST.Name = "IMPOSTORETIDO_VL_BASE_ICMS_SUBST"
        Me.IMPOSTORETIDO_VL_BASE_ICMS_SUBST.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_BASE_ICMS_SUBST.Text = "Valor Base ICMS Substituição"
        '
        'IMPOSTORETIDO_VL_BASE_IPI
        '
        Me.IMPOSTORETIDO_VL_BASE_IPI.Name = "IMPOSTORETIDO_VL_BASE_IPI"
        Me.IMPOSTORETIDO_VL_BASE_IPI.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_BASE_IPI.Text = "Valor Base IPI"
        '
        'IMPOSTORETIDO_VL_ICMS
        '
        Me.IMPOSTORETIDO_VL_ICMS.Name = "IMPOSTORETIDO_VL_ICMS"
        Me.IMPOSTORETIDO_VL_ICMS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_ICMS.Text = "Valor ICMS"
        '
        'IMPOSTORETIDO_VL_ICMS_SUBST
        '
        Me.IMPOSTORETIDO_VL_ICMS_SUBST.Name = "IMPOSTORETIDO_VL_ICMS_SUBST"
        Me.IMPOSTORETIDO_VL_ICMS_SUBST.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_ICMS_SUBST.Text = "Valor ICMS Substituição"
        '
        'IMPOSTORETIDO_VL_IPI
        '
        Me.IMPOSTORETIDO_VL_IPI.Name = "IMPOSTORETIDO_VL_IPI"
        Me.IMPOSTORETIDO_VL_IPI.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_IPI.Text = "Valor IPI"
        '
        'IMPOSTORETIDO_PR_FCP
        '
        Me.IMPOSTORETIDO_PR_FCP.Name = "IMPOSTORETIDO_PR_FCP"
        Me.IMPOSTORETIDO_PR_FCP.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_PR_FCP.Text = "Alíquota FCP"
        '
        'IMPOSTORETIDO_PR_FCP_ST
        '
        Me.IMPOSTORETIDO_PR_FCP_ST.Name = "IMPOSTORETIDO_PR_FCP_ST"
        Me.IMPOSTORETIDO_PR_FCP_ST.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_PR_FCP_ST.Text = "Alíquota FCP ST"
        '
        'IMPOSTORETIDO_VL_OUTRAS
        '
        Me.IMPOSTORETIDO_VL_OUTRAS.Name = "IMPOSTORETIDO_VL_OUTRAS"
        Me.IMPOSTORETIDO_VL_OUTRAS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_OUTRAS.Text = "Outros Valores"
        '
        'IMPOSTORETIDO_VL_OUTRAS_DESPESAS
        '
        Me.IMPOSTORETIDO_VL_OUTRAS_DESPESAS.Name = "IMPOSTORETIDO_VL_OUTRAS_DESPESAS"
        Me.IMPOSTORETIDO_VL_OUTRAS_DESPESAS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_OUTRAS_DESPESAS.Text = "Valor Outras Despesas"
        '
        'IMPOSTORETIDO_VL_FRETENF
        '
        Me.IMPOSTORETIDO_VL_FRETENF.Name = "IMPOSTORETIDO_VL_FRETENF"
        Me.IMPOSTORETIDO_VL_FRETENF.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_FRETENF.Text = "Valor Frete NF"
        '
        'IMPOSTORETIDO_VL_SEGURO
        '
        Me.IMPOSTORETIDO_VL_SEGURO.Name = "IMPOSTORETIDO_VL_SEGURO"
        Me.IMPOSTORETIDO_VL_SEGURO.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_SEGURO.Text = "Valor de Seguro"
        '
        'IMPOSTORETIDO_VL_FCP_ICMS
        '
        Me.IMPOSTORETIDO_VL_FCP_ICMS.Name = "IMPOSTORETIDO_VL_FCP_ICMS"
        Me.IMPOSTORETIDO_VL_FCP_ICMS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_FCP_ICMS.Text = "Valor FCP"
        '
        'IMPOSTORETIDO_VL_FCP_ST
        '
        Me.IMPOSTORETIDO_VL_FCP_ST.Name = "IMPOSTORETIDO_VL_FCP_ST"
        Me.IMPOSTORETIDO_VL_FCP_ST.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_FCP_ST.Text = "Valor FCP ST"
        '
        'IMPOSTORETIDO_VL_BASE_ICMS_ST_GNRE
        '
        Me.IMPOSTORETIDO_VL_BASE_ICMS_ST_GNRE.Name = "IMPOSTORETIDO_VL_BASE_ICMS_ST_GNRE"
        Me.IMPOSTORETIDO_VL_BASE_ICMS_ST_GNRE.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_BASE_ICMS_ST_GNRE.Text = "Valor Base ICMS ST GNRE"
        '
        'IMPOSTORETIDO_VL_ICMS_ST_GNRE
        '
        Me.IMPOSTORETIDO_VL_ICMS_ST_GNRE.Name = "IMPOSTORETIDO_VL_ICMS_ST_GNRE"
        Me.IMPOSTORETIDO_VL_ICMS_ST_GNRE.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_ICMS_ST_GNRE.Text = "Valor ICMS ST GNRE"
        '
        'IMPOSTORETIDO_VL_IRRF
        '
        Me.IMPOSTORETIDO_VL_IRRF.Name = "IMPOSTORETIDO_VL_IRRF"
        Me.IMPOSTORETIDO_VL_IRRF.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_IRRF.Text = "Valor IRRF"
        '
        'IMPOSTORETIDO_VL_PIS
        '
        Me.IMPOSTORETIDO_VL_PIS.Name = "IMPOSTORETIDO_VL_PIS"
        Me.IMPOSTORETIDO_VL_PIS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_PIS.Text = "Valor PIS"
        '
        'IMPOSTORETIDO_VL_PIS_RETIDO
        '
        Me.IMPOSTORETIDO_VL_PIS_RETIDO.Name = "IMPOSTORETIDO_VL_PIS_RETIDO"
        Me.IMPOSTORETIDO_VL_PIS_RETIDO.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_PIS_RETIDO.Text = "Valor PIS Retido"
        '
        'IMPOSTORETIDO_VL_COFINS
        '
        Me.IMPOSTORETIDO_VL_COFINS.Name = "IMPOSTORETIDO_VL_COFINS"
        Me.IMPOSTORETIDO_VL_COFINS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_COFINS.Text = "Valor COFINS"
        '
        'IMPOSTORETIDO_VL_ISS
        '
        Me.IMPOSTORETIDO_VL_ISS.Name = "IMPOSTORETIDO_VL_ISS"
        Me.IMPOSTORETIDO_VL_ISS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_ISS.Text = "Valor ISS"
        '
        'IMPOSTORETIDO_VL_INSS
        '
        Me.IMPOSTORETIDO_VL_INSS.Name = "IMPOSTORETIDO_VL_INSS"
        Me.IMPOSTORETIDO_VL_INSS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_INSS.Text = "Valor INSS"
        '
        'IMPOSTORETIDO_VL_CSLL
        '
        Me.IMPOSTORETIDO_VL_CSLL.Name = "IMPOSTORETIDO_VL_CSLL"
        Me.IMPOSTORETIDO_VL_CSLL.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_CSLL.Text = "Valor CSLL"
        '
        'IMPOSTORETIDO_VL_DESCONTO
        '
        Me.IMPOSTORETIDO_VL_DESCONTO.Name = "IMPOSTORETIDO_VL_DESCONTO"
        Me.IMPOSTORETIDO_VL_DESCONTO.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_DESCONTO.Text = "Valor Desconto"
        '
        'IMPOSTORETIDO_VL_DESCONTO_ITENS
        '
        Me.IMPOSTORETIDO_VL_DESCONTO_ITENS.Name = "IMPOSTORETIDO_VL_DESCONTO_ITENS"
        Me.IMPOSTORETIDO_VL_DESCONTO_ITENS.Size = New System.Drawing.Size(226, 22)
        Me.IMPOSTORETIDO_VL_DESCONTO_ITENS.Text = "Valor Desconto Item"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_DS_UNIDADE
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_DS_UNIDADE.Name = "FAT_OBS_IMPOSTOS_SERVICOS_DS_UNIDADE"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_DS_UNIDADE.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_DS_UNIDADE.Text = "Unidade Medida"
        '
        'frm_Regra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(718, 248)
        Me.Controls.Add(Me.rb_Servicos)
        Me.Controls.Add(Me.rb_Produtos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_Cancelar)
        Me.Controls.Add(Me.txt_Formula)
        Me.Controls.Add(Me.btn_Ok)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Regra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Regra para Base de Cálculo"
        Me.mnu_Compras_Entradas.ResumeLayout(False)
        Me.mnu_Faturamento.ResumeLayout(False)
        Me.mnu_Faturamento_Observacao_Servicos.ResumeLayout(False)
        Me.mnu_Observacao_NF.ResumeLayout(False)
        Me.mnu_Observacao_Item.ResumeLayout(False)
        Me.mn_Outras_Notas.ResumeLayout(False)
        Me.mnu_Impostos.ResumeLayout(False)
        Me.mnu_Ordem_Servico_Observacao_Servico.ResumeLayout(False)
        Me.mnu_Ordem_Servico_Observacao_Produto.ResumeLayout(False)
        Me.mnu_Ficha_Tecnica_Tabela_Consumo.ResumeLayout(False)
        Me.mnu_Receita_PIS_Cofins.ResumeLayout(False)
        Me.mnu_Markup.ResumeLayout(False)
        Me.mnu_Markup_Ordem_Producao.ResumeLayout(False)
        Me.mnu_Impostos_GNRE.ResumeLayout(False)
        Me.mnu_Contabilizacao.ResumeLayout(False)
        Me.mnu_Simulador_Venda.ResumeLayout(False)
        Me.mnu_MarkupMinimo.ResumeLayout(False)
        Me.mnu_ComprasSugestao.ResumeLayout(False)
        Me.mnu_Ressarcimento_ICMS_ST.ResumeLayout(False)
        Me.mnu_Regra_Margem.ResumeLayout(False)
        Me.mnu_Cme_Imposto_Retido.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
