Partial Class frm_Regra
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.mnu_Ordem_Servico_Observacao_Servico.Name = "mnu_Relatorios"
        Me.mnu_Ordem_Servico_Observacao_Servico.Size = New System.Drawing.Size(178, 252)
        '
        'OBS_OSS_NR_QUANTIDADE
        '
        Me.OBS_OSS_NR_QUANTIDADE.Name = "OBS_OSS_NR_QUANTIDADE"
        Me.OBS_OSS_NR_QUANTIDADE.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSS_NR_QUANTIDADE.Text = "Quantidade"
        '
        'OBS_OSS_VL_TOTAL
        '
        Me.OBS_OSS_VL_TOTAL.Name = "OBS_OSS_VL_TOTAL"
        Me.OBS_OSS_VL_TOTAL.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSS_VL_TOTAL.Text = "Valor dos Serviços"
        '
        'OBS_OSS_VL_UNITARIO
        '
        Me.OBS_OSS_VL_UNITARIO.Name = "OBS_OSS_VL_UNITARIO"
        Me.OBS_OSS_VL_UNITARIO.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSS_VL_UNITARIO.Text = "Valor Unitário"
        '
        'OBS_OSS_DS_IDENTIFICACAO_DOT
        '
        Me.OBS_OSS_DS_IDENTIFICACAO_DOT.Name = "OBS_OSS_DS_IDENTIFICACAO_DOT"
        Me.OBS_OSS_DS_IDENTIFICACAO_DOT.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSS_DS_IDENTIFICACAO_DOT.Text = "Identificação DOT"
        '
        'OBS_OSS_DS_IDENTIFICACAO_FOGO
        '
        Me.OBS_OSS_DS_IDENTIFICACAO_FOGO.Name = "OBS_OSS_DS_IDENTIFICACAO_FOGO"
        Me.OBS_OSS_DS_IDENTIFICACAO_FOGO.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSS_DS_IDENTIFICACAO_FOGO.Text = "Identificação FOGO"
        '
        'OBS_OSS_DS_MATRICULA
        '
        Me.OBS_OSS_DS_MATRICULA.Name = "OBS_OSS_DS_MATRICULA"
        Me.OBS_OSS_DS_MATRICULA.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSS_DS_MATRICULA.Text = "Matrícula"
        '
        'OBS_OSS_DS_MARCA
        '
        Me.OBS_OSS_DS_MARCA.Name = "OBS_OSS_DS_MARCA"
        Me.OBS_OSS_DS_MARCA.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSS_DS_MARCA.Text = "Marca"
        '
        'OBS_OSS_DS_MODELO
        '
        Me.OBS_OSS_DS_MODELO.Name = "OBS_OSS_DS_MODELO"
        Me.OBS_OSS_DS_MODELO.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSS_DS_MODELO.Text = "Modelo"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(174, 6)
        '
        'OBS_OSS_DIA
        '
        Me.OBS_OSS_DIA.Name = "OBS_OSS_DIA"
        Me.OBS_OSS_DIA.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSS_DIA.Text = "Dia"
        '
        'OBS_OSS_MES
        '
        Me.OBS_OSS_MES.Name = "OBS_OSS_MES"
        Me.OBS_OSS_MES.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSS_MES.Text = "Mês"
        '
        'OBS_OSS_ANO
        '
        Me.OBS_OSS_ANO.Name = "OBS_OSS_ANO"
        Me.OBS_OSS_ANO.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSS_ANO.Text = "Ano"
        '
        'mnu_Ordem_Servico_Observacao_Produto
        '
        Me.mnu_Ordem_Servico_Observacao_Produto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OBS_OSP_NR_QUANTIDADE, Me.OBS_OSP_VL_TOTAL, Me.OBS_OSP_VL_UNITARIO, Me.OBS_OSP_DS_IDENTIFICACAO_DOT, Me.OBS_OSP_DS_IDENTIFICACAO_FOGO, Me.OBS_OSP_DS_MATRICULA, Me.OBS_OSP_DS_MARCA, Me.OBS_OSP_DS_MODELO, Me.ToolStripMenuItem6, Me.OBS_OSP_DIA, Me.OBS_OSP_MES, Me.OBS_OSP_ANO})
        Me.mnu_Ordem_Servico_Observacao_Produto.Name = "mnu_Relatorios"
        Me.mnu_Ordem_Servico_Observacao_Produto.Size = New System.Drawing.Size(178, 252)
        '
        'OBS_OSP_NR_QUANTIDADE
        '
        Me.OBS_OSP_NR_QUANTIDADE.Name = "OBS_OSP_NR_QUANTIDADE"
        Me.OBS_OSP_NR_QUANTIDADE.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSP_NR_QUANTIDADE.Text = "Quantidade"
        '
        'OBS_OSP_VL_TOTAL
        '
        Me.OBS_OSP_VL_TOTAL.Name = "OBS_OSP_VL_TOTAL"
        Me.OBS_OSP_VL_TOTAL.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSP_VL_TOTAL.Text = "Valor dos Produtos"
        '
        'OBS_OSP_VL_UNITARIO
        '
        Me.OBS_OSP_VL_UNITARIO.Name = "OBS_OSP_VL_UNITARIO"
        Me.OBS_OSP_VL_UNITARIO.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSP_VL_UNITARIO.Text = "Valor Unitário"
        '
        'OBS_OSP_DS_IDENTIFICACAO_DOT
        '
        Me.OBS_OSP_DS_IDENTIFICACAO_DOT.Name = "OBS_OSP_DS_IDENTIFICACAO_DOT"
        Me.OBS_OSP_DS_IDENTIFICACAO_DOT.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSP_DS_IDENTIFICACAO_DOT.Text = "Identificação DOT"
        '
        'OBS_OSP_DS_IDENTIFICACAO_FOGO
        '
        Me.OBS_OSP_DS_IDENTIFICACAO_FOGO.Name = "OBS_OSP_DS_IDENTIFICACAO_FOGO"
        Me.OBS_OSP_DS_IDENTIFICACAO_FOGO.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSP_DS_IDENTIFICACAO_FOGO.Text = "Identificação FOGO"
        '
        'OBS_OSP_DS_MATRICULA
        '
        Me.OBS_OSP_DS_MATRICULA.Name = "OBS_OSP_DS_MATRICULA"
        Me.OBS_OSP_DS_MATRICULA.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSP_DS_MATRICULA.Text = "Matrícula"
        '
        'OBS_OSP_DS_MARCA
        '
        Me.OBS_OSP_DS_MARCA.Name = "OBS_OSP_DS_MARCA"
        Me.OBS_OSP_DS_MARCA.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSP_DS_MARCA.Text = "Marca"
        '
        'OBS_OSP_DS_MODELO
        '
        Me.OBS_OSP_DS_MODELO.Name = "OBS_OSP_DS_MODELO"
        Me.OBS_OSP_DS_MODELO.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSP_DS_MODELO.Text = "Modelo"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(174, 6)
        '
        'OBS_OSP_DIA
        '
        Me.OBS_OSP_DIA.Name = "OBS_OSP_DIA"
        Me.OBS_OSP_DIA.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSP_DIA.Text = "Dia"
        '
        'OBS_OSP_MES
        '
        Me.OBS_OSP_MES.Name = "OBS_OSP_MES"
        Me.OBS_OSP_MES.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSP_MES.Text = "Mês"
        '
        'OBS_OSP_ANO
        '
        Me.OBS_OSP_ANO.Name = "OBS_OSP_ANO"
        Me.OBS_OSP_ANO.Size = New System.Drawing.Size(177, 22)
        Me.OBS_OSP_ANO.Text = "Ano"
        '
        'mnu_Ficha_Tecnica_Tabela_Consumo
        '
        Me.mnu_Ficha_Tecnica_Tabela_Consumo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FICHA_TECNICA_NR_QUANTIDADE_TABELA, Me.FICHA_TECNICA_NR_ALTURA_ITEM, Me.FICHA_TECNICA_NR_LARGURA_ITEM, Me.FICHA_TECNICA_NR_LARGURA_PRODUTO, Me.FICHA_TECNICA_NR_ALTURA_PRODUTO, Me.FICHA_TECNICA_NR_INDICE_PESO_PRODUTO, Me.FICHA_TECNICA_NR_COMPRIMENTO_PRODUTO, Me.FICHA_TECNICA_NR_DENSIDADE_PRODUTO, Me.FICHA_TECNICA_NR_ESPESSURA_PRODUTO, Me.FICHA_TECNICA_NR_INDICE_PRODUTO})
        Me.mnu_Ficha_Tecnica_Tabela_Consumo.Name = "mnu_Relatorios"
        Me.mnu_Ficha_Tecnica_Tabela_Consumo.Size = New System.Drawing.Size(391, 224)
        '
        'FICHA_TECNICA_NR_QUANTIDADE_TABELA
        '
        Me.FICHA_TECNICA_NR_QUANTIDADE_TABELA.Name = "FICHA_TECNICA_NR_QUANTIDADE_TABELA"
        Me.FICHA_TECNICA_NR_QUANTIDADE_TABELA.Size = New System.Drawing.Size(390, 22)
        Me.FICHA_TECNICA_NR_QUANTIDADE_TABELA.Text = "Quantidade Tabela Consumo"
        '
        'FICHA_TECNICA_NR_ALTURA_ITEM
        '
        Me.FICHA_TECNICA_NR_ALTURA_ITEM.Name = "FICHA_TECNICA_NR_ALTURA_ITEM"
        Me.FICHA_TECNICA_NR_ALTURA_ITEM.Size = New System.Drawing.Size(390, 22)
        Me.FICHA_TECNICA_NR_ALTURA_ITEM.Text = "Altura"
        '
        'FICHA_TECNICA_NR_LARGURA_ITEM
        '
        Me.FICHA_TECNICA_NR_LARGURA_ITEM.Name = "FICHA_TECNICA_NR_LARGURA_ITEM"
        Me.FICHA_TECNICA_NR_LARGURA_ITEM.Size = New System.Drawing.Size(390, 22)
        Me.FICHA_TECNICA_NR_LARGURA_ITEM.Text = "Largura"
        '
        'FICHA_TECNICA_NR_LARGURA_PRODUTO
        '
        Me.FICHA_TECNICA_NR_LARGURA_PRODUTO.Name = "FICHA_TECNICA_NR_LARGURA_PRODUTO"
        Me.FICHA_TECNICA_NR_LARGURA_PRODUTO.Size = New System.Drawing.Size(390, 22)
        Me.FICHA_TECNICA_NR_LARGURA_PRODUTO.Text = "Largura - Cadastro de Produto"
        '
        'FICHA_TECNICA_NR_ALTURA_PRODUTO
        '
        Me.FICHA_TECNICA_NR_ALTURA_PRODUTO.Name = "FICHA_TECNICA_NR_ALTURA_PRODUTO"
        Me.FICHA_TECNICA_NR_ALTURA_PRODUTO.Size = New System.Drawing.Size(390, 22)
        Me.FICHA_TECNICA_NR_ALTURA_PRODUTO.Text = "Altura - Cadastro de Produto"
        '
        'FICHA_TECNICA_NR_INDICE_PESO_PRODUTO
        '
        Me.FICHA_TECNICA_NR_INDICE_PESO_PRODUTO.Name = "FICHA_TECNICA_NR_INDICE_PESO_PRODUTO"
        Me.FICHA_TECNICA_NR_INDICE_PESO_PRODUTO.Size = New System.Drawing.Size(390, 22)
        Me.FICHA_TECNICA_NR_INDICE_PESO_PRODUTO.Text = "Índice/Peso para Calculo Quantidade - Cadastro de Produto"
        '
        'FICHA_TECNICA_NR_COMPRIMENTO_PRODUTO
        '
        Me.FICHA_TECNICA_NR_COMPRIMENTO_PRODUTO.Name = "FICHA_TECNICA_NR_COMPRIMENTO_PRODUTO"
        Me.FICHA_TECNICA_NR_COMPRIMENTO_PRODUTO.Size = New System.Drawing.Size(390, 22)
        Me.FICHA_TECNICA_NR_COMPRIMENTO_PRODUTO.Text = "Comprimento- Cadastro de Produto"
        '
        'FICHA_TECNICA_NR_DENSIDADE_PRODUTO
        '
        Me.FICHA_TECNICA_NR_DENSIDADE_PRODUTO.Name = "FICHA_TECNICA_NR_DENSIDADE_PRODUTO"
        Me.FICHA_TECNICA_NR_DENSIDADE_PRODUTO.Size = New System.Drawing.Size(390, 22)
        Me.FICHA_TECNICA_NR_DENSIDADE_PRODUTO.Text = "Densidade - Cadastro de Produto"
        '
        'FICHA_TECNICA_NR_ESPESSURA_PRODUTO
        '
        Me.FICHA_TECNICA_NR_ESPESSURA_PRODUTO.Name = "FICHA_TECNICA_NR_ESPESSURA_PRODUTO"
        Me.FICHA_TECNICA_NR_ESPESSURA_PRODUTO.Size = New System.Drawing.Size(390, 22)
        Me.FICHA_TECNICA_NR_ESPESSURA_PRODUTO.Text = "Espessura - Cadastro de Produto"
        '
        'FICHA_TECNICA_NR_INDICE_PRODUTO
        '
        Me.FICHA_TECNICA_NR_INDICE_PRODUTO.Name = "FICHA_TECNICA_NR_INDICE_PRODUTO"
        Me.FICHA_TECNICA_NR_INDICE_PRODUTO.Size = New System.Drawing.Size(390, 22)
        Me.FICHA_TECNICA_NR_INDICE_PRODUTO.Text = "Índice - Cadastro de Produto"
        '
        'mnu_Receita_PIS_Cofins
        '
        Me.mnu_Receita_PIS_Cofins.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RECEITAS_VL_TOTAL, Me.RECEITAS_VL_ICMS, Me.RECEITAS_VL_ICMS_SUBST, Me.RECEITAS_VL_IPI, Me.RECEITAS_VL_FRETE, Me.RECEITAS_VL_SEGURO, Me.RECEITAS_VL_OUTRAS, Me.RECEITAS_VL_DESCONTO_RATEADO, Me.RECEITAS_VL_DESCONTO_ITEM, Me.RECEITAS_VL_DESPESAS_ACESSORIAS})
        Me.mnu_Receita_PIS_Cofins.Name = "mnu_Relatorios"
        Me.mnu_Receita_PIS_Cofins.Size = New System.Drawing.Size(237, 224)
        '
        'RECEITAS_VL_TOTAL
        '
        Me.RECEITAS_VL_TOTAL.Name = "RECEITAS_VL_TOTAL"
        Me.RECEITAS_VL_TOTAL.Size = New System.Drawing.Size(236, 22)
        Me.RECEITAS_VL_TOTAL.Text = "Valor dos Produtos"
        '
        'RECEITAS_VL_ICMS
        '
        Me.RECEITAS_VL_ICMS.Name = "RECEITAS_VL_ICMS"
        Me.RECEITAS_VL_ICMS.Size = New System.Drawing.Size(236, 22)
        Me.RECEITAS_VL_ICMS.Text = "Valor ICMS"
        '
        'RECEITAS_VL_ICMS_SUBST
        '
        Me.RECEITAS_VL_ICMS_SUBST.Name = "RECEITAS_VL_ICMS_SUBST"
        Me.RECEITAS_VL_ICMS_SUBST.Size = New System.Drawing.Size(236, 22)
        Me.RECEITAS_VL_ICMS_SUBST.Text = "Valor ICMS Substituição"
        '
        'RECEITAS_VL_IPI
        '
        Me.RECEITAS_VL_IPI.Name = "RECEITAS_VL_IPI"
        Me.RECEITAS_VL_IPI.Size = New System.Drawing.Size(236, 22)
        Me.RECEITAS_VL_IPI.Text = "Valor IPI"
        '
        'RECEITAS_VL_FRETE
        '
        Me.RECEITAS_VL_FRETE.Name = "RECEITAS_VL_FRETE"
        Me.RECEITAS_VL_FRETE.Size = New System.Drawing.Size(236, 22)
        Me.RECEITAS_VL_FRETE.Text = "Valor Rateado Frete Nota Fiscal"
        '
        'RECEITAS_VL_SEGURO
        '
        Me.RECEITAS_VL_SEGURO.Name = "RECEITAS_VL_SEGURO"
        Me.RECEITAS_VL_SEGURO.Size = New System.Drawing.Size(236, 22)
        Me.RECEITAS_VL_SEGURO.Text = "Valor Rateado Seguro"
        '
        'RECEITAS_VL_OUTRAS
        '
        Me.RECEITAS_VL_OUTRAS.Name = "RECEITAS_VL_OUTRAS"
        Me.RECEITAS_VL_OUTRAS.Size = New System.Drawing.Size(236, 22)
        Me.RECEITAS_VL_OUTRAS.Text = "Valor Rateado Outras"
        '
        'RECEITAS_VL_DESCONTO_RATEADO
        '
        Me.RECEITAS_VL_DESCONTO_RATEADO.Name = "RECEITAS_VL_DESCONTO_RATEADO"
        Me.RECEITAS_VL_DESCONTO_RATEADO.Size = New System.Drawing.Size(236, 22)
        Me.RECEITAS_VL_DESCONTO_RATEADO.Text = "Valor Rateado Desconto"
        '
        'RECEITAS_VL_DESCONTO_ITEM
        '
        Me.RECEITAS_VL_DESCONTO_ITEM.Name = "RECEITAS_VL_DESCONTO_ITEM"
        Me.RECEITAS_VL_DESCONTO_ITEM.Size = New System.Drawing.Size(236, 22)
        Me.RECEITAS_VL_DESCONTO_ITEM.Text = "Valor Desconto Item"
        '
        'RECEITAS_VL_DESPESAS_ACESSORIAS
        '
        Me.RECEITAS_VL_DESPESAS_ACESSORIAS.Name = "RECEITAS_VL_DESPESAS_ACESSORIAS"
        Me.RECEITAS_VL_DESPESAS_ACESSORIAS.Size = New System.Drawing.Size(236, 22)
        Me.RECEITAS_VL_DESPESAS_ACESSORIAS.Text = "Valor Despesas Acessórias"
        '
        'mnu_Markup
        '
        Me.mnu_Markup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MARKUP_VL_TOTAL, Me.MARKUP_VL_ICMS, Me.MARKUP_VL_ICMS_SUBST, Me.MARKUP_VL_ST_GUIA, Me.MARKUP_VL_FRETEAP, Me.MARKUP_VL_IPI, Me.MARKUP_VL_FRETE, Me.MARKUP_VL_SEGURO, Me.MARKUP_VL_OUTRAS, Me.MARKUP_VL_OUTRAS_DESPESAS, Me.MARKUP_VL_DESCONTO_RATEADO, Me.MARKUP_VL_DESCONTO_ITEM, Me.MARKUP_VL_DESPESAS_ACESSORIAS, Me.MARKUP_VL_CUSTO_OPERACAO, Me.MARKUP_VL_UNITARIO, Me.MARKUP_VL_CUSTO_MEDIO, Me.MARKUP_VL_CUSTO_MEDIO_KARDEX, Me.MARKUP_VL_VENDA, Me.MARKUP_VL_CUSTO_FINAL, Me.MARKUP_VL_CUSTO_FINAL_MEDIO, Me.MARKUP_AL_ICMS_DENTRO_UF, Me.MARKUP_AL_PIS, Me.MARKUP_AL_COFINS, Me.MARKUP_PR_DESPESAS_FIXAS, Me.MARKUP_PR_DESPESAS_FIXAS_ST, Me.MARKUP_NR_LUCRO_ESTIMADO_MATERIAL, Me.MARKUP_NR_LUCRO_ESTIMADO_SUBGRUPO, Me.MARKUP_NR_LUCRO_ESTIMADO_TABELA_PRECO, Me.MARKUP_NR_LUCRO_ESTIMADO, Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_MATERIAL, Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO, Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO, Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO, Me.ToolStripMenuItem14, Me.MARKUP_AL_PIS_DACON_ENTRADA, Me.MARKUP_AL_COFINS_DACON_ENTRADA, Me.MARKUP_AL_PIS_DACON_SAIDA, Me.MARKUP_AL_COFINS_DACON_SAIDA, Me.MARKUP_PR_CUSTO_ALOCADO_MARKUP, Me.MARKUP_PR_DESPESA_ALOCADA_MARKUP, Me.MARKUP_AL_II_MATERIAL, Me.MARKUP_NR_MARGEM_ST_MATERIAL, Me.MARKUP_AL_IPI, Me.MARKUP_NR_PERCENTUAL_RED_ICMS})
        Me.mnu_Markup.Name = "mnu_Relatorios"
        Me.mnu_Markup.Size = New System.Drawing.Size(358, 956)
        '
        'MARKUP_VL_TOTAL
        '
        Me.MARKUP_VL_TOTAL.Name = "MARKUP_VL_TOTAL"
        Me.MARKUP_VL_TOTAL.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_TOTAL.Text = "Valor dos Produtos"
        '
        'MARKUP_VL_ICMS
        '
        Me.MARKUP_VL_ICMS.Name = "MARKUP_VL_ICMS"
        Me.MARKUP_VL_ICMS.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_ICMS.Text = "Valor ICMS"
        '
        'MARKUP_VL_ICMS_SUBST
        '
        Me.MARKUP_VL_ICMS_SUBST.Name = "MARKUP_VL_ICMS_SUBST"
        Me.MARKUP_VL_ICMS_SUBST.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_ICMS_SUBST.Text = "Valor ICMS Substituição"
        '
        'MARKUP_VL_ST_GUIA
        '
        Me.MARKUP_VL_ST_GUIA.Name = "MARKUP_VL_ST_GUIA"
        Me.MARKUP_VL_ST_GUIA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_ST_GUIA.Text = "Valor ICMS ST Pago"
        '
        'MARKUP_VL_FRETEAP
        '
        Me.MARKUP_VL_FRETEAP.Name = "MARKUP_VL_FRETEAP"
        Me.MARKUP_VL_FRETEAP.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_FRETEAP.Text = "Valor Frete AP"
        '
        'MARKUP_VL_IPI
        '
        Me.MARKUP_VL_IPI.Name = "MARKUP_VL_IPI"
        Me.MARKUP_VL_IPI.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_IPI.Text = "Valor IPI"
        '
        'MARKUP_VL_FRETE
        '
        Me.MARKUP_VL_FRETE.Name = "MARKUP_VL_FRETE"
        Me.MARKUP_VL_FRETE.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_FRETE.Text = "Valor Rateado Frete Nota Fiscal"
        '
        'MARKUP_VL_SEGURO
        '
        Me.MARKUP_VL_SEGURO.Name = "MARKUP_VL_SEGURO"
        Me.MARKUP_VL_SEGURO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_SEGURO.Text = "Valor Rateado Seguro"
        '
        'MARKUP_VL_OUTRAS
        '
        Me.MARKUP_VL_OUTRAS.Name = "MARKUP_VL_OUTRAS"
        Me.MARKUP_VL_OUTRAS.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_OUTRAS.Text = "Valor Rateado Outras"
        '
        'MARKUP_VL_OUTRAS_DESPESAS
        '
        Me.MARKUP_VL_OUTRAS_DESPESAS.Name = "MARKUP_VL_OUTRAS_DESPESAS"
        Me.MARKUP_VL_OUTRAS_DESPESAS.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_OUTRAS_DESPESAS.Text = "Valor Rateado Outras Despesas"
        '
        'MARKUP_VL_DESCONTO_RATEADO
        '
        Me.MARKUP_VL_DESCONTO_RATEADO.Name = "MARKUP_VL_DESCONTO_RATEADO"
        Me.MARKUP_VL_DESCONTO_RATEADO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_DESCONTO_RATEADO.Text = "Valor Rateado Desconto"
        '
        'MARKUP_VL_DESCONTO_ITEM
        '
        Me.MARKUP_VL_DESCONTO_ITEM.Name = "MARKUP_VL_DESCONTO_ITEM"
        Me.MARKUP_VL_DESCONTO_ITEM.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_DESCONTO_ITEM.Text = "Valor Desconto Item"
        '
        'MARKUP_VL_DESPESAS_ACESSORIAS
        '
        Me.MARKUP_VL_DESPESAS_ACESSORIAS.Name = "MARKUP_VL_DESPESAS_ACESSORIAS"
        Me.MARKUP_VL_DESPESAS_ACESSORIAS.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_DESPESAS_ACESSORIAS.Text = "Valor Despesas Acessórias"
        '
        'MARKUP_VL_CUSTO_OPERACAO
        '
        Me.MARKUP_VL_CUSTO_OPERACAO.Name = "MARKUP_VL_CUSTO_OPERACAO"
        Me.MARKUP_VL_CUSTO_OPERACAO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_CUSTO_OPERACAO.Text = "Valor Custo Operação"
        '
        'MARKUP_VL_UNITARIO
        '
        Me.MARKUP_VL_UNITARIO.Name = "MARKUP_VL_UNITARIO"
        Me.MARKUP_VL_UNITARIO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_UNITARIO.Text = "Valor Unitário"
        '
        'MARKUP_VL_CUSTO_MEDIO
        '
        Me.MARKUP_VL_CUSTO_MEDIO.Name = "MARKUP_VL_CUSTO_MEDIO"
        Me.MARKUP_VL_CUSTO_MEDIO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_CUSTO_MEDIO.Text = "Valor Custo Médio - Cadastro do Produto"
        '
        'MARKUP_VL_CUSTO_MEDIO_KARDEX
        '
        Me.MARKUP_VL_CUSTO_MEDIO_KARDEX.Name = "MARKUP_VL_CUSTO_MEDIO_KARDEX"
        Me.MARKUP_VL_CUSTO_MEDIO_KARDEX.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_CUSTO_MEDIO_KARDEX.Text = "Valor Custo Médio - Movimentação Kardex"
        '
        'MARKUP_VL_VENDA
        '
        Me.MARKUP_VL_VENDA.Name = "MARKUP_VL_VENDA"
        Me.MARKUP_VL_VENDA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_VENDA.Text = "Valor de Venda"
        '
        'MARKUP_VL_CUSTO_FINAL
        '
        Me.MARKUP_VL_CUSTO_FINAL.Name = "MARKUP_VL_CUSTO_FINAL"
        Me.MARKUP_VL_CUSTO_FINAL.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_CUSTO_FINAL.Text = "Valor Custo Final"
        '
        'MARKUP_VL_CUSTO_FINAL_MEDIO
        '
        Me.MARKUP_VL_CUSTO_FINAL_MEDIO.Name = "MARKUP_VL_CUSTO_FINAL_MEDIO"
        Me.MARKUP_VL_CUSTO_FINAL_MEDIO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_VL_CUSTO_FINAL_MEDIO.Text = "Valor Custo Médio Final"
        '
        'MARKUP_AL_ICMS_DENTRO_UF
        '
        Me.MARKUP_AL_ICMS_DENTRO_UF.Name = "MARKUP_AL_ICMS_DENTRO_UF"
        Me.MARKUP_AL_ICMS_DENTRO_UF.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_AL_ICMS_DENTRO_UF.Text = "% ICMS Dentro UF"
        '
        'MARKUP_AL_PIS
        '
        Me.MARKUP_AL_PIS.Name = "MARKUP_AL_PIS"
        Me.MARKUP_AL_PIS.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_AL_PIS.Text = "% Pis"
        '
        'MARKUP_AL_COFINS
        '
        Me.MARKUP_AL_COFINS.Name = "MARKUP_AL_COFINS"
        Me.MARKUP_AL_COFINS.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_AL_COFINS.Text = "% Cofins"
        '
        'MARKUP_PR_DESPESAS_FIXAS
        '
        Me.MARKUP_PR_DESPESAS_FIXAS.Name = "MARKUP_PR_DESPESAS_FIXAS"
        Me.MARKUP_PR_DESPESAS_FIXAS.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_PR_DESPESAS_FIXAS.Text = "% Despesas Fixas"
        '
        'MARKUP_PR_DESPESAS_FIXAS_ST
        '
        Me.MARKUP_PR_DESPESAS_FIXAS_ST.Name = "MARKUP_PR_DESPESAS_FIXAS_ST"
        Me.MARKUP_PR_DESPESAS_FIXAS_ST.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_PR_DESPESAS_FIXAS_ST.Text = "% Despesas Fixas ST"
        '
        'MARKUP_NR_LUCRO_ESTIMADO_MATERIAL
        '
        Me.MARKUP_NR_LUCRO_ESTIMADO_MATERIAL.Name = "MARKUP_NR_LUCRO_ESTIMADO_MATERIAL"
        Me.MARKUP_NR_LUCRO_ESTIMADO_MATERIAL.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_NR_LUCRO_ESTIMADO_MATERIAL.Text = "% Lucro Estimado - Material"
        '
        'MARKUP_NR_LUCRO_ESTIMADO_SUBGRUPO
        '
        Me.MARKUP_NR_LUCRO_ESTIMADO_SUBGRUPO.Name = "MARKUP_NR_LUCRO_ESTIMADO_SUBGRUPO"
        Me.MARKUP_NR_LUCRO_ESTIMADO_SUBGRUPO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_NR_LUCRO_ESTIMADO_SUBGRUPO.Text = "% Lucro Estimado - SubGrupo"
        '
        'MARKUP_NR_LUCRO_ESTIMADO_TABELA_PRECO
        '
        Me.MARKUP_NR_LUCRO_ESTIMADO_TABELA_PRECO.Name = "MARKUP_NR_LUCRO_ESTIMADO_TABELA_PRECO"
        Me.MARKUP_NR_LUCRO_ESTIMADO_TABELA_PRECO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_NR_LUCRO_ESTIMADO_TABELA_PRECO.Text = "% Lucro Estimado - Tabela Preço"
        '
        'MARKUP_NR_LUCRO_ESTIMADO
        '
        Me.MARKUP_NR_LUCRO_ESTIMADO.Name = "MARKUP_NR_LUCRO_ESTIMADO"
        Me.MARKUP_NR_LUCRO_ESTIMADO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_NR_LUCRO_ESTIMADO.Text = "% Lucro Estimado - Configuração Markup"
        '
        'MARKUP_NR_LUCRO_MINIMO_ESTIMADO_MATERIAL
        '
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_MATERIAL.Name = "MARKUP_NR_LUCRO_MINIMO_ESTIMADO_MATERIAL"
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_MATERIAL.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_MATERIAL.Text = "% Lucro Mínimo Estimado - Material"
        '
        'MARKUP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO
        '
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Name = "MARKUP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO"
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Text = "% Lucro Mínimo Estimado - Subgrupo"
        '
        'MARKUP_NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO
        '
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO.Name = "MARKUP_NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO"
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO.Text = "% Lucro Mínimo Estimado - Tabela Preço"
        '
        'MARKUP_NR_LUCRO_MINIMO_ESTIMADO
        '
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO.Name = "MARKUP_NR_LUCRO_MINIMO_ESTIMADO"
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_NR_LUCRO_MINIMO_ESTIMADO.Text = "% Lucro Mínimo Estimado - Configuração Markup"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(354, 6)
        '
        'MARKUP_AL_PIS_DACON_ENTRADA
        '
        Me.MARKUP_AL_PIS_DACON_ENTRADA.Name = "MARKUP_AL_PIS_DACON_ENTRADA"
        Me.MARKUP_AL_PIS_DACON_ENTRADA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_AL_PIS_DACON_ENTRADA.Text = "% Pis Dacon - Entrada"
        '
        'MARKUP_AL_COFINS_DACON_ENTRADA
        '
        Me.MARKUP_AL_COFINS_DACON_ENTRADA.Name = "MARKUP_AL_COFINS_DACON_ENTRADA"
        Me.MARKUP_AL_COFINS_DACON_ENTRADA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_AL_COFINS_DACON_ENTRADA.Text = "% Cofins Dacon - Entrada"
        '
        'MARKUP_AL_PIS_DACON_SAIDA
        '
        Me.MARKUP_AL_PIS_DACON_SAIDA.Name = "MARKUP_AL_PIS_DACON_SAIDA"
        Me.MARKUP_AL_PIS_DACON_SAIDA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_AL_PIS_DACON_SAIDA.Text = "% Pis Dacon - Saída"
        '
        'MARKUP_AL_COFINS_DACON_SAIDA
        '
        Me.MARKUP_AL_COFINS_DACON_SAIDA.Name = "MARKUP_AL_COFINS_DACON_SAIDA"
        Me.MARKUP_AL_COFINS_DACON_SAIDA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_AL_COFINS_DACON_SAIDA.Text = "% Cofins Dacon - Saída"
        '
        'MARKUP_PR_CUSTO_ALOCADO_MARKUP
        '
        Me.MARKUP_PR_CUSTO_ALOCADO_MARKUP.Name = "MARKUP_PR_CUSTO_ALOCADO_MARKUP"
        Me.MARKUP_PR_CUSTO_ALOCADO_MARKUP.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_PR_CUSTO_ALOCADO_MARKUP.Text = "% Custo Alocado Markup - Cadastro do Produto"
        '
        'MARKUP_PR_DESPESA_ALOCADA_MARKUP
        '
        Me.MARKUP_PR_DESPESA_ALOCADA_MARKUP.Name = "MARKUP_PR_DESPESA_ALOCADA_MARKUP"
        Me.MARKUP_PR_DESPESA_ALOCADA_MARKUP.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_PR_DESPESA_ALOCADA_MARKUP.Text = "% Despesa Alocada Markup - Cadastro do Produto"
        '
        'MARKUP_AL_II_MATERIAL
        '
        Me.MARKUP_AL_II_MATERIAL.Name = "MARKUP_AL_II_MATERIAL"
        Me.MARKUP_AL_II_MATERIAL.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_AL_II_MATERIAL.Text = "% II - Cadastro do Produto"
        '
        'MARKUP_NR_MARGEM_ST_MATERIAL
        '
        Me.MARKUP_NR_MARGEM_ST_MATERIAL.Name = "MARKUP_NR_MARGEM_ST_MATERIAL"
        Me.MARKUP_NR_MARGEM_ST_MATERIAL.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_NR_MARGEM_ST_MATERIAL.Text = "% Margem Substituição Tributária - Cadastro Produto"
        '
        'MARKUP_AL_IPI
        '
        Me.MARKUP_AL_IPI.Name = "MARKUP_AL_IPI"
        Me.MARKUP_AL_IPI.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_AL_IPI.Text = "% Aliquota IPI - Cadastro Produto"
        '
        'MARKUP_NR_PERCENTUAL_RED_ICMS
        '
        Me.MARKUP_NR_PERCENTUAL_RED_ICMS.Name = "MARKUP_NR_PERCENTUAL_RED_ICMS"
        Me.MARKUP_NR_PERCENTUAL_RED_ICMS.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_NR_PERCENTUAL_RED_ICMS.Text = "% Redução ICMS - Cadastro Produto"
        '
        'mnu_Markup_Ordem_Producao
        '
        Me.mnu_Markup_Ordem_Producao.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MARKUP_OP_VL_TOTAL_CUSTO_CONSUMO, Me.MARKUP_OP_VL_UNITARIO_CUSTO_CONSUMO, Me.MARKUP_OP_NR_QUANTIDADE_PRODUZIDA, Me.MARKUP_OP_NR_QUANTIDADE_SOLICITADA, Me.ToolStripSeparator2, Me.MARKUP_OP_VL_VENDA, Me.MARKUP_OP_VL_CUSTO_FINAL, Me.MARKUP_OP_AL_ICMS_DENTRO_UF, Me.MARKUP_OP_NR_LUCRO_ESTIMADO, Me.MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO, Me.MARKUP_OP_NR_LUCRO_ESTIMADO_SUBGRUPO, Me.MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO, Me.MARKUP_OP_AL_PIS_DACON_ENTRADA, Me.MARKUP_OP_AL_COFINS_DACON_ENTRADA, Me.MARKUP_OP_AL_PIS_DACON_SAIDA, Me.MARKUP_OP_AL_COFINS_DACON_SAIDA, Me.MARKUP_OP_PR_CUSTO_ALOCADO_MARKUP, Me.MARKUP_OP_PR_DESPESA_ALOCADA_MARKUP, Me.MARKUP_OP_PR_II, Me.MARKUP_OP_NR_MARGEM_SITUACAO_TRIBUTARIA, Me.MARKUP_OP_AL_IPI})
        Me.mnu_Markup_Ordem_Producao.Name = "mnu_Relatorios"
        Me.mnu_Markup_Ordem_Producao.Size = New System.Drawing.Size(358, 450)
        '
        'MARKUP_OP_VL_TOTAL_CUSTO_CONSUMO
        '
        Me.MARKUP_OP_VL_TOTAL_CUSTO_CONSUMO.Name = "MARKUP_OP_VL_TOTAL_CUSTO_CONSUMO"
        Me.MARKUP_OP_VL_TOTAL_CUSTO_CONSUMO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_VL_TOTAL_CUSTO_CONSUMO.Text = "Valor Custo Total Consumo"
        '
        'MARKUP_OP_VL_UNITARIO_CUSTO_CONSUMO
        '
        Me.MARKUP_OP_VL_UNITARIO_CUSTO_CONSUMO.Name = "MARKUP_OP_VL_UNITARIO_CUSTO_CONSUMO"
        Me.MARKUP_OP_VL_UNITARIO_CUSTO_CONSUMO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_VL_UNITARIO_CUSTO_CONSUMO.Text = "Valor Custo Unitário Consumo"
        '
        'MARKUP_OP_NR_QUANTIDADE_PRODUZIDA
        '
        Me.MARKUP_OP_NR_QUANTIDADE_PRODUZIDA.Name = "MARKUP_OP_NR_QUANTIDADE_PRODUZIDA"
        Me.MARKUP_OP_NR_QUANTIDADE_PRODUZIDA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_NR_QUANTIDADE_PRODUZIDA.Text = "Quantidade Produzida"
        '
        'MARKUP_OP_NR_QUANTIDADE_SOLICITADA
        '
        Me.MARKUP_OP_NR_QUANTIDADE_SOLICITADA.Name = "MARKUP_OP_NR_QUANTIDADE_SOLICITADA"
        Me.MARKUP_OP_NR_QUANTIDADE_SOLICITADA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_NR_QUANTIDADE_SOLICITADA.Text = "Quantidade Solicitada"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(354, 6)
        '
        'MARKUP_OP_VL_VENDA
        '
        Me.MARKUP_OP_VL_VENDA.Name = "MARKUP_OP_VL_VENDA"
        Me.MARKUP_OP_VL_VENDA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_VL_VENDA.Text = "Valor de Venda"
        '
        'MARKUP_OP_VL_CUSTO_FINAL
        '
        Me.MARKUP_OP_VL_CUSTO_FINAL.Name = "MARKUP_OP_VL_CUSTO_FINAL"
        Me.MARKUP_OP_VL_CUSTO_FINAL.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_VL_CUSTO_FINAL.Text = "Valor Custo Final"
        '
        'MARKUP_OP_AL_ICMS_DENTRO_UF
        '
        Me.MARKUP_OP_AL_ICMS_DENTRO_UF.Name = "MARKUP_OP_AL_ICMS_DENTRO_UF"
        Me.MARKUP_OP_AL_ICMS_DENTRO_UF.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_AL_ICMS_DENTRO_UF.Text = "% ICMS Dentro UF"
        '
        'MARKUP_OP_NR_LUCRO_ESTIMADO
        '
        Me.MARKUP_OP_NR_LUCRO_ESTIMADO.Name = "MARKUP_OP_NR_LUCRO_ESTIMADO"
        Me.MARKUP_OP_NR_LUCRO_ESTIMADO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_NR_LUCRO_ESTIMADO.Text = "% Lucro Estimado - Material"
        '
        'MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO
        '
        Me.MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO.Name = "MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO"
        Me.MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO.Text = "% Lucro Mínimo Estimado - Material"
        '
        'MARKUP_OP_NR_LUCRO_ESTIMADO_SUBGRUPO
        '
        Me.MARKUP_OP_NR_LUCRO_ESTIMADO_SUBGRUPO.Name = "MARKUP_OP_NR_LUCRO_ESTIMADO_SUBGRUPO"
        Me.MARKUP_OP_NR_LUCRO_ESTIMADO_SUBGRUPO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_NR_LUCRO_ESTIMADO_SUBGRUPO.Text = "% Lucro Estimado - SubGrupo"
        '
        'MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO
        '
        Me.MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Name = "MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO"
        Me.MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO.Text = "% Lucro Mínimo Estimado - SubGrupo"
        '
        'MARKUP_OP_AL_PIS_DACON_ENTRADA
        '
        Me.MARKUP_OP_AL_PIS_DACON_ENTRADA.Name = "MARKUP_OP_AL_PIS_DACON_ENTRADA"
        Me.MARKUP_OP_AL_PIS_DACON_ENTRADA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_AL_PIS_DACON_ENTRADA.Text = "% Pis Dacon - Entrada"
        '
        'MARKUP_OP_AL_COFINS_DACON_ENTRADA
        '
        Me.MARKUP_OP_AL_COFINS_DACON_ENTRADA.Name = "MARKUP_OP_AL_COFINS_DACON_ENTRADA"
        Me.MARKUP_OP_AL_COFINS_DACON_ENTRADA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_AL_COFINS_DACON_ENTRADA.Text = "% Cofins Dacon - Entrada"
        '
        'MARKUP_OP_AL_PIS_DACON_SAIDA
        '
        Me.MARKUP_OP_AL_PIS_DACON_SAIDA.Name = "MARKUP_OP_AL_PIS_DACON_SAIDA"
        Me.MARKUP_OP_AL_PIS_DACON_SAIDA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_AL_PIS_DACON_SAIDA.Text = "% Pis Dacon - Saída"
        '
        'MARKUP_OP_AL_COFINS_DACON_SAIDA
        '
        Me.MARKUP_OP_AL_COFINS_DACON_SAIDA.Name = "MARKUP_OP_AL_COFINS_DACON_SAIDA"
        Me.MARKUP_OP_AL_COFINS_DACON_SAIDA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_AL_COFINS_DACON_SAIDA.Text = "% Cofins Dacon - Saída"
        '
        'MARKUP_OP_PR_CUSTO_ALOCADO_MARKUP
        '
        Me.MARKUP_OP_PR_CUSTO_ALOCADO_MARKUP.Name = "MARKUP_OP_PR_CUSTO_ALOCADO_MARKUP"
        Me.MARKUP_OP_PR_CUSTO_ALOCADO_MARKUP.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_PR_CUSTO_ALOCADO_MARKUP.Text = "% Custo Alocado Markup - Cadastro do Produto"
        '
        'MARKUP_OP_PR_DESPESA_ALOCADA_MARKUP
        '
        Me.MARKUP_OP_PR_DESPESA_ALOCADA_MARKUP.Name = "MARKUP_OP_PR_DESPESA_ALOCADA_MARKUP"
        Me.MARKUP_OP_PR_DESPESA_ALOCADA_MARKUP.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_PR_DESPESA_ALOCADA_MARKUP.Text = "% Despesa Alocada Markup - Cadastro do Produto"
        '
        'MARKUP_OP_PR_II
        '
        Me.MARKUP_OP_PR_II.Name = "MARKUP_OP_PR_II"
        Me.MARKUP_OP_PR_II.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_PR_II.Text = "% II - Cadastro do Produto"
        '
        'MARKUP_OP_NR_MARGEM_SITUACAO_TRIBUTARIA
        '
        Me.MARKUP_OP_NR_MARGEM_SITUACAO_TRIBUTARIA.Name = "MARKUP_OP_NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.MARKUP_OP_NR_MARGEM_SITUACAO_TRIBUTARIA.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_NR_MARGEM_SITUACAO_TRIBUTARIA.Text = "% Margem Substituição Tributária - Cadastro Produto"
        '
        'MARKUP_OP_AL_IPI
        '
        Me.MARKUP_OP_AL_IPI.Name = "MARKUP_OP_AL_IPI"
        Me.MARKUP_OP_AL_IPI.Size = New System.Drawing.Size(357, 22)
        Me.MARKUP_OP_AL_IPI.Text = "% Aliquota IPI - Cadastro Produto"
        '
        'rb_Produtos
        '
        Me.rb_Produtos.AutoSize = True
        Me.rb_Produtos.Checked = True
        Me.rb_Produtos.Location = New System.Drawing.Point(340, 222)
        Me.rb_Produtos.Name = "rb_Produtos"
        Me.rb_Produtos.Size = New System.Drawing.Size(68, 17)
        Me.rb_Produtos.TabIndex = 13
        Me.rb_Produtos.TabStop = True
        Me.rb_Produtos.Text = "Produtos"
        Me.rb_Produtos.UseVisualStyleBackColor = True
        Me.rb_Produtos.Visible = False
        '
        'rb_Servicos
        '
        Me.rb_Servicos.AutoSize = True
        Me.rb_Servicos.Location = New System.Drawing.Point(423, 222)
        Me.rb_Servicos.Name = "rb_Servicos"
        Me.rb_Servicos.Size = New System.Drawing.Size(65, 17)
        Me.rb_Servicos.TabIndex = 14
        Me.rb_Servicos.Text = "Serviços"
        Me.rb_Servicos.UseVisualStyleBackColor = True
        Me.rb_Servicos.Visible = False
        '
        'mnu_Impostos_GNRE
        '
        Me.mnu_Impostos_GNRE.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GNRE_NR_QUANTIDADE, Me.GNRE_VL_UNITARIO, Me.GNRE_VL_TOTAL, Me.GNRE_AL_ICMS, Me.GNRE_AL_ICMS_SUBST, Me.GNRE_AL_ICMS_ANTIGA, Me.GNRE_AL_PIS, Me.GNRE_AL_COFINS, Me.GNRE_AL_IPI, Me.GNRE_AL_MARGEM_SUBST, Me.GNRE_PR_REDUCAO, Me.GNRE_PR_REDUCAO_ST, Me.GNRE_VL_BASE_ICMS, Me.GNRE_VL_BASE_ICMS_SUBST, Me.GNRE_VL_BASE_IPI, Me.GNRE_VL_ICMS, Me.GNRE_VL_ICMS_SUBST, Me.GNRE_VL_IPI, Me.GNRE_VL_FRETE, Me.GNRE_VL_FRETEAP, Me.GNRE_VL_FRETE_FOB, Me.GNRE_VL_SEGURO, Me.GNRE_VL_OUTRAS, Me.GNRE_VL_DESCONTO_RATEADO, Me.GNRE_VL_DESCONTO_ITEM, Me.GNRE_VL_PIS, Me.GNRE_VL_COFINS, Me.GNRE_VL_BASE_II, Me.GNRE_VL_II, Me.GNRE_VL_OUTRAS_ADICAO, Me.GNRE_VL_ADUANEIRO, Me.GNRE_VL_IOF, Me.ToolStripSeparator3, Me.GNRE_VL_VALOR_PAUTA, Me.GNRE_PR_II, Me.ToolStripSeparator4, Me.GNRE_AL_PIS_DACON_ENTRADA, Me.GNRE_AL_COFINS_DACON_ENTRADA, Me.GNRE_AL_PIS_DACON_SAIDA, Me.GNRE_AL_COFINS_DACON_SAIDA, Me.GNRE_NR_MARGEM_ST_CNAE, Me.ToolStripSeparator5, Me.GNRE_AL_ICMS_GRADE, Me.GNRE_AL_ICMS_SUBST_GRADE, Me.GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_GRADE, Me.GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL_GRADE, Me.GNRE_NR_PERCENTUAL_RED_ICMS_GRADE, Me.GNRE_NR_PERCENTUAL_RED_ICMSST_GRADE, Me.GNRE_VL_PAUTA_GRADE})
        Me.mnu_Impostos_GNRE.Name = "mnu_Relatorios"
        Me.mnu_Impostos_GNRE.Size = New System.Drawing.Size(269, 1030)
        '
        'GNRE_NR_QUANTIDADE
        '
        Me.GNRE_NR_QUANTIDADE.Name = "GNRE_NR_QUANTIDADE"
        Me.GNRE_NR_QUANTIDADE.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_NR_QUANTIDADE.Text = "Quantidade"
        '
        'GNRE_VL_UNITARIO
        '
        Me.GNRE_VL_UNITARIO.Name = "GNRE_VL_UNITARIO"
        Me.GNRE_VL_UNITARIO.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_UNITARIO.Text = "Valor Unitário"
        '
        'GNRE_VL_TOTAL
        '
        Me.GNRE_VL_TOTAL.Name = "GNRE_VL_TOTAL"
        Me.GNRE_VL_TOTAL.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_TOTAL.Text = "Valor dos Produtos"
        '
        'GNRE_AL_ICMS
        '
        Me.GNRE_AL_ICMS.Name = "GNRE_AL_ICMS"
        Me.GNRE_AL_ICMS.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_ICMS.Text = "Aliquota ICMS"
        '
        'GNRE_AL_ICMS_SUBST
        '
        Me.GNRE_AL_ICMS_SUBST.Name = "GNRE_AL_ICMS_SUBST"
        Me.GNRE_AL_ICMS_SUBST.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_ICMS_SUBST.Text = "Aliquota ICMS Substituição"
        '
        'GNRE_AL_ICMS_ANTIGA
        '
        Me.GNRE_AL_ICMS_ANTIGA.Name = "GNRE_AL_ICMS_ANTIGA"
        Me.GNRE_AL_ICMS_ANTIGA.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_ICMS_ANTIGA.Text = "Alíquota ICMS - Anterior Zerar ICMS"
        '
        'GNRE_AL_PIS
        '
        Me.GNRE_AL_PIS.Name = "GNRE_AL_PIS"
        Me.GNRE_AL_PIS.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_PIS.Text = "Alíquota PIS"
        '
        'GNRE_AL_COFINS
        '
        Me.GNRE_AL_COFINS.Name = "GNRE_AL_COFINS"
        Me.GNRE_AL_COFINS.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_COFINS.Text = "Alíquota COFINS"
        '
        'GNRE_AL_IPI
        '
        Me.GNRE_AL_IPI.Name = "GNRE_AL_IPI"
        Me.GNRE_AL_IPI.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_IPI.Text = "Aliquota IPI"
        '
        'GNRE_AL_MARGEM_SUBST
        '
        Me.GNRE_AL_MARGEM_SUBST.Name = "GNRE_AL_MARGEM_SUBST"
        Me.GNRE_AL_MARGEM_SUBST.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_MARGEM_SUBST.Text = "Margem Substituição Tributária"
        '
        'GNRE_PR_REDUCAO
        '
        Me.GNRE_PR_REDUCAO.Name = "GNRE_PR_REDUCAO"
        Me.GNRE_PR_REDUCAO.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_PR_REDUCAO.Text = "Percentual Redução ICMS"
        '
        'GNRE_PR_REDUCAO_ST
        '
        Me.GNRE_PR_REDUCAO_ST.Name = "GNRE_PR_REDUCAO_ST"
        Me.GNRE_PR_REDUCAO_ST.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_PR_REDUCAO_ST.Text = "Percentual Redução ICMS ST"
        '
        'GNRE_VL_BASE_ICMS
        '
        Me.GNRE_VL_BASE_ICMS.Name = "GNRE_VL_BASE_ICMS"
        Me.GNRE_VL_BASE_ICMS.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_BASE_ICMS.Text = "Valor Base ICMS"
        '
        'GNRE_VL_BASE_ICMS_SUBST
        '
        Me.GNRE_VL_BASE_ICMS_SUBST.Name = "GNRE_VL_BASE_ICMS_SUBST"
        Me.GNRE_VL_BASE_ICMS_SUBST.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_BASE_ICMS_SUBST.Text = "Valor Base ICMS Substituição"
        '
        'GNRE_VL_BASE_IPI
        '
        Me.GNRE_VL_BASE_IPI.Name = "GNRE_VL_BASE_IPI"
        Me.GNRE_VL_BASE_IPI.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_BASE_IPI.Text = "Valor Base IPI"
        '
        'GNRE_VL_ICMS
        '
        Me.GNRE_VL_ICMS.Name = "GNRE_VL_ICMS"
        Me.GNRE_VL_ICMS.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_ICMS.Text = "Valor ICMS"
        '
        'GNRE_VL_ICMS_SUBST
        '
        Me.GNRE_VL_ICMS_SUBST.Name = "GNRE_VL_ICMS_SUBST"
        Me.GNRE_VL_ICMS_SUBST.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_ICMS_SUBST.Text = "Valor ICMS Substituição"
        '
        'GNRE_VL_IPI
        '
        Me.GNRE_VL_IPI.Name = "GNRE_VL_IPI"
        Me.GNRE_VL_IPI.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_IPI.Text = "Valor IPI"
        '
        'GNRE_VL_FRETE
        '
        Me.GNRE_VL_FRETE.Name = "GNRE_VL_FRETE"
        Me.GNRE_VL_FRETE.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_FRETE.Text = "Valor Rateado Frete Nota Fiscal"
        '
        'GNRE_VL_FRETEAP
        '
        Me.GNRE_VL_FRETEAP.Name = "GNRE_VL_FRETEAP"
        Me.GNRE_VL_FRETEAP.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_FRETEAP.Text = "Valor Rateado Frete à Pagar"
        '
        'GNRE_VL_FRETE_FOB
        '
        Me.GNRE_VL_FRETE_FOB.Name = "GNRE_VL_FRETE_FOB"
        Me.GNRE_VL_FRETE_FOB.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_FRETE_FOB.Text = "Valor Rateado Frete FOB"
        '
        'GNRE_VL_SEGURO
        '
        Me.GNRE_VL_SEGURO.Name = "GNRE_VL_SEGURO"
        Me.GNRE_VL_SEGURO.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_SEGURO.Text = "Valor Rateado Seguro"
        '
        'GNRE_VL_OUTRAS
        '
        Me.GNRE_VL_OUTRAS.Name = "GNRE_VL_OUTRAS"
        Me.GNRE_VL_OUTRAS.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_OUTRAS.Text = "Valor Rateado Outras"
        '
        'GNRE_VL_DESCONTO_RATEADO
        '
        Me.GNRE_VL_DESCONTO_RATEADO.Name = "GNRE_VL_DESCONTO_RATEADO"
        Me.GNRE_VL_DESCONTO_RATEADO.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_DESCONTO_RATEADO.Text = "Valor Rateado Desconto"
        '
        'GNRE_VL_DESCONTO_ITEM
        '
        Me.GNRE_VL_DESCONTO_ITEM.Name = "GNRE_VL_DESCONTO_ITEM"
        Me.GNRE_VL_DESCONTO_ITEM.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_DESCONTO_ITEM.Text = "Valor Desconto Item"
        '
        'GNRE_VL_PIS
        '
        Me.GNRE_VL_PIS.Name = "GNRE_VL_PIS"
        Me.GNRE_VL_PIS.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_PIS.Text = "Valor PIS"
        '
        'GNRE_VL_COFINS
        '
        Me.GNRE_VL_COFINS.Name = "GNRE_VL_COFINS"
        Me.GNRE_VL_COFINS.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_COFINS.Text = "Valor COFINS"
        '
        'GNRE_VL_BASE_II
        '
        Me.GNRE_VL_BASE_II.Name = "GNRE_VL_BASE_II"
        Me.GNRE_VL_BASE_II.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_BASE_II.Text = "Valor Base II"
        '
        'GNRE_VL_II
        '
        Me.GNRE_VL_II.Name = "GNRE_VL_II"
        Me.GNRE_VL_II.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_II.Text = "Valor II"
        '
        'GNRE_VL_OUTRAS_ADICAO
        '
        Me.GNRE_VL_OUTRAS_ADICAO.Name = "GNRE_VL_OUTRAS_ADICAO"
        Me.GNRE_VL_OUTRAS_ADICAO.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_OUTRAS_ADICAO.Text = "Valor Outras Adição - NF Importação"
        '
        'GNRE_VL_ADUANEIRO
        '
        Me.GNRE_VL_ADUANEIRO.Name = "GNRE_VL_ADUANEIRO"
        Me.GNRE_VL_ADUANEIRO.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_ADUANEIRO.Text = "Valor Despesas Aduaneiras"
        '
        'GNRE_VL_IOF
        '
        Me.GNRE_VL_IOF.Name = "GNRE_VL_IOF"
        Me.GNRE_VL_IOF.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_IOF.Text = "Valor I.O.F."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(265, 6)
        '
        'GNRE_VL_VALOR_PAUTA
        '
        Me.GNRE_VL_VALOR_PAUTA.Name = "GNRE_VL_VALOR_PAUTA"
        Me.GNRE_VL_VALOR_PAUTA.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_VALOR_PAUTA.Text = "Valor Pauta - Cadastro Produto"
        '
        'GNRE_PR_II
        '
        Me.GNRE_PR_II.Name = "GNRE_PR_II"
        Me.GNRE_PR_II.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_PR_II.Text = "% II - Cadastro do Produto"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(265, 6)
        '
        'GNRE_AL_PIS_DACON_ENTRADA
        '
        Me.GNRE_AL_PIS_DACON_ENTRADA.Name = "GNRE_AL_PIS_DACON_ENTRADA"
        Me.GNRE_AL_PIS_DACON_ENTRADA.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_PIS_DACON_ENTRADA.Text = "Alíquota PIS Dacon - Entrada"
        '
        'GNRE_AL_COFINS_DACON_ENTRADA
        '
        Me.GNRE_AL_COFINS_DACON_ENTRADA.Name = "GNRE_AL_COFINS_DACON_ENTRADA"
        Me.GNRE_AL_COFINS_DACON_ENTRADA.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_COFINS_DACON_ENTRADA.Text = "Alíquota COFINS Dacon - Entrada"
        '
        'GNRE_AL_PIS_DACON_SAIDA
        '
        Me.GNRE_AL_PIS_DACON_SAIDA.Name = "GNRE_AL_PIS_DACON_SAIDA"
        Me.GNRE_AL_PIS_DACON_SAIDA.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_PIS_DACON_SAIDA.Text = "Alíquota PIS Dacon - Saída"
        '
        'GNRE_AL_COFINS_DACON_SAIDA
        '
        Me.GNRE_AL_COFINS_DACON_SAIDA.Name = "GNRE_AL_COFINS_DACON_SAIDA"
        Me.GNRE_AL_COFINS_DACON_SAIDA.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_COFINS_DACON_SAIDA.Text = "Alíquota COFINS Dacon - Saída"
        '
        'GNRE_NR_MARGEM_ST_CNAE
        '
        Me.GNRE_NR_MARGEM_ST_CNAE.Name = "GNRE_NR_MARGEM_ST_CNAE"
        Me.GNRE_NR_MARGEM_ST_CNAE.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_NR_MARGEM_ST_CNAE.Text = "% MVA. Cnae"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(265, 6)
        '
        'GNRE_AL_ICMS_GRADE
        '
        Me.GNRE_AL_ICMS_GRADE.Name = "GNRE_AL_ICMS_GRADE"
        Me.GNRE_AL_ICMS_GRADE.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_ICMS_GRADE.Text = "Alíquota ICMS - Grade"
        '
        'GNRE_AL_ICMS_SUBST_GRADE
        '
        Me.GNRE_AL_ICMS_SUBST_GRADE.Name = "GNRE_AL_ICMS_SUBST_GRADE"
        Me.GNRE_AL_ICMS_SUBST_GRADE.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_AL_ICMS_SUBST_GRADE.Text = "Alíquota ICMS ST - Grade"
        '
        'GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_GRADE
        '
        Me.GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_GRADE.Name = "GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_GRADE"
        Me.GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_GRADE.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_GRADE.Text = "% Margem ST - Grade"
        '
        'GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL_GRADE
        '
        Me.GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL_GRADE.Name = "GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL_GRADE"
        Me.GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL_GRADE.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL_GRADE.Text = "% Margem ST Ajustavel - Grade"
        '
        'GNRE_NR_PERCENTUAL_RED_ICMS_GRADE
        '
        Me.GNRE_NR_PERCENTUAL_RED_ICMS_GRADE.Name = "GNRE_NR_PERCENTUAL_RED_ICMS_GRADE"
        Me.GNRE_NR_PERCENTUAL_RED_ICMS_GRADE.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_NR_PERCENTUAL_RED_ICMS_GRADE.Text = "% Redução ICMS - Grade"
        '
        'GNRE_NR_PERCENTUAL_RED_ICMSST_GRADE
        '
        Me.GNRE_NR_PERCENTUAL_RED_ICMSST_GRADE.Name = "GNRE_NR_PERCENTUAL_RED_ICMSST_GRADE"
        Me.GNRE_NR_PERCENTUAL_RED_ICMSST_GRADE.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_NR_PERCENTUAL_RED_ICMSST_GRADE.Text = "% Redução ICMS ST - Grade"
        '
        'GNRE_VL_PAUTA_GRADE
        '
        Me.GNRE_VL_PAUTA_GRADE.Name = "GNRE_VL_PAUTA_GRADE"
        Me.GNRE_VL_PAUTA_GRADE.Size = New System.Drawing.Size(268, 22)
        Me.GNRE_VL_PAUTA_GRADE.Text = "Valor Pauta - Grade"
        '
        'mnu_Contabilizacao
        '
        Me.mnu_Contabilizacao.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FinanceiroToolStripMenuItem, Me.NotasFiscaisToolStripMenuItem, Me.NotasFiscaisItensToolStripMenuItem, Me.OrdemDeProducaoToolStripMenuItem, Me.RequisicoesToolStripMenuItem, Me.ConhecimentoDeTransporteToolStripMenuItem})
        Me.mnu_Contabilizacao.Name = "mnu_Relatorios"
        Me.mnu_Contabilizacao.Size = New System.Drawing.Size(229, 136)
        '
        'FinanceiroToolStripMenuItem
        '
        Me.FinanceiroToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CONTABILIZACAO_VL_MULTA_BAIXA, Me.CONTABILIZACAO_VL_OUTROS_ACRESCIMOS_BAIXA, Me.CONTABILIZACAO_VL_OUTRAS_DEDUCOES_BAIXA, Me.CONTABILIZACAO_VL_TOTAL, Me.CONTABILIZACAO_VL_DESCONTO_BAIXA, Me.CONTABILIZACAO_VL_JUROS_BAIXA, Me.CONTABILIZACAO_VL_PARCELA, Me.CONTABILIZACAO_VL_VARIACAO})
        Me.FinanceiroToolStripMenuItem.Name = "FinanceiroToolStripMenuItem"
        Me.FinanceiroToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.FinanceiroToolStripMenuItem.Text = "Financeiro"
        '
        'CONTABILIZACAO_VL_MULTA_BAIXA
        '
        Me.CONTABILIZACAO_VL_MULTA_BAIXA.Name = "CONTABILIZACAO_VL_MULTA_BAIXA"
        Me.CONTABILIZACAO_VL_MULTA_BAIXA.Size = New System.Drawing.Size(259, 22)
        Me.CONTABILIZACAO_VL_MULTA_BAIXA.Text = "Multa Baixa de Títulos"
        '
        'CONTABILIZACAO_VL_OUTROS_ACRESCIMOS_BAIXA
        '
        Me.CONTABILIZACAO_VL_OUTROS_ACRESCIMOS_BAIXA.Name = "CONTABILIZACAO_VL_OUTROS_ACRESCIMOS_BAIXA"
        Me.CONTABILIZACAO_VL_OUTROS_ACRESCIMOS_BAIXA.Size = New System.Drawing.Size(259, 22)
        Me.CONTABILIZACAO_VL_OUTROS_ACRESCIMOS_BAIXA.Text = "Outros Acréscimos Baixa de Títulos"
        '
        'CONTABILIZACAO_VL_OUTRAS_DEDUCOES_BAIXA
        '
        Me.CONTABILIZACAO_VL_OUTRAS_DEDUCOES_BAIXA.Name = "CONTABILIZACAO_VL_OUTRAS_DEDUCOES_BAIXA"
        Me.CONTABILIZACAO_VL_OUTRAS_DEDUCOES_BAIXA.Size = New System.Drawing.Size(259, 22)
        Me.CONTABILIZACAO_VL_OUTRAS_DEDUCOES_BAIXA.Text = "Outras Deduções Baixa de Títulos"
        '
        'CONTABILIZACAO_VL_TOTAL
        '
        Me.CONTABILIZACAO_VL_TOTAL.Name = "CONTABILIZACAO_VL_TOTAL"
        Me.CONTABILIZACAO_VL_TOTAL.Size = New System.Drawing.Size(259, 22)
        Me.CONTABILIZACAO_VL_TOTAL.Text = "Valor Total do Título"
        '
        'CONTABILIZACAO_VL_DESCONTO_BAIXA
        '
        Me.CONTABILIZACAO_VL_DESCONTO_BAIXA.Name = "CONTABILIZACAO_VL_DESCONTO_BAIXA"
        Me.CONTABILIZACAO_VL_DESCONTO_BAIXA.Size = New System.Drawing.Size(259, 22)
        Me.CONTABILIZACAO_VL_DESCONTO_BAIXA.Text = "Desconto Baixa de Títulos"
        '
        'CONTABILIZACAO_VL_JUROS_BAIXA
        '
        Me.CONTABILIZACAO_VL_JUROS_BAIXA.Name = "CONTABILIZACAO_VL_JUROS_BAIXA"
        Me.CONTABILIZACAO_VL_JUROS_BAIXA.Size = New System.Drawing.Size(259, 22)
        Me.CONTABILIZACAO_VL_JUROS_BAIXA.Text = "Juros Baixa de Títulos"
        '
        'CONTABILIZACAO_VL_PARCELA
        '
        Me.CONTABILIZACAO_VL_PARCELA.Name = "CONTABILIZACAO_VL_PARCELA"
        Me.CONTABILIZACAO_VL_PARCELA.Size = New System.Drawing.Size(259, 22)
        Me.CONTABILIZACAO_VL_PARCELA.Text = "Valor Parcela"
        '
        'CONTABILIZACAO_VL_VARIACAO
        '
        Me.CONTABILIZACAO_VL_VARIACAO.Name = "CONTABILIZACAO_VL_VARIACAO"
        Me.CONTABILIZACAO_VL_VARIACAO.Size = New System.Drawing.Size(259, 22)
        Me.CONTABILIZACAO_VL_VARIACAO.Text = "Valor Variação"
        '
        'NotasFiscaisToolStripMenuItem
        '
        Me.NotasFiscaisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CONTABILIZACAO_VL_PRODUTOS, Me.CONTABILIZACAO_VL_TOTAL_ITEM_PRODUTOS_SERVICOS, Me.CONTABILIZACAO_VL_SERVICOS, Me.CONTABILIZACAO_VL_BASE_ICMS, Me.CONTABILIZACAO_VL_BASE_ICMS_SUBST, Me.CONTABILIZACAO_VL_BASE_IPI, Me.CONTABILIZACAO_VL_ICMS, Me.CONTABILIZACAO_VL_ICMS_DESONERADO, Me.CONTABILIZACAO_VL_ICMS_SUBST, Me.CONTABILIZACAO_VL_IPI, Me.CONTABILIZACAO_VL_FRETE_NF, Me.CONTABILIZACAO_VL_FRETE_AP, Me.CONTABILIZACAO_VL_FRETE_FOB, Me.CONTABILIZACAO_VL_SEGURO, Me.CONTABILIZACAO_VL_DESCONTO_RATEADO, Me.CONTABILIZACAO_VL_OUTRAS, Me.CONTABILIZACAO_VL_DESCONTO_ITENS, Me.CONTABILIZACAO_VL_PIS, Me.CONTABILIZACAO_VL_COFINS, Me.CONTABILIZACAO_VL_PIS_SERVICOS, Me.CONTABILIZACAO_VL_COFINS_SERVICOS, Me.CONTABILIZACAO_VL_BASE_II, Me.CONTABILIZACAO_VL_II, Me.CONTABILIZACAO_VL_OUTRAS_ADICAO, Me.CONTABILIZACAO_VL_ADUANEIRO, Me.CONTABILIZACAO_VL_IOF, Me.CONTABILIZACAO_VL_FCP_ICMS, Me.CONTABILIZACAO_VL_FCP_ST, Me.CONTABILIZACAO_VL_ISENTAS_ICMS, Me.CONTABILIZACAO_VL_DESPESAS_ACESSORIAS, Me.ToolStripSeparator7, Me.CONTABILIZACAO_VL_PIS_RETIDO, Me.CONTABILIZACAO_VL_COFINS_RETIDO, Me.CONTABILIZACAO_VL_ISS_RETIDO, Me.CONTABILIZACAO_VL_INSS_RETIDO, Me.CONTABILIZACAO_VL_IRRF_RETIDO, Me.CONTABILIZACAO_VL_CSLL_RETIDO, Me.CONTABILIZACAO_NF_VL_FUNRURAL, Me.CONTABILIZACAO_NF_VL_SENAR})
        Me.NotasFiscaisToolStripMenuItem.Name = "NotasFiscaisToolStripMenuItem"
        Me.NotasFiscaisToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.NotasFiscaisToolStripMenuItem.Text = "Notas - Fiscais"
        '
        'CONTABILIZACAO_VL_PRODUTOS
        '
        Me.CONTABILIZACAO_VL_PRODUTOS.Name = "CONTABILIZACAO_VL_PRODUTOS"
        Me.CONTABILIZACAO_VL_PRODUTOS.Size = New System.Drawing.Size(268, 22)
        Me.CONTABILIZACAO_VL_PRODUTOS.Text = "Valor dos Produtos"
        '
        'CONTABILIZACAO_VL_TOTAL_ITEM_PRODUTOS_SERVICOS
        '
        Me.CONTABILIZACAO_VL_TOTAL_ITEM_PRODUTOS_SERVICOS.Name = "CONTABILIZACAO_VL_TOTAL_ITEM_PRODUTOS_SERVICOS"
        Me.CONTABILIZACAO_VL_TOTAL_ITEM_PRODUTOS_SERVICOS.Size = New System.Drawing.Size(268, 22)
        Me.CONTABILIZACAO_VL_TOTAL_ITEM_PRODUTOS_SERVICOS.Text = "Valor Total Item Produtos/Serviços"
        '
        'CONTABILIZACAO_VL_SERVICOS
        '
        Me.CONTABILIZACAO_VL_SERVICOS.Name = "CONTABILIZACAO_VL_SERVICOS"
        Me.CONTABILIZACAO_VL_SERVICOS.Size = New System.Drawing.Size(268, 22)
        Me.CONTABILIZACAO_VL_SERVICOS.Text = "Valor dos Serviços"
        '
        'CONTABILIZACAO_VL_BASE_ICMS
        '
        Me.CONTABILIZACAO_VL_BASE_ICMS.Name = "CONTABILIZACAO_VL_BASE_ICMS"
        Me.CONTABILIZACAO_VL_BASE_ICMS.Size = New System.Drawing.Size(268, 22)
        Me.CONTABILIZACAO_VL_BASE_ICMS.Text = "Valor Base ICMS"
        '
        'CONTABILIZACAO_VL_BASE_ICMS_SUBST
        '
        Me.CONTABILIZACAO_VL_BASE_ICMS_SUBST.Name = "CONTABILIZACAO_VL_BASE_ICMS_SUBST"
        Me.CONTABILIZACAO_VL_BASE_ICMS_SUBST.Size = New System.Drawing.Size(268, 22)
        Me.CONTABILIZACAO_VL_BASE_ICMS_SUBST.Text = "Valor Base ICMS Substituição"
        '
        'CONTABILIZACAO_VL_BASE_IPI
        '
        Me.CONTABILIZACAO_VL_BASE_IPI.Name = "CONTABILIZACAO_VL_BASE_IPI"
        Me.CONTABILIZACAO_VL_BASE_IPI.Size = New System.Drawing.Size(268, 22)
        Me.CONTABILIZACAO_VL_BASE_IPI.Text = "Valor Base IPI"
        '
        'CONTABILIZACAO_VL_ICMS
        '
        Me.CONTABILIZACAO_VL_ICMS.Name = "CONTABILIZACAO_VL_ICMS"
        Me.CONTABILIZACAO_VL_ICMS.Size = New System.Drawing.Size(268, 22)
        Me.CONTABILIZACAO_VL_ICMS.Text = "Valor ICMS"
        '
        'CONTABILIZACAO_VL_ICMS_DESONERADO
        '
        Me.CONTABILIZACAO_VL_ICMS_DESONERADO.Name = "CONTABILIZACAO_VL_ICMS_DESONERADO"
        Me.CONTABILIZACAO_VL_ICMS_DESONERADO.Size = New System.Drawing.Size(268, 22)
        Me.CONTABILIZACAO_VL_ICMS_DESONERADO.Text = "Valor ICMS Desonerado"
        '
        'CONTABILIZACAO_VL_ICMS_SUBST
        '
        Me.CONTABILIZACAO_VL_ICMS_SUBST.Name = "CONTABILIZACAO_VL_ICMS_SUBST"
    End Sub
End Class
