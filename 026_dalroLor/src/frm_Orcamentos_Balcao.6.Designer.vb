Partial Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim DataGridViewCellStyle49 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle53 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle54 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle55 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle56 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle57 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle58 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle59 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle60 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle61 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle62 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle63 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle64 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle65 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle66 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle67 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle68 As DataGridViewCellStyle = New DataGridViewCellStyle()
        ' 
        ' lbl_PrDesconto_Cascata_Item
        ' 
        lbl_PrDesconto_Cascata_Item.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_PrDesconto_Cascata_Item.Location = New Point(371, 5)
        lbl_PrDesconto_Cascata_Item.Name = "lbl_PrDesconto_Cascata_Item"
        lbl_PrDesconto_Cascata_Item.Size = New Size(43, 13)
        lbl_PrDesconto_Cascata_Item.TabIndex = 272
        lbl_PrDesconto_Cascata_Item.Text = "0,00"
        lbl_PrDesconto_Cascata_Item.Visible = False
        ' 
        ' lbl_Estoque
        ' 
        lbl_Estoque.AutoSize = True
        lbl_Estoque.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Estoque.ForeColor = SystemColors.HotTrack
        lbl_Estoque.Location = New Point(76, 6)
        lbl_Estoque.Name = "lbl_Estoque"
        lbl_Estoque.Size = New Size(57, 13)
        lbl_Estoque.TabIndex = 19
        lbl_Estoque.Text = "ESTOQUE"
        lbl_Estoque.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lbl_Unidade
        ' 
        lbl_Unidade.AutoSize = True
        lbl_Unidade.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Unidade.ForeColor = SystemColors.HotTrack
        lbl_Unidade.Location = New Point(10, 6)
        lbl_Unidade.Name = "lbl_Unidade"
        lbl_Unidade.Size = New Size(57, 13)
        lbl_Unidade.TabIndex = 18
        lbl_Unidade.Text = "UNIDADE"
        lbl_Unidade.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' pnl_Dados_Esquerda_Itens
        ' 
        pnl_Dados_Esquerda_Itens.Controls.Add(pnl_TipoEmbalagem_Item)
        pnl_Dados_Esquerda_Itens.Controls.Add(pnl_Quantidade_VlUnitario_Item)
        pnl_Dados_Esquerda_Itens.Controls.Add(pnl_Produto_Item)
        pnl_Dados_Esquerda_Itens.Location = New Point(1, 0)
        pnl_Dados_Esquerda_Itens.Name = "pnl_Dados_Esquerda_Itens"
        pnl_Dados_Esquerda_Itens.Size = New Size(432, 74)
        pnl_Dados_Esquerda_Itens.TabIndex = 0
        ' 
        ' pnl_TipoEmbalagem_Item
        ' 
        pnl_TipoEmbalagem_Item.Controls.Add(txt_Tipo_Embalagem)
        pnl_TipoEmbalagem_Item.Controls.Add(btn_Tipo_Embalagem)
        pnl_TipoEmbalagem_Item.Controls.Add(lbl_Tipo_Embalagem)
        pnl_TipoEmbalagem_Item.Controls.Add(lab_Tipo_Embalagem)
        pnl_TipoEmbalagem_Item.Dock = DockStyle.Top
        pnl_TipoEmbalagem_Item.Location = New Point(0, 48)
        pnl_TipoEmbalagem_Item.Name = "pnl_TipoEmbalagem_Item"
        pnl_TipoEmbalagem_Item.Size = New Size(432, 24)
        pnl_TipoEmbalagem_Item.TabIndex = 12
        pnl_TipoEmbalagem_Item.Tag = "tag_Tipo_Embalagem_Item"
        ' 
        ' txt_Tipo_Embalagem
        ' 
        txt_Tipo_Embalagem.Enabled = False
        txt_Tipo_Embalagem.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Tipo_Embalagem.Location = New Point(123, 2)
        txt_Tipo_Embalagem.Name = "txt_Tipo_Embalagem"
        txt_Tipo_Embalagem.Size = New Size(60, 21)
        txt_Tipo_Embalagem.TabIndex = 213
        txt_Tipo_Embalagem.Tag = "tag_Tipo_Embalagem_Item"
        txt_Tipo_Embalagem.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Tipo_Embalagem
        ' 
        btn_Tipo_Embalagem.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Tipo_Embalagem.Location = New Point(184, 1)
        btn_Tipo_Embalagem.Name = "btn_Tipo_Embalagem"
        btn_Tipo_Embalagem.Size = New Size(25, 23)
        btn_Tipo_Embalagem.TabIndex = 214
        btn_Tipo_Embalagem.TabStop = False
        btn_Tipo_Embalagem.Tag = "tag_Tipo_Embalagem_Item"
        btn_Tipo_Embalagem.Text = "..."
        btn_Tipo_Embalagem.TextAlign = ContentAlignment.BottomCenter
        btn_Tipo_Embalagem.UseVisualStyleBackColor = True
        ' 
        ' lbl_Tipo_Embalagem
        ' 
        lbl_Tipo_Embalagem.AutoSize = True
        lbl_Tipo_Embalagem.Enabled = False
        lbl_Tipo_Embalagem.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Tipo_Embalagem.Location = New Point(216, 6)
        lbl_Tipo_Embalagem.Name = "lbl_Tipo_Embalagem"
        lbl_Tipo_Embalagem.Size = New Size(106, 13)
        lbl_Tipo_Embalagem.TabIndex = 215
        lbl_Tipo_Embalagem.Text = "TIPO EMBALAGEM"
        ' 
        ' lab_Tipo_Embalagem
        ' 
        lab_Tipo_Embalagem.AutoSize = True
        lab_Tipo_Embalagem.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lab_Tipo_Embalagem.Location = New Point(6, 6)
        lab_Tipo_Embalagem.Name = "lab_Tipo_Embalagem"
        lab_Tipo_Embalagem.Size = New Size(110, 13)
        lab_Tipo_Embalagem.TabIndex = 216
        lab_Tipo_Embalagem.Tag = "tag_Tipo_Embalagem_Item"
        lab_Tipo_Embalagem.Text = "TIPO DE EMBALAGEM"
        ' 
        ' pnl_Quantidade_VlUnitario_Item
        ' 
        pnl_Quantidade_VlUnitario_Item.Controls.Add(pnl_VlUnitario)
        pnl_Quantidade_VlUnitario_Item.Controls.Add(pnl_Quantidade_Item)
        pnl_Quantidade_VlUnitario_Item.Dock = DockStyle.Top
        pnl_Quantidade_VlUnitario_Item.Location = New Point(0, 24)
        pnl_Quantidade_VlUnitario_Item.Name = "pnl_Quantidade_VlUnitario_Item"
        pnl_Quantidade_VlUnitario_Item.Size = New Size(432, 24)
        pnl_Quantidade_VlUnitario_Item.TabIndex = 11
        ' 
        ' pnl_VlUnitario
        ' 
        pnl_VlUnitario.Controls.Add(btnPesquisaItensTabelaPreco)
        pnl_VlUnitario.Controls.Add(txt_VlUnitario)
        pnl_VlUnitario.Controls.Add(Label5)
        pnl_VlUnitario.Dock = DockStyle.Fill
        pnl_VlUnitario.Location = New Point(210, 0)
        pnl_VlUnitario.Name = "pnl_VlUnitario"
        pnl_VlUnitario.Size = New Size(222, 24)
        pnl_VlUnitario.TabIndex = 14
        ' 
        ' btnPesquisaItensTabelaPreco
        ' 
        btnPesquisaItensTabelaPreco.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnPesquisaItensTabelaPreco.Location = New Point(186, 1)
        btnPesquisaItensTabelaPreco.Name = "btnPesquisaItensTabelaPreco"
        btnPesquisaItensTabelaPreco.Size = New Size(25, 23)
        btnPesquisaItensTabelaPreco.TabIndex = 223
        btnPesquisaItensTabelaPreco.Tag = ""
        btnPesquisaItensTabelaPreco.Text = "..."
        btnPesquisaItensTabelaPreco.TextAlign = ContentAlignment.BottomCenter
        btnPesquisaItensTabelaPreco.UseVisualStyleBackColor = True
        ' 
        ' txt_VlUnitario
        ' 
        txt_VlUnitario.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_VlUnitario.Location = New Point(95, 2)
        txt_VlUnitario.Name = "txt_VlUnitario"
        txt_VlUnitario.Size = New Size(91, 21)
        txt_VlUnitario.TabIndex = 6
        txt_VlUnitario.Tag = ""
        txt_VlUnitario.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label5.Location = New Point(6, 6)
        Label5.Name = "Label5"
        Label5.Size = New Size(82, 13)
        Label5.TabIndex = 7
        Label5.Tag = ""
        Label5.Text = "VL. UNITÁRIO"
        ' 
        ' pnl_Quantidade_Item
        ' 
        pnl_Quantidade_Item.Controls.Add(txt_NrQuantidade)
        pnl_Quantidade_Item.Controls.Add(Label4)
        pnl_Quantidade_Item.Dock = DockStyle.Left
        pnl_Quantidade_Item.Location = New Point(0, 0)
        pnl_Quantidade_Item.Name = "pnl_Quantidade_Item"
        pnl_Quantidade_Item.Size = New Size(210, 24)
        pnl_Quantidade_Item.TabIndex = 13
        ' 
        ' txt_NrQuantidade
        ' 
        txt_NrQuantidade.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrQuantidade.Location = New Point(123, 2)
        txt_NrQuantidade.Name = "txt_NrQuantidade"
        txt_NrQuantidade.Size = New Size(86, 21)
        txt_NrQuantidade.TabIndex = 197
        txt_NrQuantidade.Tag = ""
        txt_NrQuantidade.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label4.Location = New Point(36, 6)
        Label4.Name = "Label4"
        Label4.Size = New Size(80, 13)
        Label4.TabIndex = 198
        Label4.Tag = ""
        Label4.Text = "QUANTIDADE"
        ' 
        ' pnl_Produto_Item
        ' 
        pnl_Produto_Item.Controls.Add(lkb_Produto)
        pnl_Produto_Item.Controls.Add(txt_Produto)
        pnl_Produto_Item.Controls.Add(btn_Produto)
        pnl_Produto_Item.Controls.Add(lbl_Produto)
        pnl_Produto_Item.Dock = DockStyle.Top
        pnl_Produto_Item.Location = New Point(0, 0)
        pnl_Produto_Item.Name = "pnl_Produto_Item"
        pnl_Produto_Item.Size = New Size(432, 24)
        pnl_Produto_Item.TabIndex = 10
        ' 
        ' lkb_Produto
        ' 
        lkb_Produto.ActiveLinkColor = Color.Red
        lkb_Produto.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lkb_Produto.LinkColor = Color.Black
        lkb_Produto.Location = New Point(55, 7)
        lkb_Produto.Name = "lkb_Produto"
        lkb_Produto.Size = New Size(61, 13)
        lkb_Produto.TabIndex = 222
        lkb_Produto.TabStop = True
        lkb_Produto.Text = "PRODUTO"
        ' 
        ' txt_Produto
        ' 
        txt_Produto.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Produto.Location = New Point(123, 2)
        txt_Produto.Name = "txt_Produto"
        txt_Produto.Size = New Size(60, 21)
        txt_Produto.TabIndex = 219
        txt_Produto.Tag = ""
        txt_Produto.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Produto
        ' 
        btn_Produto.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Produto.Location = New Point(184, 1)
        btn_Produto.Name = "btn_Produto"
        btn_Produto.Size = New Size(25, 23)
        btn_Produto.TabIndex = 220
        btn_Produto.Tag = ""
        btn_Produto.Text = "..."
        btn_Produto.TextAlign = ContentAlignment.BottomCenter
        btn_Produto.UseVisualStyleBackColor = True
        ' 
        ' lbl_Produto
        ' 
        lbl_Produto.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Produto.Location = New Point(212, 6)
        lbl_Produto.Name = "lbl_Produto"
        lbl_Produto.Size = New Size(218, 13)
        lbl_Produto.TabIndex = 221
        lbl_Produto.Tag = ""
        lbl_Produto.Text = "PRODUTO"
        ' 
        ' dgv_Detalhamento
        ' 
        dgv_Detalhamento.AllowUserToAddRows = False
        dgv_Detalhamento.AllowUserToDeleteRows = False
        dgv_Detalhamento.AllowUserToOrderColumns = True
        dgv_Detalhamento.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
        dgv_Detalhamento.BackgroundColor = Color.White
        dgv_Detalhamento.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle49.BackColor = SystemColors.Control
        DataGridViewCellStyle49.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle49.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle49.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle49.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle49.WrapMode = DataGridViewTriState.[True]
        dgv_Detalhamento.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle49
        dgv_Detalhamento.ColumnHeadersHeight = 29
        dgv_Detalhamento.Columns.AddRange(New DataGridViewColumn() {CD_ITEM, CD_ITEM_REAL, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_VENDA, VL_DESCONTO_RATEADO, PR_LUCRO_CALCULADO, PR_DESCONTO, VL_UNITARIO, VL_CUSTO_FINAL, VL_DESCONTO, VL_UNITARIO_LIQUIDO, VL_TOTAL, VL_TOTAL_LIQUIDO, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_BASE_CBS, VL_CBS, AL_CBS, AL_EFETIVA_CBS, AL_REDUCAO_CBS, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, DS_LOGIN_AUTORIZOU_DESCONTO, X_PROMOCAO, CD_ID, colNR_INDICADOR_DESCONTO, colCD_PONTO_RETIRADA, colDS_PONTO_RETIRADA, BTN_EXCLUIR_PRODUTO})
        dgv_Detalhamento.Dock = DockStyle.Fill
        dgv_Detalhamento.Location = New Point(0, 366)
        dgv_Detalhamento.MultiSelect = False
        dgv_Detalhamento.Name = "dgv_Detalhamento"
        dgv_Detalhamento.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
        dgv_Detalhamento.RowHeadersWidth = 51
        dgv_Detalhamento.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle50.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle50
        dgv_Detalhamento.RowTemplate.Height = 20
        dgv_Detalhamento.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgv_Detalhamento.Size = New Size(1444, 264)
        dgv_Detalhamento.TabIndex = 220
        ' 
        ' FlowLayoutPanel2
        ' 
        FlowLayoutPanel2.Controls.Add(pnl_Un_Estoque_Motivo_Preco)
        FlowLayoutPanel2.Controls.Add(pnl_VlDesconto_PrDesconto_Item)
        FlowLayoutPanel2.Controls.Add(FlowLayoutPanel3)
        FlowLayoutPanel2.Location = New Point(435, 1)
        FlowLayoutPanel2.Margin = New Padding(0)
        FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        FlowLayoutPanel2.Size = New Size(1023, 74)
        FlowLayoutPanel2.TabIndex = 1
        ' 
        ' FlowLayoutPanel3
        ' 
        FlowLayoutPanel3.AutoScroll = True
        FlowLayoutPanel3.Controls.Add(pnl_VlTotal_Item)
        FlowLayoutPanel3.Controls.Add(pnl_Item)
        FlowLayoutPanel3.Controls.Add(pnlLote)
        FlowLayoutPanel3.Controls.Add(pnlLocalRetirada)
        FlowLayoutPanel3.Controls.Add(pnlObra)
        FlowLayoutPanel3.Controls.Add(pnl_Tabela_Preco_Item)
        FlowLayoutPanel3.Controls.Add(pnl_Dimensoes)
        FlowLayoutPanel3.Location = New Point(365, 24)
        FlowLayoutPanel3.Margin = New Padding(0)
        FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        FlowLayoutPanel3.Size = New Size(655, 48)
        FlowLayoutPanel3.TabIndex = 17
        ' 
        ' pnl_Principal_Item
        ' 
        pnl_Principal_Item.Controls.Add(FlowLayoutPanel2)
        pnl_Principal_Item.Controls.Add(pnl_Dados_Esquerda_Itens)
        pnl_Principal_Item.Dock = DockStyle.Top
        pnl_Principal_Item.Location = New Point(0, 288)
        pnl_Principal_Item.Margin = New Padding(0)
        pnl_Principal_Item.Name = "pnl_Principal_Item"
        pnl_Principal_Item.Size = New Size(1444, 78)
        pnl_Principal_Item.TabIndex = 0
        ' 
        ' CD_ITEM
        ' 
        CD_ITEM.DataPropertyName = "CD_ITEM"
        CD_ITEM.HeaderText = ""
        CD_ITEM.MinimumWidth = 6
        CD_ITEM.Name = "CD_ITEM"
        CD_ITEM.Width = 19
        ' 
        ' CD_ITEM_REAL
        ' 
        CD_ITEM_REAL.DataPropertyName = "CD_ITEM_REAL"
        DataGridViewCellStyle51.Alignment = DataGridViewContentAlignment.MiddleRight
        CD_ITEM_REAL.DefaultCellStyle = DataGridViewCellStyle51
        CD_ITEM_REAL.HeaderText = "Item"
        CD_ITEM_REAL.MinimumWidth = 6
        CD_ITEM_REAL.Name = "CD_ITEM_REAL"
        CD_ITEM_REAL.Width = 54
        ' 
        ' CD_MATERIAL
        ' 
        CD_MATERIAL.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle52.Alignment = DataGridViewContentAlignment.MiddleCenter
        CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle52
        CD_MATERIAL.HeaderText = "Cód."
        CD_MATERIAL.MinimumWidth = 6
        CD_MATERIAL.Name = "CD_MATERIAL"
        CD_MATERIAL.ReadOnly = True
        CD_MATERIAL.Width = 40
        ' 
        ' DS_MATERIAL
        ' 
        DS_MATERIAL.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle53.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle53.Format = "d"
        DataGridViewCellStyle53.NullValue = Nothing
        DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle53
        DS_MATERIAL.FillWeight = 129.813F
        DS_MATERIAL.HeaderText = "Produto"
        DS_MATERIAL.MinimumWidth = 200
        DS_MATERIAL.Name = "DS_MATERIAL"
        DS_MATERIAL.ReadOnly = True
        ' 
        ' DS_UNIDADE
        ' 
        DS_UNIDADE.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle54.Alignment = DataGridViewContentAlignment.MiddleCenter
        DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle54
        DS_UNIDADE.HeaderText = "Un"
        DS_UNIDADE.MinimumWidth = 6
        DS_UNIDADE.Name = "DS_UNIDADE"
        DS_UNIDADE.Width = 40
        ' 
        ' NR_QUANTIDADE
        ' 
        NR_QUANTIDADE.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle55.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle55.Format = "N2"
        DataGridViewCellStyle55.NullValue = Nothing
        NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle55
        NR_QUANTIDADE.FillWeight = 77.7769F
        NR_QUANTIDADE.HeaderText = "Quantidade"
        NR_QUANTIDADE.MinimumWidth = 100
        NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        NR_QUANTIDADE.ReadOnly = True
        NR_QUANTIDADE.Width = 125
        ' 
        ' VL_VENDA
        ' 
        VL_VENDA.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_VENDA.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle56.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle56.Format = "N2"
        DataGridViewCellStyle56.NullValue = "0"
        VL_VENDA.DefaultCellStyle = DataGridViewCellStyle56
        VL_VENDA.HeaderText = "Vl. Venda"
        VL_VENDA.MinimumWidth = 6
        VL_VENDA.Name = "VL_VENDA"
        VL_VENDA.Width = 125
        ' 
        ' VL_DESCONTO_RATEADO
        ' 
        VL_DESCONTO_RATEADO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_DESCONTO_RATEADO.DataPropertyName = "VL_DESCONTO_RATEADO"
        DataGridViewCellStyle57.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle57.Format = "N2"
        DataGridViewCellStyle57.NullValue = "0"
        VL_DESCONTO_RATEADO.DefaultCellStyle = DataGridViewCellStyle57
        VL_DESCONTO_RATEADO.HeaderText = "Vl. Desc. Rat."
        VL_DESCONTO_RATEADO.MinimumWidth = 90
        VL_DESCONTO_RATEADO.Name = "VL_DESCONTO_RATEADO"
        VL_DESCONTO_RATEADO.Width = 90
        ' 
        ' PR_LUCRO_CALCULADO
        ' 
        PR_LUCRO_CALCULADO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        PR_LUCRO_CALCULADO.DataPropertyName = "PR_LUCRO_CALCULADO"
        DataGridViewCellStyle58.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle58.Format = "N2"
        DataGridViewCellStyle58.NullValue = "0"
        PR_LUCRO_CALCULADO.DefaultCellStyle = DataGridViewCellStyle58
        PR_LUCRO_CALCULADO.HeaderText = "Lucro(%)"
        PR_LUCRO_CALCULADO.MinimumWidth = 6
        PR_LUCRO_CALCULADO.Name = "PR_LUCRO_CALCULADO"
        PR_LUCRO_CALCULADO.ReadOnly = True
        PR_LUCRO_CALCULADO.Width = 70
        ' 
        ' PR_DESCONTO
        ' 
        PR_DESCONTO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        PR_DESCONTO.DataPropertyName = "PR_DESCONTO"
        DataGridViewCellStyle59.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle59.Format = "N2"
        DataGridViewCellStyle59.NullValue = "0"
        PR_DESCONTO.DefaultCellStyle = DataGridViewCellStyle59
        PR_DESCONTO.HeaderText = "Desc.(%)"
        PR_DESCONTO.MinimumWidth = 6
        PR_DESCONTO.Name = "PR_DESCONTO"
        PR_DESCONTO.ReadOnly = True
        PR_DESCONTO.Width = 70
        ' 
        ' VL_UNITARIO
        ' 
        VL_UNITARIO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle60.Alignment = DataGridViewContentAlignment.MiddleRight
        VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle60
        VL_UNITARIO.HeaderText = "Vl. Unitário"
        VL_UNITARIO.MinimumWidth = 90
        VL_UNITARIO.Name = "VL_UNITARIO"
        VL_UNITARIO.ReadOnly = True
        VL_UNITARIO.Width = 90
        ' 
        ' VL_CUSTO_FINAL
        ' 
        VL_CUSTO_FINAL.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_CUSTO_FINAL.DataPropertyName = "VL_CUSTO_FINAL"
        DataGridViewCellStyle61.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle61.Format = "N4"
        DataGridViewCellStyle61.NullValue = Nothing
        VL_CUSTO_FINAL.DefaultCellStyle = DataGridViewCellStyle61
        VL_CUSTO_FINAL.HeaderText = "Vl. Custo Final"
        VL_CUSTO_FINAL.MinimumWidth = 90
        VL_CUSTO_FINAL.Name = "VL_CUSTO_FINAL"
        VL_CUSTO_FINAL.ReadOnly = True
        VL_CUSTO_FINAL.Width = 125
        ' 
        ' VL_DESCONTO
        ' 
        VL_DESCONTO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle62.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle62.Format = "N2"
        VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle62
        VL_DESCONTO.HeaderText = "Vl. Desconto"
        VL_DESCONTO.MinimumWidth = 90
        VL_DESCONTO.Name = "VL_DESCONTO"
        VL_DESCONTO.Width = 90
        ' 
        ' VL_UNITARIO_LIQUIDO
        ' 
        VL_UNITARIO_LIQUIDO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_UNITARIO_LIQUIDO.DataPropertyName = "VL_UNITARIO_LIQUIDO"
        DataGridViewCellStyle63.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle63.Format = "N2"
        DataGridViewCellStyle63.NullValue = "0"
        VL_UNITARIO_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle63
        VL_UNITARIO_LIQUIDO.HeaderText = "Vl. Unit. Liq."
        VL_UNITARIO_LIQUIDO.MinimumWidth = 75
        VL_UNITARIO_LIQUIDO.Name = "VL_UNITARIO_LIQUIDO"
        VL_UNITARIO_LIQUIDO.ReadOnly = True
        VL_UNITARIO_LIQUIDO.Width = 75
        ' 
        ' VL_TOTAL
        ' 
        VL_TOTAL.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle64.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle64.Format = "N2"
        VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle64
        VL_TOTAL.HeaderText = "Vl. Total"
        VL_TOTAL.MinimumWidth = 90
        VL_TOTAL.Name = "VL_TOTAL"
        VL_TOTAL.ReadOnly = True
        VL_TOTAL.Width = 125
        ' 
        ' VL_TOTAL_LIQUIDO
        ' 
        VL_TOTAL_LIQUIDO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_TOTAL_LIQUIDO.DataPropertyName = "VL_TOTAL_LIQUIDO"
        DataGridViewCellStyle65.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle65.Format = "N2"
        DataGridViewCellStyle65.NullValue = "0"
        VL_TOTAL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle65
        VL_TOTAL_LIQUIDO.HeaderText = "Vl. Total Líq."
        VL_TOTAL_LIQUIDO.MinimumWidth = 100
        VL_TOTAL_LIQUIDO.Name = "VL_TOTAL_LIQUIDO"
        VL_TOTAL_LIQUIDO.Width = 125
        ' 
        ' VL_BASE_IMPOSTO_SELETIVO
        ' 
        VL_BASE_IMPOSTO_SELETIVO.DataPropertyName = "VL_BASE_IMPOSTO_SELETIVO"
        VL_BASE_IMPOSTO_SELETIVO.HeaderText = "Vl. Base Imp. Seletivo"
        VL_BASE_IMPOSTO_SELETIVO.Name = "VL_BASE_IMPOSTO_SELETIVO"
        VL_BASE_IMPOSTO_SELETIVO.Width = 136
        ' 
        ' VL_IMPOSTO_SELETIVO
        ' 
        VL_IMPOSTO_SELETIVO.DataPropertyName = "VL_IMPOSTO_SELETIVO"
        VL_IMPOSTO_SELETIVO.HeaderText = "Vl. Imp. Seletivo"
        VL_IMPOSTO_SELETIVO.Name = "VL_IMPOSTO_SELETIVO"
        VL_IMPOSTO_SELETIVO.Width = 110
        ' 
        ' AL_IMPOSTO_SELETIVO
        ' 
        AL_IMPOSTO_SELETIVO.DataPropertyName = "AL_IMPOSTO_SELETIVO"
        AL_IMPOSTO_SELETIVO.HeaderText = "AL. Imp. Seletivo"
        AL_IMPOSTO_SELETIVO.Name = "AL_IMPOSTO_SELETIVO"
        AL_IMPOSTO_SELETIVO.Width = 114
        ' 
        ' VL_BASE_CBS
        ' 
        VL_BASE_CBS.DataPropertyName = "VL_BASE_CBS"
        VL_BASE_CBS.HeaderText = "Vl. Base CBS"
        VL_BASE_CBS.Name = "VL_BASE_CBS"
        VL_BASE_CBS.Width = 92
        ' 
        ' VL_CBS
        ' 
        VL_CBS.DataPropertyName = "VL_CBS"
        VL_CBS.HeaderText = "Vl. CBS"
        VL_CBS.Name = "VL_CBS"
        VL_CBS.Width = 66
        ' 
        ' AL_CBS
        ' 
        AL_CBS.DataPropertyName = "AL_CBS"
        AL_CBS.HeaderText = "AL. CBS"
        AL_CBS.Name = "AL_CBS"
        AL_CBS.Width = 70
        ' 
        ' AL_EFETIVA_CBS
        ' 
        AL_EFETIVA_CBS.DataPropertyName = "AL_EFETIVA_CBS"
        AL_EFETIVA_CBS.HeaderText = "AL. Efetiva CBS"
        AL_EFETIVA_CBS.Name = "AL_EFETIVA_CBS"
        AL_EFETIVA_CBS.Width = 107
        ' 
        ' AL_REDUCAO_CBS
        ' 
        AL_REDUCAO_CBS.DataPropertyName = "AL_REDUCAO_CBS"
        AL_REDUCAO_CBS.HeaderText = "AL. Red. CBS"
        AL_REDUCAO_CBS.Name = "AL_REDUCAO_CBS"
        AL_REDUCAO_CBS.Width = 96
        ' 
        ' VL_BASE_IBS_ESTADUAL
        ' 
        VL_BASE_IBS_ESTADUAL.DataPropertyName = "VL_BASE_IBS_ESTADUAL"
        VL_BASE_IBS_ESTADUAL.HeaderText = "Vl. Base IBS Estadual"
        VL_BASE_IBS_ESTADUAL.Name = "VL_BASE_IBS_ESTADUAL"
        VL_BASE_IBS_ESTADUAL.Width = 133
        ' 
        ' VL_IBS_ESTADUAL
        ' 
        VL_IBS_ESTADUAL.DataPropertyName = "VL_IBS_ESTADUAL"
        VL_IBS_ESTADUAL.HeaderText = "Vl. IBS Estadual"
        VL_IBS_ESTADUAL.Name = "VL_IBS_ESTADUAL"
        VL_IBS_ESTADUAL.Width = 107
        ' 
        ' AL_IBS_ESTADUAL
        ' 
        AL_IBS_ESTADUAL.DataPropertyName = "AL_IBS_ESTADUAL"
        AL_IBS_ESTADUAL.HeaderText = "AL. IBS Estadual"
        AL_IBS_ESTADUAL.Name = "AL_IBS_ESTADUAL"
        AL_IBS_ESTADUAL.Width = 111
        ' 
        ' AL_REDUCAO_IBS_ESTADUAL
        ' 
        AL_REDUCAO_IBS_ESTADUAL.DataPropertyName = "AL_REDUCAO_IBS_ESTADUAL"
        AL_REDUCAO_IBS_ESTADUAL.HeaderText = "AL. Red. IBS Estadual"
        AL_REDUCAO_IBS_ESTADUAL.Name = "AL_REDUCAO_IBS_ESTADUAL"
        AL_REDUCAO_IBS_ESTADUAL.Width = 137
        ' 
        ' AL_EFETIVA_IBS_ESTADUAL
        ' 
        AL_EFETIVA_IBS_ESTADUAL.DataPropertyName = "AL_EFETIVA_IBS_ESTADUAL"
        AL_EFETIVA_IBS_ESTADUAL.HeaderText = "AL. Efetiva IBS Estadual"
        AL_EFETIVA_IBS_ESTADUAL.Name = "AL_EFETIVA_IBS_ESTADUAL"
        AL_EFETIVA_IBS_ESTADUAL.Width = 148
        ' 
        ' VL_BASE_IBS_MUNICIPAL
        ' 
        VL_BASE_IBS_MUNICIPAL.DataPropertyName = "VL_BASE_IBS_MUNICIPAL"
        VL_BASE_IBS_MUNICIPAL.HeaderText = "Vl. Base IBS Municipal"
        VL_BASE_IBS_MUNICIPAL.Name = "VL_BASE_IBS_MUNICIPAL"
        VL_BASE_IBS_MUNICIPAL.Width = 135
        ' 
        ' VL_IBS_MUNICIPAL
        ' 
        VL_IBS_MUNICIPAL.DataPropertyName = "VL_IBS_MUNICIPAL"
        VL_IBS_MUNICIPAL.HeaderText = "Vl. IBS Municipal"
        VL_IBS_MUNICIPAL.Name = "VL_IBS_MUNICIPAL"
        VL_IBS_MUNICIPAL.Width = 109
        ' 
        ' AL_IBS_MUNICIPAL
        ' 
        AL_IBS_MUNICIPAL.DataPropertyName = "AL_IBS_MUNICIPAL"
        AL_IBS_MUNICIPAL.HeaderText = "AL. IBS Municipal"
        AL_IBS_MUNICIPAL.Name = "AL_IBS_MUNICIPAL"
        AL_IBS_MUNICIPAL.Width = 113
        ' 
        ' AL_REDUCAO_IBS_MUNICIPAL
        ' 
        AL_REDUCAO_IBS_MUNICIPAL.DataPropertyName = "AL_REDUCAO_IBS_MUNICIPAL"
        AL_REDUCAO_IBS_MUNICIPAL.HeaderText = "AL. Red. IBS Municipal"
        AL_REDUCAO_IBS_MUNICIPAL.Name = "AL_REDUCAO_IBS_MUNICIPAL"
        AL_REDUCAO_IBS_MUNICIPAL.Width = 139
        ' 
        ' AL_EFETIVA_IBS_MUNICIPAL
        ' 
        AL_EFETIVA_IBS_MUNICIPAL.DataPropertyName = "AL_EFETIVA_IBS_MUNICIPAL"
        AL_EFETIVA_IBS_MUNICIPAL.HeaderText = "AL. Efetiva IBS Municipal"
        AL_EFETIVA_IBS_MUNICIPAL.Name = "AL_EFETIVA_IBS_MUNICIPAL"
        AL_EFETIVA_IBS_MUNICIPAL.Width = 150
        ' 
        ' CD_CST_IBS_CBS
        ' 
        CD_CST_IBS_CBS.DataPropertyName = "CD_CST_IBS_CBS"
        CD_CST_IBS_CBS.HeaderText = "Cód. CST IBS CBS"
        CD_CST_IBS_CBS.Name = "CD_CST_IBS_CBS"
        CD_CST_IBS_CBS.Width = 118
        ' 
        ' CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS
        ' 
        CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.DataPropertyName = "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS"
        CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.HeaderText = "Cód. Classificação Trib. IBS CBS"
        CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.Name = "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS"
        CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.Width = 185
        ' 
        ' VL_MARGEM_CALCULADA
        ' 
        VL_MARGEM_CALCULADA.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        VL_MARGEM_CALCULADA.DataPropertyName = "VL_MARGEM_CALCULADA"
        DataGridViewCellStyle66.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle66.Format = "N2"
        DataGridViewCellStyle66.NullValue = "0"
        VL_MARGEM_CALCULADA.DefaultCellStyle = DataGridViewCellStyle66
        VL_MARGEM_CALCULADA.HeaderText = "Valor Margem"
        VL_MARGEM_CALCULADA.MinimumWidth = 100
        VL_MARGEM_CALCULADA.Name = "VL_MARGEM_CALCULADA"
        VL_MARGEM_CALCULADA.ReadOnly = True
        VL_MARGEM_CALCULADA.Width = 120
        ' 
        ' PR_MARGEM_CALCULADA
        ' 
        PR_MARGEM_CALCULADA.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        PR_MARGEM_CALCULADA.DataPropertyName = "PR_MARGEM_CALCULADA"
        DataGridViewCellStyle67.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle67.Format = "N2"
        DataGridViewCellStyle67.NullValue = "0"
        PR_MARGEM_CALCULADA.DefaultCellStyle = DataGridViewCellStyle67
        PR_MARGEM_CALCULADA.HeaderText = "% Margem"
        PR_MARGEM_CALCULADA.MinimumWidth = 80
        PR_MARGEM_CALCULADA.Name = "PR_MARGEM_CALCULADA"
        PR_MARGEM_CALCULADA.ReadOnly = True
        PR_MARGEM_CALCULADA.Width = 80
        ' 
        ' DS_LOGIN_AUTORIZOU_DESCONTO
        ' 
        DS_LOGIN_AUTORIZOU_DESCONTO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DS_LOGIN_AUTORIZOU_DESCONTO.DataPropertyName = "DS_LOGIN_AUTORIZOU_DESCONTO"
        DataGridViewCellStyle68.Alignment = DataGridViewContentAlignment.MiddleCenter
        DS_LOGIN_AUTORIZOU_DESCONTO.DefaultCellStyle = DataGridViewCellStyle68
        DS_LOGIN_AUTORIZOU_DESCONTO.HeaderText = "Usuário Aut."
        DS_LOGIN_AUTORIZOU_DESCONTO.MinimumWidth = 100
        DS_LOGIN_AUTORIZOU_DESCONTO.Name = "DS_LOGIN_AUTORIZOU_DESCONTO"
        DS_LOGIN_AUTORIZOU_DESCONTO.ReadOnly = True
        DS_LOGIN_AUTORIZOU_DESCONTO.Width = 125
        ' 
        ' X_PROMOCAO
        ' 
        X_PROMOCAO.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        X_PROMOCAO.DataPropertyName = "X_PROMOCAO"
        X_PROMOCAO.HeaderText = "X_PROMOCAO"
        X_PROMOCAO.MinimumWidth = 6
        X_PROMOCAO.Name = "X_PROMOCAO"
        X_PROMOCAO.Visible = False
        X_PROMOCAO.Width = 125
        ' 
        ' CD_ID
        ' 
        CD_ID.DataPropertyName = "CD_ID"
        CD_ID.HeaderText = "CD_ID"
        CD_ID.MinimumWidth = 6
        CD_ID.Name = "CD_ID"
        CD_ID.Visible = False
        CD_ID.Width = 63
        ' 
        ' colNR_INDICADOR_DESCONTO
        ' 
        colNR_INDICADOR_DESCONTO.DataPropertyName = "NR_INDICADOR_DESCONTO"
        colNR_INDICADOR_DESCONTO.HeaderText = "NR_INDICADOR_DESCONTO"
        colNR_INDICADOR_DESCONTO.MinimumWidth = 6
        colNR_INDICADOR_DESCONTO.Name = "colNR_INDICADOR_DESCONTO"
        colNR_INDICADOR_DESCONTO.Visible = False
        colNR_INDICADOR_DESCONTO.Width = 171
        ' 
        ' colCD_PONTO_RETIRADA
        ' 
        colCD_PONTO_RETIRADA.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        colCD_PONTO_RETIRADA.DataPropertyName = "CodigoPontoRetirada"
        colCD_PONTO_RETIRADA.HeaderText = "Cód. Ponto Retirada"
        colCD_PONTO_RETIRADA.MinimumWidth = 130
        colCD_PONTO_RETIRADA.Name = "colCD_PONTO_RETIRADA"
        colCD_PONTO_RETIRADA.Width = 130
        ' 
        ' colDS_PONTO_RETIRADA
        ' 
        colDS_PONTO_RETIRADA.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colDS_PONTO_RETIRADA.DataPropertyName = "DescricaoPontoRetirada"
        colDS_PONTO_RETIRADA.HeaderText = "Ponto Retirada"
        colDS_PONTO_RETIRADA.MinimumWidth = 100
        colDS_PONTO_RETIRADA.Name = "colDS_PONTO_RETIRADA"
        ' 
        ' BTN_EXCLUIR_PRODUTO
        ' 
        BTN_EXCLUIR_PRODUTO.DataPropertyName = "X_EXCLUIR_PRODUTO"
        BTN_EXCLUIR_PRODUTO.HeaderText = "                               "
        BTN_EXCLUIR_PRODUTO.MinimumWidth = 6
        BTN_EXCLUIR_PRODUTO.Name = "BTN_EXCLUIR_PRODUTO"
        BTN_EXCLUIR_PRODUTO.Width = 106
        ' 
        ' frm_Orcamentos_Balcao
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1444, 741)
        Controls.Add(dgv_Detalhamento)
        Controls.Add(pnl_Principal_Item)
        Controls.Add(pnl_Principal)
        Controls.Add(GroupBox1)
        Controls.Add(bar_Menu)
        Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        MinimumSize = New Size(1200, 39)
        Name = "frm_Orcamentos_Balcao"
        StartPosition = FormStartPosition.CenterScreen
        Tag = "1"
        Text = "Emissão de Orçamentos - Simplificado "
        bar_Menu.ResumeLayout(False)
        bar_Menu.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        pnl_Media_Valores.ResumeLayout(False)
        pnl_Media_Valores.PerformLayout()
        pnl_Principal.ResumeLayout(False)
        pnl_Principal.PerformLayout()
        pnl_Dados_Direita.ResumeLayout(False)
        Panel1.ResumeLayout(False)
        Panel2.ResumeLayout(False)
        Panel2.PerformLayout()
        pnl_Obs.ResumeLayout(False)
        pnl_Obs.PerformLayout()
        pnl_Tabela_Preco.ResumeLayout(False)
        pnl_Tabela_Preco.PerformLayout()
        pnl_Volume_PesoL_PesoB.ResumeLayout(False)
        Panel5.ResumeLayout(False)
        Panel5.PerformLayout()
        Panel4.ResumeLayout(False)
        Panel4.PerformLayout()
        Panel3.ResumeLayout(False)
        Panel3.PerformLayout()
        pnl_VlFrete_Impostos_Validade.ResumeLayout(False)
        pnl_Impostos.ResumeLayout(False)
        pnl_Impostos.PerformLayout()
        pnl_VlOutros.ResumeLayout(False)
        pnl_VlOutros.PerformLayout()
        pnl_VlFrete.ResumeLayout(False)
        pnl_VlFrete.PerformLayout()
        pnl_VlOutros_VlDesconto_PrDesconto.ResumeLayout(False)
        pnl_Validade.ResumeLayout(False)
        pnl_Validade.PerformLayout()
        pnl_PrDesconto.ResumeLayout(False)
        pnl_PrDesconto.PerformLayout()
        pnl_VlDesconto.ResumeLayout(False)
        pnl_VlDesconto.PerformLayout()
        pnl_Obra_OrdemCompra.ResumeLayout(False)
        Pnl_OrdemCompra.ResumeLayout(False)
        Pnl_OrdemCompra.PerformLayout()
        pnlObraCabecalho.ResumeLayout(False)
        pnlObraCabecalho.PerformLayout()
        pnl_Indicador_Venda.ResumeLayout(False)
        pnl_Indicador_Venda.PerformLayout()
        pnl_Transportador_TipoAutorizacao.ResumeLayout(False)
        pnl_TipoAutorizacao.ResumeLayout(False)
        pnl_Transportador.ResumeLayout(False)
        pnl_Transportador.PerformLayout()
        pnl_Situacao_Vencimento.ResumeLayout(False)
        pnl_Vencimento.ResumeLayout(False)
        pnl_Vencimento.PerformLayout()
        pnl_Situacao.ResumeLayout(False)
        pnl_Situacao.PerformLayout()
        tab_Principal.ResumeLayout(False)
        tab_UltimosPedidos.ResumeLayout(False)
        CType(dgv_Ultimos_Orcamentos, ComponentModel.ISupportInitialize).EndInit()
        tb_ContasReceber.ResumeLayout(False)
        CType(dgv_Contas_AReceber, ComponentModel.ISupportInitialize).EndInit()
        tab_Credito.ResumeLayout(False)
        tab_Credito.PerformLayout()
        CType(dgv_Historico_Alteracoes, ComponentModel.ISupportInitialize).EndInit()
        tab_Observacoes.ResumeLayout(False)
        tab_Observacoes.PerformLayout()
        tab_Pedidos_Cliente.ResumeLayout(False)
        CType(dgv_Orcamentos_Clientes, ComponentModel.ISupportInitialize).EndInit()
        CType(dgv_Pedidos_Itens, ComponentModel.ISupportInitialize).EndInit()
        tab_Ultimas_NF.ResumeLayout(False)
        CType(dgv_UltimaVenda, ComponentModel.ISupportInitialize).EndInit()
        pnl_Dados_Esquerda.ResumeLayout(False)
        pnl_DtEntrega.ResumeLayout(False)
        pnl_DtEntrega.PerformLayout()
        pnlEnderecoEntrega.ResumeLayout(False)
        pnlEnderecoEntrega.PerformLayout()
        pnl_Frete.ResumeLayout(False)
        pnl_Frete.PerformLayout()
        pnl_Carteira.ResumeLayout(False)
        pnl_Carteira.PerformLayout()
        pnl_Forma_Pagamento.ResumeLayout(False)
        pnl_Forma_Pagamento.PerformLayout()
        pnl_Vendedor.ResumeLayout(False)
        pnl_Vendedor.PerformLayout()
        pnl_Tipo_Orcamento.ResumeLayout(False)
        pnl_Tipo_Orcamento.PerformLayout()
        pnl_Cliente.ResumeLayout(False)
        pnl_Cliente.PerformLayout()
        pnl_Status.ResumeLayout(False)
        pnl_Status.PerformLayout()
        pnl_Lancamento_DtEmissao.ResumeLayout(False)
        pnl_DtEmissao.ResumeLayout(False)
        pnl_DtEmissao.PerformLayout()
        pnl_Lancamento.ResumeLayout(False)
        pnl_Lancamento.PerformLayout()
        stb_Usuarios.ResumeLayout(False)
        stb_Usuarios.PerformLayout()
        pnl_Dimensoes.ResumeLayout(False)
        pnl_Dimensoes.PerformLayout()
        pnl_Tabela_Preco_Item.ResumeLayout(False)
        pnl_Tabela_Preco_Item.PerformLayout()
        pnl_PrComissao_Item.ResumeLayout(False)
        pnl_PrComissao_Item.PerformLayout()
        pnl_VlCusto_Item.ResumeLayout(False)
        pnl_VlCusto_Item.PerformLayout()
        pnl_VlDesconto_PrDesconto_Item.ResumeLayout(False)
        pnl_VlDesconto_Item.ResumeLayout(False)
        pnl_VlDesconto_Item.PerformLayout()
        pnl_PrDesconto_Item.ResumeLayout(False)
        pnl_PrDesconto_Item.PerformLayout()
        pnlLocalRetirada.ResumeLayout(False)
        pnlLocalRetirada.PerformLayout()
        pnlObra.ResumeLayout(False)
        pnlObra.PerformLayout()
        pnlLote.ResumeLayout(False)
        pnlLote.PerformLayout()
        pnl_Item.ResumeLayout(False)
        pnl_Item.PerformLayout()
        pnl_VlTotal_Item.ResumeLayout(False)
        pnl_VlTotal_Item.PerformLayout()
        pnl_Un_Estoque_Motivo_Preco.ResumeLayout(False)
        pnl_Motivo.ResumeLayout(False)
        pnl_Motivo.PerformLayout()
        pnl_Unidade_Estoque_DescontoCascata.ResumeLayout(False)
        pnl_Unidade_Estoque_DescontoCascata.PerformLayout()
        pnl_Dados_Esquerda_Itens.ResumeLayout(False)
        pnl_TipoEmbalagem_Item.ResumeLayout(False)
        pnl_TipoEmbalagem_Item.PerformLayout()
        pnl_Quantidade_VlUnitario_Item.ResumeLayout(False)
        pnl_VlUnitario.ResumeLayout(False)
        pnl_VlUnitario.PerformLayout()
        pnl_Quantidade_Item.ResumeLayout(False)
        pnl_Quantidade_Item.PerformLayout()
        pnl_Produto_Item.ResumeLayout(False)
        pnl_Produto_Item.PerformLayout()
        CType(dgv_Detalhamento, ComponentModel.ISupportInitialize).EndInit()
        FlowLayoutPanel2.ResumeLayout(False)
        FlowLayoutPanel3.ResumeLayout(False)
        pnl_Principal_Item.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
