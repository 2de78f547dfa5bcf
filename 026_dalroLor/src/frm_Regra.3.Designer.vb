Partial Class frm_Regra
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        CONTABILIZACAO_ITEM_VL_II = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_FCP_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_FCP_ST = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_ISENTAS_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_DESPESAS_ACESSORIAS = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_CUSTO_MEDIO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_OUTROS = New System.Windows.Forms.ToolStripMenuItem()
        separadorImpostosRetidos = New System.Windows.Forms.ToolStripSeparator()
        CONTABILIZACAO_ITEM_VL_PIS_RETIDO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_COFINS_RETIDO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_ISS_RETIDO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_INSS_RETIDO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_IRRF_RETIDO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_CSLL_RETIDO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_FUNRURAL_ITEM = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_SENAR_ITEM = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        CONTABILIZACAO_ITEM_BASE_ICMS_UF_DEST = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_BASE_FCP_UF_DEST = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_FCP_UF_DEST = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_ICMS_UF_DEST = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ITEM_VL_ICMS_UF_REMET = New System.Windows.Forms.ToolStripMenuItem()
        OrdemDeProducaoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ORDEM_PRODUCAO_NR_QUANTIDADE_SOLICITADA = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ORDEM_PRODUCAO_NR_QUANTIDADE_PRODUZIDA = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ORDEM_PRODUCAO_VL_UNITARIO_CUSTO_CONSUMO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ORDEM_PRODUCAO_VL_TOTAL_CUSTO_CONSUMO = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator()
        CONTABILIZACAO_ORDEM_PRODUCAO_NR_QUANTIDADE_APONTADA = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ORDEM_PRODUCAO_NR_QUANTIDADE_FT = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ORDEM_PRODUCAO_VL_CUSTO_TOTAL_QUANTIDADE_FT = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ORDEM_PRODUCAO_VL_CUSTO_MEDIO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ORDEM_PRODUCAO_VL_CUSTO_TOTAL_QUANTIDADE_APONTADA = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_ORDEM_PRODUCAO_VL_CUSTO = New System.Windows.Forms.ToolStripMenuItem()
        RequisicoesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_REQUISICOES_ITEM_NR_QUANTIDADE_ITEM = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_REQUISICOES_ITEM_VL_UNITARIO_ITEM = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_REQUISICOES_ITEM_VL_TOTAL_ITEM = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_REQUISICOES_ITEM_VL_DESCONTO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_REQUISICOES_ITEM_NR_QUANTIDADE_CONVERTIDA = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_REQUISICOES_ITEM_VL_UNITARIO_CONVERTIDO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_REQUISICOES_ITEM_NR_QUANTIDADE_ORIGINAL = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_REQUISICOES_ITEM_NR_QUANTIDADE_DEVOLVIDA = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator()
        CONTABILIZACAO_REQUISICOES_NR_QUANTIDADE_SERVICO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_REQUISICOES_VL_UNITARIO_SERVICO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_REQUISICOES_VL_TOTAL_SERVICO = New System.Windows.Forms.ToolStripMenuItem()
        ConhecimentoDeTransporteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_FRETE = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_BASE_COMISSAO_MOTORISTA = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_NR_PESO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_DESPACHO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_DESCONTO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_OUTROS = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_TOTAL_MERCADORIA = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_TOTAL = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_TOTAL_TRIBUTOS = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_RECEBER = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_BASE_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_AL_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_PR_REDUCAO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_PEDAGIO = New System.Windows.Forms.ToolStripMenuItem()
        CONTABILIZACAO_CONHECIMENTO_TRANSPORTE_VL_MERCADORIA_SEGURO = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        XxxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        mnu_Simulador_Venda = New System.Windows.Forms.ContextMenuStrip(components)
        SIMULADOR_Vl_Custo_Calculo = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_ICMS_Credito = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_PIS_Credito = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Cofins_Credito = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Outros_Creditos = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Custo_Financeiro = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Reducao = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_ICMS_ST = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Margem_ST = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Reducao_ST = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_IPI = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_PIS = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Cofins = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Frete = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Outros_Valores = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Comissao = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Margem_Lucro = New System.Windows.Forms.ToolStripMenuItem()
        SIMULADOR_Pr_Margem_Lucro_Minimo = New System.Windows.Forms.ToolStripMenuItem()
        mnu_MarkupMinimo = New System.Windows.Forms.ContextMenuStrip(components)
        MARKUP_MINIMO_OP_VL_TOTAL_CUSTO_CONSUMO = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_VL_UNITARIO_CUSTO_CONSUMO = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_NR_QUANTIDADE_PRODUZIDA = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_NR_QUANTIDADE_SOLICITADA = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        MARKUP_MINIMO_OP_VL_VENDA = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_VL_CUSTO_FINAL = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_AL_ICMS_DENTRO_UF = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_NR_LUCRO_ESTIMADO = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_NR_LUCRO_MINIMO_ESTIMADO = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_NR_LUCRO_ESTIMADO_SUBGRUPO = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_AL_PIS_DACON_ENTRADA = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_AL_COFINS_DACON_ENTRADA = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_AL_PIS_DACON_SAIDA = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_AL_COFINS_DACON_SAIDA = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_PR_CUSTO_ALOCADO_MARKUP = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_PR_DESPESA_ALOCADA_MARKUP = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_PR_II = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_NR_MARGEM_SITUACAO_TRIBUTARIA = New System.Windows.Forms.ToolStripMenuItem()
        MARKUP_MINIMO_OP_AL_IPI = New System.Windows.Forms.ToolStripMenuItem()
        mnu_ComprasSugestao = New System.Windows.Forms.ContextMenuStrip(components)
        COMPRAS_SUGESTAO_NR_ESTOQUE_DISPONIVEL = New System.Windows.Forms.ToolStripMenuItem()
        COMPRAS_SUGESTAO_NR_ESTOQUE_MAXIMO = New System.Windows.Forms.ToolStripMenuItem()
        COMPRAS_SUGESTAO_NR_ESTOQUE_MINIMO = New System.Windows.Forms.ToolStripMenuItem()
        COMPRAS_SUGESTAO_NR_MESES = New System.Windows.Forms.ToolStripMenuItem()
        COMPRAS_SUGESTAO_NR_QUANTIDADE_VENDA = New System.Windows.Forms.ToolStripMenuItem()
        mnu_Ressarcimento_ICMS_ST = New System.Windows.Forms.ContextMenuStrip(components)
        RESSARCIMENTO_VL_ICMS_SUBST = New System.Windows.Forms.ToolStripMenuItem()
        RESSARCIMENTO_VL_ST_GUIA = New System.Windows.Forms.ToolStripMenuItem()
        RESSARCIMENTO_AL_ICMS_SUBST = New System.Windows.Forms.ToolStripMenuItem()
        RESSARCIMENTO_AL_MARGEM_SUBST = New System.Windows.Forms.ToolStripMenuItem()
        RESSARCIMENTO_AL_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        RESSARCIMENTO_VL_ICMS_ULT_CMP = New System.Windows.Forms.ToolStripMenuItem()
        RESSARCIMENTO_DS_UF_CLIENTE = New System.Windows.Forms.ToolStripMenuItem()
        RESSARCIMENTO_CD_TRIBUTACAO = New System.Windows.Forms.ToolStripMenuItem()
        RESSARCIMENTO_DS_UF_EMISSOR = New System.Windows.Forms.ToolStripMenuItem()
        mnu_Regra_Margem = New System.Windows.Forms.ContextMenuStrip(components)
        ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_NR_QUANTIDADE = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_UNITARIO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_TOTAL = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_AL_IPI = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_AL_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_IPI = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_DESCONTO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_PR_DESCONTO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_DESCONTO_RATEADO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_OUTRAS = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_FRETE = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_AL_ICMS_SUBST = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_AL_MARGEM_SUBST = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_AL_PIS = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_AL_COFINS = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_BASE_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_BASE_ICMS_SUBST = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_ICMS_SUBST = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_BASE_IPI = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_PIS = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_COFINS = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_BASE_PIS = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_BASE_COFINS = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_SEGURO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_PR_REDUCAO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_PR_REDUCAO_ST = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_PR_COMISSAO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_COMISSAO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_FRETE_FOB = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_CUSTO_MEDIO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_CUSTO_FINAL = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_CUSTO_REPOSICAO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_CUSTO_GERENCIAL = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_VENDA = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_VENDA_DOIS = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_VL_MINIMO_VENDA = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_NR_LUCRO_ESTIMADO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_NR_LUCRO_ESTIMADO_SUBGRUPO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_PR_CUSTO_ALOCADO_MARKUP = New System.Windows.Forms.ToolStripMenuItem()
        MARGEM_LUCRO_PR_DESPESA_ALOCADA_MARKUP = New System.Windows.Forms.ToolStripMenuItem()
        mnu_Cme_Imposto_Retido = New System.Windows.Forms.ContextMenuStrip(components)
        IMPOSTORETIDO_NR_QUANTIDADE = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_TOTAL_CABECALHO = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_MATERIAIS = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_AL_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_AL_ICMS_SUBST = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_AL_IPI = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_AL_FUNRURAL = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_BASE_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_BASE_ICMS_SUBST = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_BASE_IPI = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_ICMS_SUBST = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_IPI = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_PR_FCP = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_PR_FCP_ST = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_OUTRAS = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_OUTRAS_DESPESAS = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_FRETENF = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_SEGURO = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_FCP_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_FCP_ST = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_BASE_ICMS_ST_GNRE = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_ICMS_ST_GNRE = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_IRRF = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_PIS = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_PIS_RETIDO = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_COFINS = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_ISS = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_INSS = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_CSLL = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_DESCONTO = New System.Windows.Forms.ToolStripMenuItem()
        IMPOSTORETIDO_VL_DESCONTO_ITENS = New System.Windows.Forms.ToolStripMenuItem()
        FAT_OBS_IMPOSTOS_SERVICOS_DS_UNIDADE = New System.Windows.Forms.ToolStripMenuItem()
        mnu_Compras_Entradas.SuspendLayout()
        mnu_Faturamento.SuspendLayout()
        mnu_Faturamento_Observacao_Servicos.SuspendLayout()
        mnu_Observacao_NF.SuspendLayout()
        mnu_Observacao_Item.SuspendLayout()
        mn_Outras_Notas.SuspendLayout()
        mnu_Impostos.SuspendLayout()
        mnu_Ordem_Servico_Observacao_Servico.SuspendLayout()
        mnu_Ordem_Servico_Observacao_Produto.SuspendLayout()
        mnu_Ficha_Tecnica_Tabela_Consumo.SuspendLayout()
        mnu_Receita_PIS_Cofins.SuspendLayout()
        mnu_Markup.SuspendLayout()
        mnu_Markup_Ordem_Producao.SuspendLayout()
        mnu_Impostos_GNRE.SuspendLayout()
        mnu_Contabilizacao.SuspendLayout()
        mnu_Simulador_Venda.SuspendLayout()
        mnu_MarkupMinimo.SuspendLayout()
        mnu_ComprasSugestao.SuspendLayout()
        mnu_Ressarcimento_ICMS_ST.SuspendLayout()
        mnu_Regra_Margem.SuspendLayout()
        mnu_Cme_Imposto_Retido.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt_Formula
        '
        Me.txt_Formula.Location = New System.Drawing.Point(13, 25)
        Me.txt_Formula.Multiline = True
        Me.txt_Formula.Name = "txt_Formula"
        Me.txt_Formula.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Formula.Size = New System.Drawing.Size(691, 189)
        Me.txt_Formula.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Fórmula"
        '
        'btn_Ok
        '
        Me.btn_Ok.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ok.Location = New System.Drawing.Point(550, 220)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_Ok.TabIndex = 2
        Me.btn_Ok.Text = "&Ok"
        Me.btn_Ok.UseVisualStyleBackColor = True
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cancelar.Location = New System.Drawing.Point(629, 220)
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancelar.TabIndex = 3
        Me.btn_Cancelar.Text = "&Cancelar"
        Me.btn_Cancelar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 224)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(307, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Use o botão direito do mouse para acessar as opções"
        '
        'mnu_Compras_Entradas
        '
        Me.mnu_Compras_Entradas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.COMPRAS_NR_QUANTIDADE, Me.COMPRAS_VL_UNITARIO, Me.COMPRAS_VL_CUSTO_COMPRA, Me.COMPRAS_VL_TOTAL, Me.COMPRAS_AL_ICMS, Me.COMPRAS_AL_ICMS_SUBST, Me.COMPRAS_AL_PIS, Me.COMPRAS_AL_COFINS, Me.COMPRAS_AL_MARGEM_SUBST, Me.COMPRAS_AL_IPI, Me.COMPRAS_AL_FCP, Me.COMPRAS_AL_FCP_ST, Me.COMPRAS_VL_FCP, Me.COMPRAS_VL_FCP_ST, Me.COMPRAS_VL_BASE_ICMS, Me.COMPRAS_VL_BASE_ICMS_SUBST, Me.COMPRAS_VL_BASE_IPI, Me.COMPRAS_VL_BASE_FUNRURAL, Me.COMPRAS_VL_ICMS, Me.COMPRAS_VL_ICMS_SUBST, Me.COMPRAS_VL_IPI, Me.COMPRAS_VL_FRETEAP_ICMS, Me.COMPRAS_VL_FUNRURAL, Me.COMPRAS_VL_FRETENF, Me.COMPRAS_VL_FRETEAP, Me.COMPRAS_VL_SEGURO, Me.COMPRAS_VL_OUTROS, Me.COMPRAS_VL_DESCONTO, Me.COMPRAS_VL_OUTRAS_DESPESAS, Me.COMPRAS_VL_CUSTO_OPERACAO, Me.COMPRAS_VL_PIS, Me.COMPRAS_VL_COFINS, Me.COMPRAS_VL_FRETEAP_PIS, Me.COMPRAS_VL_FRETEAP_COFINS, Me.COMPRAS_VL_DESPESAS_ACESSORIAS, Me.COMPRAS_VL_DESCONTO_ITEM, Me.COMPRAS_VL_OUTROS_CREDITOS, Me.COMPRAS_VL_ADUANEIRO, Me.COMPRAS_VL_II, Me.ToolStripMenuItem10, Me.COMPRAS_PR_II, Me.COMPRAS_PR_CUSTO_ALOCADO_MARKUP, Me.COMPRAS_PR_DESPESA_ALOCADA_MARKUP})
        Me.mnu_Compras_Entradas.Name = "mnu_Relatorios"
        Me.mnu_Compras_Entradas.Size = New System.Drawing.Size(342, 934)
        '
        'COMPRAS_NR_QUANTIDADE
        '
        Me.COMPRAS_NR_QUANTIDADE.Name = "COMPRAS_NR_QUANTIDADE"
        Me.COMPRAS_NR_QUANTIDADE.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_NR_QUANTIDADE.Tag = ""
        Me.COMPRAS_NR_QUANTIDADE.Text = "Quantidade"
        '
        'COMPRAS_VL_UNITARIO
        '
        Me.COMPRAS_VL_UNITARIO.Name = "COMPRAS_VL_UNITARIO"
        Me.COMPRAS_VL_UNITARIO.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_UNITARIO.Text = "Valor Unitário"
        '
        'COMPRAS_VL_CUSTO_COMPRA
        '
        Me.COMPRAS_VL_CUSTO_COMPRA.Name = "COMPRAS_VL_CUSTO_COMPRA"
        Me.COMPRAS_VL_CUSTO_COMPRA.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_CUSTO_COMPRA.Text = "Valor Custo Compra"
        '
        'COMPRAS_VL_TOTAL
        '
        Me.COMPRAS_VL_TOTAL.Name = "COMPRAS_VL_TOTAL"
        Me.COMPRAS_VL_TOTAL.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_TOTAL.Text = "Valor dos Produtos"
        '
        'COMPRAS_AL_ICMS
        '
        Me.COMPRAS_AL_ICMS.Name = "COMPRAS_AL_ICMS"
        Me.COMPRAS_AL_ICMS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_AL_ICMS.Text = "Aliquota ICMS"
        '
        'COMPRAS_AL_ICMS_SUBST
        '
        Me.COMPRAS_AL_ICMS_SUBST.Name = "COMPRAS_AL_ICMS_SUBST"
        Me.COMPRAS_AL_ICMS_SUBST.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_AL_ICMS_SUBST.Text = "Aliquota ICMS Substituição"
        '
        'COMPRAS_AL_PIS
        '
        Me.COMPRAS_AL_PIS.Name = "COMPRAS_AL_PIS"
        Me.COMPRAS_AL_PIS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_AL_PIS.Text = "Alíquota PIS"
        '
        'COMPRAS_AL_COFINS
        '
        Me.COMPRAS_AL_COFINS.Name = "COMPRAS_AL_COFINS"
        Me.COMPRAS_AL_COFINS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_AL_COFINS.Text = "Alíquota COFINS"
        '
        'COMPRAS_AL_MARGEM_SUBST
        '
        Me.COMPRAS_AL_MARGEM_SUBST.Name = "COMPRAS_AL_MARGEM_SUBST"
        Me.COMPRAS_AL_MARGEM_SUBST.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_AL_MARGEM_SUBST.Text = "Margem Substituição Tributária"
        '
        'COMPRAS_AL_IPI
        '
        Me.COMPRAS_AL_IPI.Name = "COMPRAS_AL_IPI"
        Me.COMPRAS_AL_IPI.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_AL_IPI.Text = "Alíquota IPI"
        '
        'COMPRAS_AL_FCP
        '
        Me.COMPRAS_AL_FCP.Name = "COMPRAS_AL_FCP"
        Me.COMPRAS_AL_FCP.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_AL_FCP.Text = "Alíquota FCP"
        '
        'COMPRAS_AL_FCP_ST
        '
        Me.COMPRAS_AL_FCP_ST.Name = "COMPRAS_AL_FCP_ST"
        Me.COMPRAS_AL_FCP_ST.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_AL_FCP_ST.Text = "Alíquota FCP ST"
        '
        'COMPRAS_VL_FCP
        '
        Me.COMPRAS_VL_FCP.Name = "COMPRAS_VL_FCP"
        Me.COMPRAS_VL_FCP.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_FCP.Text = "Valor FCP"
        '
        'COMPRAS_VL_FCP_ST
        '
        Me.COMPRAS_VL_FCP_ST.Name = "COMPRAS_VL_FCP_ST"
        Me.COMPRAS_VL_FCP_ST.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_FCP_ST.Text = "Valor FCP ST"
        '
        'COMPRAS_VL_BASE_ICMS
        '
        Me.COMPRAS_VL_BASE_ICMS.Name = "COMPRAS_VL_BASE_ICMS"
        Me.COMPRAS_VL_BASE_ICMS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_BASE_ICMS.Text = "Valor Base ICMS"
        '
        'COMPRAS_VL_BASE_ICMS_SUBST
        '
        Me.COMPRAS_VL_BASE_ICMS_SUBST.Name = "COMPRAS_VL_BASE_ICMS_SUBST"
        Me.COMPRAS_VL_BASE_ICMS_SUBST.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_BASE_ICMS_SUBST.Text = "Valor Base ICMS Substituição"
        '
        'COMPRAS_VL_BASE_IPI
        '
        Me.COMPRAS_VL_BASE_IPI.Name = "COMPRAS_VL_BASE_IPI"
        Me.COMPRAS_VL_BASE_IPI.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_BASE_IPI.Text = "Valor Base IPI"
        '
        'COMPRAS_VL_BASE_FUNRURAL
        '
        Me.COMPRAS_VL_BASE_FUNRURAL.Name = "COMPRAS_VL_BASE_FUNRURAL"
        Me.COMPRAS_VL_BASE_FUNRURAL.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_BASE_FUNRURAL.Text = "Valor Base Funrural"
        '
        'COMPRAS_VL_ICMS
        '
        Me.COMPRAS_VL_ICMS.Name = "COMPRAS_VL_ICMS"
        Me.COMPRAS_VL_ICMS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_ICMS.Text = "Valor ICMS"
        '
        'COMPRAS_VL_ICMS_SUBST
        '
        Me.COMPRAS_VL_ICMS_SUBST.Name = "COMPRAS_VL_ICMS_SUBST"
        Me.COMPRAS_VL_ICMS_SUBST.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_ICMS_SUBST.Text = "Valor ICMS Substituição"
        '
        'COMPRAS_VL_IPI
        '
        Me.COMPRAS_VL_IPI.Name = "COMPRAS_VL_IPI"
        Me.COMPRAS_VL_IPI.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_IPI.Text = "Valor IPI"
        '
        'COMPRAS_VL_FRETEAP_ICMS
        '
        Me.COMPRAS_VL_FRETEAP_ICMS.Name = "COMPRAS_VL_FRETEAP_ICMS"
        Me.COMPRAS_VL_FRETEAP_ICMS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_FRETEAP_ICMS.Text = "Valor ICMS Frete"
        '
        'COMPRAS_VL_FUNRURAL
        '
        Me.COMPRAS_VL_FUNRURAL.Name = "COMPRAS_VL_FUNRURAL"
        Me.COMPRAS_VL_FUNRURAL.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_FUNRURAL.Text = "Valor Funrural"
        '
        'COMPRAS_VL_FRETENF
        '
        Me.COMPRAS_VL_FRETENF.Name = "COMPRAS_VL_FRETENF"
        Me.COMPRAS_VL_FRETENF.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_FRETENF.Text = "Valor Rateado Frete Nota Fiscal"
        '
        'COMPRAS_VL_FRETEAP
        '
        Me.COMPRAS_VL_FRETEAP.Name = "COMPRAS_VL_FRETEAP"
        Me.COMPRAS_VL_FRETEAP.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_FRETEAP.Text = "Valor Rateado Frete A Pagar"
        '
        'COMPRAS_VL_SEGURO
        '
        Me.COMPRAS_VL_SEGURO.Name = "COMPRAS_VL_SEGURO"
        Me.COMPRAS_VL_SEGURO.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_SEGURO.Text = "Valor Rateado Seguro"
        '
        'COMPRAS_VL_OUTROS
        '
        Me.COMPRAS_VL_OUTROS.Name = "COMPRAS_VL_OUTROS"
        Me.COMPRAS_VL_OUTROS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_OUTROS.Text = "Valor Rateado Outras"
        '
        'COMPRAS_VL_DESCONTO
        '
        Me.COMPRAS_VL_DESCONTO.Name = "COMPRAS_VL_DESCONTO"
        Me.COMPRAS_VL_DESCONTO.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_DESCONTO.Text = "Valor Rateado Desconto"
        '
        'COMPRAS_VL_OUTRAS_DESPESAS
        '
        Me.COMPRAS_VL_OUTRAS_DESPESAS.Name = "COMPRAS_VL_OUTRAS_DESPESAS"
        Me.COMPRAS_VL_OUTRAS_DESPESAS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_OUTRAS_DESPESAS.Text = "Valor Rateado Outras Despesas"
        '
        'COMPRAS_VL_CUSTO_OPERACAO
        '
        Me.COMPRAS_VL_CUSTO_OPERACAO.Name = "COMPRAS_VL_CUSTO_OPERACAO"
        Me.COMPRAS_VL_CUSTO_OPERACAO.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_CUSTO_OPERACAO.Text = "Valor Custo Operação"
        '
        'COMPRAS_VL_PIS
        '
        Me.COMPRAS_VL_PIS.Name = "COMPRAS_VL_PIS"
        Me.COMPRAS_VL_PIS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_PIS.Text = "Valor PIS"
        '
        'COMPRAS_VL_COFINS
        '
        Me.COMPRAS_VL_COFINS.Name = "COMPRAS_VL_COFINS"
        Me.COMPRAS_VL_COFINS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_COFINS.Text = "Valor COFINS"
        '
        'COMPRAS_VL_FRETEAP_PIS
        '
        Me.COMPRAS_VL_FRETEAP_PIS.Name = "COMPRAS_VL_FRETEAP_PIS"
        Me.COMPRAS_VL_FRETEAP_PIS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_FRETEAP_PIS.Text = "Valor PIS Frete"
        '
        'COMPRAS_VL_FRETEAP_COFINS
        '
        Me.COMPRAS_VL_FRETEAP_COFINS.Name = "COMPRAS_VL_FRETEAP_COFINS"
        Me.COMPRAS_VL_FRETEAP_COFINS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_FRETEAP_COFINS.Text = "Valor COFINS Frete"
        '
        'COMPRAS_VL_DESPESAS_ACESSORIAS
        '
        Me.COMPRAS_VL_DESPESAS_ACESSORIAS.Name = "COMPRAS_VL_DESPESAS_ACESSORIAS"
        Me.COMPRAS_VL_DESPESAS_ACESSORIAS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_DESPESAS_ACESSORIAS.Text = "Valor Despesas Acessórias"
        '
        'COMPRAS_VL_DESCONTO_ITEM
        '
        Me.COMPRAS_VL_DESCONTO_ITEM.Name = "COMPRAS_VL_DESCONTO_ITEM"
        Me.COMPRAS_VL_DESCONTO_ITEM.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_DESCONTO_ITEM.Text = "Valor Desconto Item"
        '
        'COMPRAS_VL_OUTROS_CREDITOS
        '
        Me.COMPRAS_VL_OUTROS_CREDITOS.Name = "COMPRAS_VL_OUTROS_CREDITOS"
        Me.COMPRAS_VL_OUTROS_CREDITOS.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_OUTROS_CREDITOS.Text = "Valor Outros Créditos"
        '
        'COMPRAS_VL_ADUANEIRO
        '
        Me.COMPRAS_VL_ADUANEIRO.Name = "COMPRAS_VL_ADUANEIRO"
        Me.COMPRAS_VL_ADUANEIRO.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_ADUANEIRO.Text = "Valor Despesas Aduaneiras"
        '
        'COMPRAS_VL_II
        '
        Me.COMPRAS_VL_II.Name = "COMPRAS_VL_II"
        Me.COMPRAS_VL_II.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_VL_II.Text = "Valor Imposto Importação"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(338, 6)
        '
        'COMPRAS_PR_II
        '
        Me.COMPRAS_PR_II.Name = "COMPRAS_PR_II"
        Me.COMPRAS_PR_II.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_PR_II.Text = "% II - Cadastro do Produto"
        '
        'COMPRAS_PR_CUSTO_ALOCADO_MARKUP
        '
        Me.COMPRAS_PR_CUSTO_ALOCADO_MARKUP.Name = "COMPRAS_PR_CUSTO_ALOCADO_MARKUP"
        Me.COMPRAS_PR_CUSTO_ALOCADO_MARKUP.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_PR_CUSTO_ALOCADO_MARKUP.Text = "% Custo Alocado Markup - Cadastro do Produto"
        '
        'COMPRAS_PR_DESPESA_ALOCADA_MARKUP
        '
        Me.COMPRAS_PR_DESPESA_ALOCADA_MARKUP.Name = "COMPRAS_PR_DESPESA_ALOCADA_MARKUP"
        Me.COMPRAS_PR_DESPESA_ALOCADA_MARKUP.Size = New System.Drawing.Size(341, 22)
        Me.COMPRAS_PR_DESPESA_ALOCADA_MARKUP.Text = "% Despesa Alocada Markup - Cadastro do Produto"
        '
        'mnu_Faturamento
        '
        Me.mnu_Faturamento.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FAT_NR_QUANTIDADE, Me.FAT_VL_UNITARIO, Me.FAT_VL_TOTAL, Me.FAT_AL_ICMS, Me.FAT_AL_ICMS_SUBST, Me.FAT_AL_PIS, Me.FAT_AL_COFINS, Me.FAT_AL_IPI, Me.FAT_AL_MARGEM_SUBST, Me.FAT_PR_REDUCAO, Me.FAT_VL_BASE_ICMS, Me.FAT_VL_BASE_ICMS_SUBST, Me.FAT_VL_BASE_IPI, Me.FAT_VL_ICMS, Me.FAT_VL_ICMS_SUBST, Me.FAT_VL_IPI, Me.FAT_VL_FRETE, Me.FAT_VL_SEGURO, Me.FAT_VL_OUTRAS, Me.FAT_VL_DESCONTO_RATEADO, Me.FAT_VL_DESCONTO_ITEM, Me.FAT_VL_PIS, Me.FAT_VL_COFINS})
        Me.mnu_Faturamento.Name = "mnu_Relatorios"
        Me.mnu_Faturamento.Size = New System.Drawing.Size(241, 510)
        '
        'FAT_NR_QUANTIDADE
        '
        Me.FAT_NR_QUANTIDADE.Name = "FAT_NR_QUANTIDADE"
        Me.FAT_NR_QUANTIDADE.Size = New System.Drawing.Size(240, 22)
        Me.FAT_NR_QUANTIDADE.Text = "Quantidade"
        '
        'FAT_VL_UNITARIO
        '
        Me.FAT_VL_UNITARIO.Name = "FAT_VL_UNITARIO"
        Me.FAT_VL_UNITARIO.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_UNITARIO.Text = "Valor Unitário"
        '
        'FAT_VL_TOTAL
        '
        Me.FAT_VL_TOTAL.Name = "FAT_VL_TOTAL"
        Me.FAT_VL_TOTAL.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_TOTAL.Text = "Valor dos Produtos"
        '
        'FAT_AL_ICMS
        '
        Me.FAT_AL_ICMS.Name = "FAT_AL_ICMS"
        Me.FAT_AL_ICMS.Size = New System.Drawing.Size(240, 22)
        Me.FAT_AL_ICMS.Text = "Aliquota ICMS"
        '
        'FAT_AL_ICMS_SUBST
        '
        Me.FAT_AL_ICMS_SUBST.Name = "FAT_AL_ICMS_SUBST"
        Me.FAT_AL_ICMS_SUBST.Size = New System.Drawing.Size(240, 22)
        Me.FAT_AL_ICMS_SUBST.Text = "Aliquota ICMS Substituição"
        '
        'FAT_AL_PIS
        '
        Me.FAT_AL_PIS.Name = "FAT_AL_PIS"
        Me.FAT_AL_PIS.Size = New System.Drawing.Size(240, 22)
        Me.FAT_AL_PIS.Text = "Alíquota PIS"
        '
        'FAT_AL_COFINS
        '
        Me.FAT_AL_COFINS.Name = "FAT_AL_COFINS"
        Me.FAT_AL_COFINS.Size = New System.Drawing.Size(240, 22)
        Me.FAT_AL_COFINS.Text = "Alíquota COFINS"
        '
        'FAT_AL_IPI
        '
        Me.FAT_AL_IPI.Name = "FAT_AL_IPI"
        Me.FAT_AL_IPI.Size = New System.Drawing.Size(240, 22)
        Me.FAT_AL_IPI.Text = "Aliquota IPI"
        '
        'FAT_AL_MARGEM_SUBST
        '
        Me.FAT_AL_MARGEM_SUBST.Name = "FAT_AL_MARGEM_SUBST"
        Me.FAT_AL_MARGEM_SUBST.Size = New System.Drawing.Size(240, 22)
        Me.FAT_AL_MARGEM_SUBST.Text = "Margem Substituição Tributária"
        '
        'FAT_PR_REDUCAO
        '
        Me.FAT_PR_REDUCAO.Name = "FAT_PR_REDUCAO"
        Me.FAT_PR_REDUCAO.Size = New System.Drawing.Size(240, 22)
        Me.FAT_PR_REDUCAO.Text = "Percentual Redução ICMS"
        '
        'FAT_VL_BASE_ICMS
        '
        Me.FAT_VL_BASE_ICMS.Name = "FAT_VL_BASE_ICMS"
        Me.FAT_VL_BASE_ICMS.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_BASE_ICMS.Text = "Valor Base ICMS"
        '
        'FAT_VL_BASE_ICMS_SUBST
        '
        Me.FAT_VL_BASE_ICMS_SUBST.Name = "FAT_VL_BASE_ICMS_SUBST"
        Me.FAT_VL_BASE_ICMS_SUBST.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_BASE_ICMS_SUBST.Text = "Valor Base ICMS Substituição"
        '
        'FAT_VL_BASE_IPI
        '
        Me.FAT_VL_BASE_IPI.Name = "FAT_VL_BASE_IPI"
        Me.FAT_VL_BASE_IPI.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_BASE_IPI.Text = "Valor Base IPI"
        '
        'FAT_VL_ICMS
        '
        Me.FAT_VL_ICMS.Name = "FAT_VL_ICMS"
        Me.FAT_VL_ICMS.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_ICMS.Text = "Valor ICMS"
        '
        'FAT_VL_ICMS_SUBST
        '
        Me.FAT_VL_ICMS_SUBST.Name = "FAT_VL_ICMS_SUBST"
        Me.FAT_VL_ICMS_SUBST.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_ICMS_SUBST.Text = "Valor ICMS Substituição"
        '
        'FAT_VL_IPI
        '
        Me.FAT_VL_IPI.Name = "FAT_VL_IPI"
        Me.FAT_VL_IPI.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_IPI.Text = "Valor IPI"
        '
        'FAT_VL_FRETE
        '
        Me.FAT_VL_FRETE.Name = "FAT_VL_FRETE"
        Me.FAT_VL_FRETE.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_FRETE.Tag = "valorRateadoFreteNotaFiscal"
        Me.FAT_VL_FRETE.Text = "Valor Rateado Frete Nota Fiscal"
        '
        'FAT_VL_SEGURO
        '
        Me.FAT_VL_SEGURO.Name = "FAT_VL_SEGURO"
        Me.FAT_VL_SEGURO.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_SEGURO.Text = "Valor Rateado Seguro"
        '
        'FAT_VL_OUTRAS
        '
        Me.FAT_VL_OUTRAS.Name = "FAT_VL_OUTRAS"
        Me.FAT_VL_OUTRAS.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_OUTRAS.Text = "Valor Rateado Outras"
        '
        'FAT_VL_DESCONTO_RATEADO
        '
        Me.FAT_VL_DESCONTO_RATEADO.Name = "FAT_VL_DESCONTO_RATEADO"
        Me.FAT_VL_DESCONTO_RATEADO.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_DESCONTO_RATEADO.Text = "Valor Rateado Desconto"
        '
        'FAT_VL_DESCONTO_ITEM
        '
        Me.FAT_VL_DESCONTO_ITEM.Name = "FAT_VL_DESCONTO_ITEM"
        Me.FAT_VL_DESCONTO_ITEM.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_DESCONTO_ITEM.Text = "Valor Desconto Item"
        '
        'FAT_VL_PIS
        '
        Me.FAT_VL_PIS.Name = "FAT_VL_PIS"
        Me.FAT_VL_PIS.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_PIS.Text = "Valor PIS"
        '
        'FAT_VL_COFINS
        '
        Me.FAT_VL_COFINS.Name = "FAT_VL_COFINS"
        Me.FAT_VL_COFINS.Size = New System.Drawing.Size(240, 22)
        Me.FAT_VL_COFINS.Text = "Valor COFINS"
        '
        'mnu_Faturamento_Observacao_Servicos
        '
        Me.mnu_Faturamento_Observacao_Servicos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FAT_OBS_IMPOSTOS_SERVICOS_NR_QUANTIDADE, Me.FAT_OBS_IMPOSTOS_SERVICOS_DS_UNIDADE, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_UNITARIO, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_TOTAL, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PRODUTOS, Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_ISS, Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_IRRF, Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_INSS, Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_CSLL, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_ISS, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_PIS, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_COFINS, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_IRRF, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_CSLL, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_INSS, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL, Me.FAT_OBS_IMPOSTOS_SERVICOS_NR_PERCENTUAL_RED_ISS, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS_RETIDO, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS_RETIDO, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL_RETIDO, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS_RETIDO, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS_RETIDO, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF_RETIDO, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_TRANSPORTE, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ALIMENTACAO, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_SUBCONTRATADO, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_RATEADO, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_DESCONTO_ITEM, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_ASSISTENCIAMEDICA, Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_MATERIAIS, Me.ToolStripMenuItem8, Me.FAT_OBS_IMPOSTOS_SERVICOS_DIA, Me.FAT_OBS_IMPOSTOS_SERVICOS_MES, Me.FAT_OBS_IMPOSTOS_SERVICOS_ANO})
        Me.mnu_Faturamento_Observacao_Servicos.Name = "mnu_Relatorios"
        Me.mnu_Faturamento_Observacao_Servicos.Size = New System.Drawing.Size(233, 868)
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_NR_QUANTIDADE
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_NR_QUANTIDADE.Name = "FAT_OBS_IMPOSTOS_SERVICOS_NR_QUANTIDADE"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_NR_QUANTIDADE.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_NR_QUANTIDADE.Text = "Quantidade"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_UNITARIO
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_UNITARIO.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_UNITARIO"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_UNITARIO.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_UNITARIO.Text = "Valor Unitário"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_TOTAL
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_TOTAL.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_TOTAL"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_TOTAL.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_TOTAL.Text = "Valor dos Serviços"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_PRODUTOS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PRODUTOS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_PRODUTOS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PRODUTOS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PRODUTOS.Text = "Valor dos Produtos"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_AL_ISS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_ISS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_AL_ISS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_ISS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_ISS.Text = "Aliquota Iss"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_AL_IRRF
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_IRRF.Name = "FAT_OBS_IMPOSTOS_SERVICOS_AL_IRRF"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_IRRF.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_IRRF.Text = "Alíquota Irrf"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_AL_INSS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_INSS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_AL_INSS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_INSS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_INSS.Text = "Alíquota Inss"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_AL_CSLL
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_CSLL.Name = "FAT_OBS_IMPOSTOS_SERVICOS_AL_CSLL"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_CSLL.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_AL_CSLL.Text = "Alíquota Csll"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_ISS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_ISS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_ISS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_ISS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_ISS.Text = "Valor Base Iss"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_PIS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_PIS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_PIS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_PIS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_PIS.Text = "Valor Base Pis"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_COFINS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_COFINS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_COFINS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_COFINS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_COFINS.Text = "Valor Base Cofins"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_IRRF
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_IRRF.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_IRRF"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_IRRF.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_IRRF.Text = "Valor Base Irrf"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_CSLL
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_CSLL.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_CSLL"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_CSLL.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_CSLL.Text = "Valor Base Csll"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_INSS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_INSS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_INSS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_INSS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_BASE_INSS.Text = "Valor Base Inss"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS.Text = "Valor Iss"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS.Text = "Valor Pis"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS.Text = "Valor Cofins"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS.Text = "Valor Inss"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF.Text = "Valor Irrf"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL.Text = "Valor Csll"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_NR_PERCENTUAL_RED_ISS
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_NR_PERCENTUAL_RED_ISS.Name = "FAT_OBS_IMPOSTOS_SERVICOS_NR_PERCENTUAL_RED_ISS"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_NR_PERCENTUAL_RED_ISS.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_NR_PERCENTUAL_RED_ISS.Text = "Percentual Redução Iss"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS_RETIDO
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS_RETIDO.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS_RETIDO"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS_RETIDO.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_ISS_RETIDO.Text = "Valor Iss Retido"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS_RETIDO
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS_RETIDO.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS_RETIDO"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS_RETIDO.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_INSS_RETIDO.Text = "Valor Inss Retido"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL_RETIDO
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL_RETIDO.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL_RETIDO"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL_RETIDO.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_CSLL_RETIDO.Text = "Valor Csll Retido"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS_RETIDO
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS_RETIDO.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS_RETIDO"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS_RETIDO.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_PIS_RETIDO.Text = "Valor Pis Retido"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS_RETIDO
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS_RETIDO.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS_RETIDO"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS_RETIDO.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_COFINS_RETIDO.Text = "Valor Cofins Retido"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF_RETIDO
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF_RETIDO.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF_RETIDO"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF_RETIDO.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_IRRF_RETIDO.Text = "Valor Irrf Retido"
        '
        'FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_TRANSPORTE
        '
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_TRANSPORTE.Name = "FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_TRANSPORTE"
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_TRANSPORTE.Size = New System.Drawing.Size(232, 22)
        Me.FAT_OBS_IMPOSTOS_SERVICOS_VL_REDUCAO_TRANSPORTE.Text = "Valor Redução Transporte"
    End Sub

End Class
