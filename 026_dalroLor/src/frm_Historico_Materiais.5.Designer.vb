Partial Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim DataGridViewCellStyle164 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim CD_LOTE_12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DT_FABRICACAO_12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DT_VENCIMENTO_12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim VL_MINIMO_VENDA_LOTE_12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim VL_VENDA_LOTE_12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim NR_ESTOQUE_LOTE_12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim NR_QUANTIDADE_REQUISICAO_LOTE_12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim NR_QUANTIDADE_PEDIDOS_LOTE_12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim NR_QUANTIDADE_ORCAMENTOS_LOTE_12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim NR_ESTOQUE_TOTAL_LOTE_12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        dgv_Lotes.MultiSelect = False
        dgv_Lotes.Name = "dgv_Lotes"
        dgv_Lotes.RowHeadersWidth = 10
        DataGridViewCellStyle164.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dgv_Lotes.RowsDefaultCellStyle = DataGridViewCellStyle164
        dgv_Lotes.RowTemplate.Height = 16
        dgv_Lotes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        dgv_Lotes.Size = New System.Drawing.Size(1350, 373)
        dgv_Lotes.TabIndex = 2
        '
        'CD_LOTE
        '
        CD_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        CD_LOTE.DataPropertyName = "CodigoLote"
        CD_LOTE_12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        CD_LOTE.DefaultCellStyle = CD_LOTE_12
        CD_LOTE.HeaderText = "Cód."
        CD_LOTE.MinimumWidth = 60
        CD_LOTE.Name = "CD_LOTE"
        CD_LOTE.Width = 60
        '
        'DS_LOTE
        '
        DS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DS_LOTE.DataPropertyName = "DescricaoLote"
        DS_LOTE.HeaderText = "Lote"
        DS_LOTE.MinimumWidth = 150
        DS_LOTE.Name = "DS_LOTE"
        '
        'DT_FABRICACAO
        '
        DT_FABRICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DT_FABRICACAO.DataPropertyName = "DataFabricacao"
        DT_FABRICACAO_12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DT_FABRICACAO.DefaultCellStyle = DT_FABRICACAO_12
        DT_FABRICACAO.HeaderText = "Fabricação"
        DT_FABRICACAO.Name = "DT_FABRICACAO"
        '
        'DT_VENCIMENTO
        '
        DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DT_VENCIMENTO.DataPropertyName = "DataVencimento"
        DT_VENCIMENTO_12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DT_VENCIMENTO.DefaultCellStyle = DT_VENCIMENTO_12
        DT_VENCIMENTO.HeaderText = "Vencimento"
        DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        '
        'VL_MINIMO_VENDA_LOTE
        '
        VL_MINIMO_VENDA_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_MINIMO_VENDA_LOTE.DataPropertyName = "ValorMinimoVenda"
        VL_MINIMO_VENDA_LOTE_12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_MINIMO_VENDA_LOTE_12.Format = "N2"
        VL_MINIMO_VENDA_LOTE.DefaultCellStyle = VL_MINIMO_VENDA_LOTE_12
        VL_MINIMO_VENDA_LOTE.HeaderText = "Vl. Mínimo"
        VL_MINIMO_VENDA_LOTE.Name = "VL_MINIMO_VENDA_LOTE"
        VL_MINIMO_VENDA_LOTE.Width = 115
        '
        'NR_LOTE_ORIGINAL
        '
        NR_LOTE_ORIGINAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_LOTE_ORIGINAL.DataPropertyName = "NumeroLoteOriginal"
        NR_LOTE_ORIGINAL.HeaderText = "Lote Original"
        NR_LOTE_ORIGINAL.Name = "NR_LOTE_ORIGINAL"
        NR_LOTE_ORIGINAL.Width = 110
        '
        'DataGridViewTextBoxColumn9
        '
        DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn9.DataPropertyName = "Fornecedor"
        DataGridViewTextBoxColumn9.HeaderText = "Fornecedor"
        DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        '
        'VL_VENDA_LOTE
        '
        VL_VENDA_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_VENDA_LOTE.DataPropertyName = "ValorVenda"
        VL_VENDA_LOTE_12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_VENDA_LOTE_12.Format = "N2"
        VL_VENDA_LOTE.DefaultCellStyle = VL_VENDA_LOTE_12
        VL_VENDA_LOTE.HeaderText = "Vl. Venda"
        VL_VENDA_LOTE.Name = "VL_VENDA_LOTE"
        VL_VENDA_LOTE.Width = 115
        '
        'NR_ESTOQUE_LOTE
        '
        NR_ESTOQUE_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_ESTOQUE_LOTE.DataPropertyName = "QuantidadeDisponivel"
        NR_ESTOQUE_LOTE_12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        NR_ESTOQUE_LOTE_12.Format = "N2"
        NR_ESTOQUE_LOTE.DefaultCellStyle = NR_ESTOQUE_LOTE_12
        NR_ESTOQUE_LOTE.HeaderText = "Disponível"
        NR_ESTOQUE_LOTE.Name = "NR_ESTOQUE_LOTE"
        NR_ESTOQUE_LOTE.Width = 115
        '
        'NR_QUANTIDADE_REQUISICAO_LOTE
        '
        NR_QUANTIDADE_REQUISICAO_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_QUANTIDADE_REQUISICAO_LOTE.DataPropertyName = "QuantidadeRequisicao"
        NR_QUANTIDADE_REQUISICAO_LOTE_12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        NR_QUANTIDADE_REQUISICAO_LOTE_12.Format = "N2"
        NR_QUANTIDADE_REQUISICAO_LOTE_12.NullValue = "0"
        NR_QUANTIDADE_REQUISICAO_LOTE.DefaultCellStyle = NR_QUANTIDADE_REQUISICAO_LOTE_12
        NR_QUANTIDADE_REQUISICAO_LOTE.HeaderText = "Requisição"
        NR_QUANTIDADE_REQUISICAO_LOTE.Name = "NR_QUANTIDADE_REQUISICAO_LOTE"
        NR_QUANTIDADE_REQUISICAO_LOTE.Width = 85
        '
        'NR_QUANTIDADE_PEDIDOS_LOTE
        '
        NR_QUANTIDADE_PEDIDOS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_QUANTIDADE_PEDIDOS_LOTE.DataPropertyName = "QuantidadePedidos"
        NR_QUANTIDADE_PEDIDOS_LOTE_12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        NR_QUANTIDADE_PEDIDOS_LOTE_12.Format = "N2"
        NR_QUANTIDADE_PEDIDOS_LOTE_12.NullValue = "0"
        NR_QUANTIDADE_PEDIDOS_LOTE.DefaultCellStyle = NR_QUANTIDADE_PEDIDOS_LOTE_12
        NR_QUANTIDADE_PEDIDOS_LOTE.HeaderText = "Pedidos"
        NR_QUANTIDADE_PEDIDOS_LOTE.Name = "NR_QUANTIDADE_PEDIDOS_LOTE"
        NR_QUANTIDADE_PEDIDOS_LOTE.Width = 75
        '
        'NR_QUANTIDADE_ORCAMENTOS_LOTE
        '
        NR_QUANTIDADE_ORCAMENTOS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_QUANTIDADE_ORCAMENTOS_LOTE.DataPropertyName = "QuantidadeOrcamentos"
        NR_QUANTIDADE_ORCAMENTOS_LOTE_12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        NR_QUANTIDADE_ORCAMENTOS_LOTE_12.Format = "N2"
        NR_QUANTIDADE_ORCAMENTOS_LOTE_12.NullValue = "0"
        NR_QUANTIDADE_ORCAMENTOS_LOTE.DefaultCellStyle = NR_QUANTIDADE_ORCAMENTOS_LOTE_12
        NR_QUANTIDADE_ORCAMENTOS_LOTE.HeaderText = "Orçamentos"
        NR_QUANTIDADE_ORCAMENTOS_LOTE.Name = "NR_QUANTIDADE_ORCAMENTOS_LOTE"
        NR_QUANTIDADE_ORCAMENTOS_LOTE.Width = 85
        '
        'NR_ESTOQUE_TOTAL_LOTE
        '
        NR_ESTOQUE_TOTAL_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_ESTOQUE_TOTAL_LOTE.DataPropertyName = "QuantidadeTotal"
        NR_ESTOQUE_TOTAL_LOTE_12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        NR_ESTOQUE_TOTAL_LOTE_12.Format = "N2"
        NR_ESTOQUE_TOTAL_LOTE_12.NullValue = "0"
        NR_ESTOQUE_TOTAL_LOTE.DefaultCellStyle = NR_ESTOQUE_TOTAL_LOTE_12
        NR_ESTOQUE_TOTAL_LOTE.HeaderText = "Total"
        NR_ESTOQUE_TOTAL_LOTE.Name = "NR_ESTOQUE_TOTAL_LOTE"
        NR_ESTOQUE_TOTAL_LOTE.Width = 125
        '
        'CD_SAFRA
        '
        CD_SAFRA.DataPropertyName = "CD_SAFRA"
        CD_SAFRA.HeaderText = "CD_SAFRA"
        CD_SAFRA.Name = "CD_SAFRA"
        CD_SAFRA.Visible = False
        '
        'DS_SAFRA
        '
        DS_SAFRA.DataPropertyName = "DS_SAFRA"
        DS_SAFRA.HeaderText = "DS_SAFRA"
        DS_SAFRA.Name = "DS_SAFRA"
        DS_SAFRA.Visible = False
        '
        'DS_ESPECIE
        '
        DS_ESPECIE.DataPropertyName = "DS_ESPECIE"
        DS_ESPECIE.HeaderText = "DS_ESPECIE"
        DS_ESPECIE.Name = "DS_ESPECIE"
        DS_ESPECIE.Visible = False
        '
        'DS_PENEIRA
        '
        DS_PENEIRA.DataPropertyName = "DS_PENEIRA"
        DS_PENEIRA.HeaderText = "DS_PENEIRA"
        DS_PENEIRA.Name = "DS_PENEIRA"
        DS_PENEIRA.Visible = False
        '
        'DS_CERTIFICADO
        '
        DS_CERTIFICADO.DataPropertyName = "DS_CERTIFICADO"
        DS_CERTIFICADO.HeaderText = "DS_CERTIFICADO"
        DS_CERTIFICADO.Name = "DS_CERTIFICADO"
        DS_CERTIFICADO.Visible = False
        '
        'gb_Filtro
        '
        gb_Filtro.AutoSize = True
        gb_Filtro.Controls.Add(pStatus)
        gb_Filtro.Controls.Add(pNumeroSerie)
        gb_Filtro.Controls.Add(pMaterial)
        gb_Filtro.Controls.Add(pFilial)
        gb_Filtro.Controls.Add(pEmpresa)
        gb_Filtro.Controls.Add(pEntidade)
        gb_Filtro.Controls.Add(pDataEmissao)
        gb_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        gb_Filtro.Location = New System.Drawing.Point(0, 25)
        gb_Filtro.Name = "gb_Filtro"
        gb_Filtro.Size = New System.Drawing.Size(1364, 241)
        gb_Filtro.TabIndex = 1
        gb_Filtro.TabStop = False
        gb_Filtro.Text = " Filtros "
        '
        'pStatus
        '
        pStatus.Controls.Add(grb_Status)
        pStatus.Controls.Add(lab_Status)
        pStatus.Dock = System.Windows.Forms.DockStyle.Top
        pStatus.Location = New System.Drawing.Point(3, 161)
        pStatus.Name = "pStatus"
        pStatus.Size = New System.Drawing.Size(1358, 77)
        pStatus.TabIndex = 111
        '
        'grb_Status
        '
        grb_Status.Controls.Add(rd_Reprovado)
        grb_Status.Controls.Add(rd_Cancelado)
        grb_Status.Controls.Add(rd_Todos)
        grb_Status.Controls.Add(rd_Parcial)
        grb_Status.Controls.Add(rd_ConcluidoFaturado)
        grb_Status.Controls.Add(rd_Pendente)
        grb_Status.Location = New System.Drawing.Point(112, 7)
        grb_Status.Name = "grb_Status"
        grb_Status.Size = New System.Drawing.Size(318, 62)
        grb_Status.TabIndex = 104
        grb_Status.TabStop = False
        '
        'rd_Reprovado
        '
        rd_Reprovado.AutoSize = True
        rd_Reprovado.Location = New System.Drawing.Point(99, 39)
        rd_Reprovado.Name = "rd_Reprovado"
        rd_Reprovado.Size = New System.Drawing.Size(78, 17)
        rd_Reprovado.TabIndex = 5
        rd_Reprovado.Tag = "5"
        rd_Reprovado.Text = "Reprovado"
        rd_Reprovado.UseVisualStyleBackColor = True
        '
        'rd_Cancelado
        '
        rd_Cancelado.AutoSize = True
        rd_Cancelado.Location = New System.Drawing.Point(16, 39)
        rd_Cancelado.Name = "rd_Cancelado"
        rd_Cancelado.Size = New System.Drawing.Size(75, 17)
        rd_Cancelado.TabIndex = 4
        rd_Cancelado.Tag = "4"
        rd_Cancelado.Text = "Cancelado"
        rd_Cancelado.UseVisualStyleBackColor = True
        '
        'rd_Todos
        '
        rd_Todos.AutoSize = True
        rd_Todos.Checked = True
        rd_Todos.Location = New System.Drawing.Point(189, 39)
        rd_Todos.Name = "rd_Todos"
        rd_Todos.Size = New System.Drawing.Size(54, 17)
        rd_Todos.TabIndex = 3
        rd_Todos.TabStop = True
        rd_Todos.Tag = "0"
        rd_Todos.Text = "Todos"
        rd_Todos.UseVisualStyleBackColor = True
        '
        'rd_Parcial
        '
        rd_Parcial.AutoSize = True
        rd_Parcial.Location = New System.Drawing.Point(99, 16)
        rd_Parcial.Name = "rd_Parcial"
        rd_Parcial.Size = New System.Drawing.Size(56, 17)
        rd_Parcial.TabIndex = 2
        rd_Parcial.Tag = "3"
        rd_Parcial.Text = "Parcial"
        rd_Parcial.UseVisualStyleBackColor = True
        '
        'rd_ConcluidoFaturado
        '
        rd_ConcluidoFaturado.AutoSize = True
        rd_ConcluidoFaturado.Location = New System.Drawing.Point(189, 16)
        rd_ConcluidoFaturado.Name = "rd_ConcluidoFaturado"
        rd_ConcluidoFaturado.Size = New System.Drawing.Size(119, 17)
        rd_ConcluidoFaturado.TabIndex = 1
        rd_ConcluidoFaturado.Tag = "2"
        rd_ConcluidoFaturado.Text = "Concluído/Faturado"
        rd_ConcluidoFaturado.UseVisualStyleBackColor = True
        '
        'rd_Pendente
        '
        rd_Pendente.AutoSize = True
        rd_Pendente.Location = New System.Drawing.Point(16, 16)
        rd_Pendente.Name = "rd_Pendente"
        rd_Pendente.Size = New System.Drawing.Size(71, 17)
        rd_Pendente.TabIndex = 0
        rd_Pendente.Tag = "1"
        rd_Pendente.Text = "Pendente"
        rd_Pendente.UseVisualStyleBackColor = True
        '
        'lab_Status
        '
        lab_Status.AutoSize = True
        lab_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lab_Status.Location = New System.Drawing.Point(64, 6)
        lab_Status.Name = "lab_Status"
        lab_Status.Size = New System.Drawing.Size(38, 13)
        lab_Status.TabIndex = 103
        lab_Status.Text = "Status"
        '
        'pNumeroSerie
        '
        pNumeroSerie.Controls.Add(txt_Serie)
        pNumeroSerie.Controls.Add(lab_Serie)
        pNumeroSerie.Dock = System.Windows.Forms.DockStyle.Top
        pNumeroSerie.Location = New System.Drawing.Point(3, 137)
        pNumeroSerie.Name = "pNumeroSerie"
        pNumeroSerie.Size = New System.Drawing.Size(1358, 24)
        pNumeroSerie.TabIndex = 110
        '
        'txt_Serie
        '
        txt_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Serie.Location = New System.Drawing.Point(112, 2)
        txt_Serie.Name = "txt_Serie"
        txt_Serie.Size = New System.Drawing.Size(177, 21)
        txt_Serie.TabIndex = 10
        '
        'lab_Serie
        '
        lab_Serie.AutoSize = True
        lab_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lab_Serie.Location = New System.Drawing.Point(16, 6)
        lab_Serie.Name = "lab_Serie"
        lab_Serie.Size = New System.Drawing.Size(86, 13)
        lab_Serie.TabIndex = 101
        lab_Serie.Text = "Número de Série"
        '
        'pMaterial
        '
        pMaterial.Controls.Add(lbl_Produto)
        pMaterial.Controls.Add(Label2)
        pMaterial.Controls.Add(txt_Produto)
        pMaterial.Controls.Add(btn_Produto)
        pMaterial.Dock = System.Windows.Forms.DockStyle.Top
        pMaterial.Location = New System.Drawing.Point(3, 113)
        pMaterial.Name = "pMaterial"
        pMaterial.Size = New System.Drawing.Size(1358, 24)
        pMaterial.TabIndex = 109
        '
        'pFilial
        '
        pFilial.Controls.Add(txt_Filial)
        pFilial.Controls.Add(Label4)
        pFilial.Controls.Add(btn_Filial)
        pFilial.Controls.Add(lbl_Filial)
        pFilial.Dock = System.Windows.Forms.DockStyle.Top
        pFilial.Location = New System.Drawing.Point(3, 89)
        pFilial.Name = "pFilial"
        pFilial.Size = New System.Drawing.Size(1358, 24)
        pFilial.TabIndex = 108
        '
        'pEmpresa
        '
        pEmpresa.Controls.Add(txt_Empresa)
        pEmpresa.Controls.Add(btn_Empresa)
        pEmpresa.Controls.Add(Label6)
        pEmpresa.Controls.Add(lbl_Empresa)
        pEmpresa.Dock = System.Windows.Forms.DockStyle.Top
        pEmpresa.Location = New System.Drawing.Point(3, 65)
        pEmpresa.Name = "pEmpresa"
        pEmpresa.Size = New System.Drawing.Size(1358, 24)
        pEmpresa.TabIndex = 107
        '
        'pEntidade
        '
        pEntidade.Controls.Add(lbl_Entidade)
        pEntidade.Controls.Add(btn_Entidade)
        pEntidade.Controls.Add(Label8)
        pEntidade.Controls.Add(txt_Entidade)
        pEntidade.Dock = System.Windows.Forms.DockStyle.Top
        pEntidade.Location = New System.Drawing.Point(3, 41)
        pEntidade.Name = "pEntidade"
        pEntidade.Size = New System.Drawing.Size(1358, 24)
        pEntidade.TabIndex = 106
        '
        'pDataEmissao
        '
        pDataEmissao.Controls.Add(txt_DtFinal)
        pDataEmissao.Controls.Add(Label14)
        pDataEmissao.Controls.Add(Label15)
        pDataEmissao.Controls.Add(txt_DtInicial)
        pDataEmissao.Dock = System.Windows.Forms.DockStyle.Top
        pDataEmissao.Location = New System.Drawing.Point(3, 17)
        pDataEmissao.Name = "pDataEmissao"
        pDataEmissao.Size = New System.Drawing.Size(1358, 24)
        pDataEmissao.TabIndex = 105
        '
        'pnl_Principal
        '
        pnl_Principal.Controls.Add(tab_Historico)
        pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_Principal.Location = New System.Drawing.Point(0, 266)
        pnl_Principal.Name = "pnl_Principal"
        pnl_Principal.Size = New System.Drawing.Size(1364, 405)
        pnl_Principal.TabIndex = 103
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn1.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle28
        DataGridViewTextBoxColumn1.FillWeight = 10.15228!
        DataGridViewTextBoxColumn1.HeaderText = "Emp."
        DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        DataGridViewTextBoxColumn1.Width = 40
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn2.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle29
        DataGridViewTextBoxColumn2.HeaderText = "Filial"
        DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        DataGridViewTextBoxColumn2.Width = 40
        '
        'CD_ENTRADA
        '
        CD_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        CD_ENTRADA.DataPropertyName = "CD_ENTRADA"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        CD_ENTRADA.DefaultCellStyle = DataGridViewCellStyle30
        CD_ENTRADA.HeaderText = "Lanc."
        CD_ENTRADA.Name = "CD_ENTRADA"
        CD_ENTRADA.Width = 66
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn6.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle31.Format = "d"
        DataGridViewCellStyle31.NullValue = Nothing
        DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle31
        DataGridViewTextBoxColumn6.HeaderText = "Emissão"
        DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        DataGridViewTextBoxColumn6.Width = 85
        '
        'DT_RECEBIMENTO_NF
        '
        DT_RECEBIMENTO_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DT_RECEBIMENTO_NF.DataPropertyName = "DT_RECEBIMENTO_NF"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DT_RECEBIMENTO_NF.DefaultCellStyle = DataGridViewCellStyle32
        DT_RECEBIMENTO_NF.HeaderText = "Recebimento"
        DT_RECEBIMENTO_NF.Name = "DT_RECEBIMENTO_NF"
        DT_RECEBIMENTO_NF.Width = 90
        '
        'NR_DOC
        '
        NR_DOC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_DOC.DataPropertyName = "NR_DOCUMENTO"
        NR_DOC.HeaderText = "Documento"
        NR_DOC.MinimumWidth = 85
        NR_DOC.Name = "NR_DOC"
        NR_DOC.Width = 85
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn5.DataPropertyName = "DS_FORNECEDOR"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle33
        DataGridViewTextBoxColumn5.HeaderText = "Fornecedor"
        DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'VL_CUSTO_OPERACAO
        '
        VL_CUSTO_OPERACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_CUSTO_OPERACAO.DataPropertyName = "VL_CUSTO_OPERACAO"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle34.NullValue = Nothing
        VL_CUSTO_OPERACAO.DefaultCellStyle = DataGridViewCellStyle34
        VL_CUSTO_OPERACAO.HeaderText = "Vl.Operação"
        VL_CUSTO_OPERACAO.Name = "VL_CUSTO_OPERACAO"
        '
        'NR_FATOR_CONVERSAO_COMPRA
        '
        NR_FATOR_CONVERSAO_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_FATOR_CONVERSAO_COMPRA.DataPropertyName = "NR_FATOR_CONVERSAO"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        NR_FATOR_CONVERSAO_COMPRA.DefaultCellStyle = DataGridViewCellStyle35
        NR_FATOR_CONVERSAO_COMPRA.HeaderText = "Fator. Conv."
        NR_FATOR_CONVERSAO_COMPRA.Name = "NR_FATOR_CONVERSAO_COMPRA"
        '
        'NR_QUANTIDADE_COMPRA
        '
        NR_QUANTIDADE_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_QUANTIDADE_COMPRA.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        NR_QUANTIDADE_COMPRA.DefaultCellStyle = DataGridViewCellStyle36
        NR_QUANTIDADE_COMPRA.HeaderText = "Qtde"
        NR_QUANTIDADE_COMPRA.Name = "NR_QUANTIDADE_COMPRA"
        '
        'NR_QUANTIDADE_CONVERTIDA_COMPRA
        '
        NR_QUANTIDADE_CONVERTIDA_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_QUANTIDADE_CONVERTIDA_COMPRA.DataPropertyName = "NR_QUANTIDADE_CONVERTIDA"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        NR_QUANTIDADE_CONVERTIDA_COMPRA.DefaultCellStyle = DataGridViewCellStyle37
        NR_QUANTIDADE_CONVERTIDA_COMPRA.HeaderText = "Qtde Conv."
        NR_QUANTIDADE_CONVERTIDA_COMPRA.Name = "NR_QUANTIDADE_CONVERTIDA_COMPRA"
        '
        'VL_UNITARIO_COMPRA
        '
        VL_UNITARIO_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_UNITARIO_COMPRA.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_UNITARIO_COMPRA.DefaultCellStyle = DataGridViewCellStyle38
        VL_UNITARIO_COMPRA.HeaderText = "Vl. Unitário"
        VL_UNITARIO_COMPRA.Name = "VL_UNITARIO_COMPRA"
        VL_UNITARIO_COMPRA.Width = 125
        '
        'VL_UNITARIO_CONVERTIDO_COMPRA
        '
        VL_UNITARIO_CONVERTIDO_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_UNITARIO_CONVERTIDO_COMPRA.DataPropertyName = "VL_UNITARIO_CONVERTIDO"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_UNITARIO_CONVERTIDO_COMPRA.DefaultCellStyle = DataGridViewCellStyle39
        VL_UNITARIO_CONVERTIDO_COMPRA.HeaderText = "Vl. Unitário Conv."
        VL_UNITARIO_CONVERTIDO_COMPRA.Name = "VL_UNITARIO_CONVERTIDO_COMPRA"
        VL_UNITARIO_CONVERTIDO_COMPRA.Width = 130
        '
        'VL_UNITARIO_LIQUIDO
        '
        VL_UNITARIO_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_UNITARIO_LIQUIDO.DataPropertyName = "VL_UNITARIO_LIQUIDO"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_UNITARIO_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle40
        VL_UNITARIO_LIQUIDO.HeaderText = "Vl. Unitário Liq."
        VL_UNITARIO_LIQUIDO.Name = "VL_UNITARIO_LIQUIDO"
        VL_UNITARIO_LIQUIDO.Width = 130
        '
        'AL_IPI_COMPRA
        '
        AL_IPI_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        AL_IPI_COMPRA.DataPropertyName = "AL_IPI"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        AL_IPI_COMPRA.DefaultCellStyle = DataGridViewCellStyle41
        AL_IPI_COMPRA.HeaderText = "Al. IPI"
        AL_IPI_COMPRA.Name = "AL_IPI_COMPRA"
        '
        'VL_FRETE_COMPRA
        '
        VL_FRETE_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_FRETE_COMPRA.DataPropertyName = "VL_FRETE"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_FRETE_COMPRA.DefaultCellStyle = DataGridViewCellStyle42
        VL_FRETE_COMPRA.HeaderText = "Vl. Frete"
        VL_FRETE_COMPRA.Name = "VL_FRETE_COMPRA"
        '
        'VL_FRETEAP_COMPRA
        '
        VL_FRETEAP_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_FRETEAP_COMPRA.DataPropertyName = "VL_FRETEAP"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_FRETEAP_COMPRA.DefaultCellStyle = DataGridViewCellStyle43
        VL_FRETEAP_COMPRA.HeaderText = "Vl. Frete AP."
        VL_FRETEAP_COMPRA.Name = "VL_FRETEAP_COMPRA"
        '
        'AL_ICMS_COMPRA
        '
        AL_ICMS_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        AL_ICMS_COMPRA.DataPropertyName = "AL_ICMS"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        AL_ICMS_COMPRA.DefaultCellStyle = DataGridViewCellStyle44
        AL_ICMS_COMPRA.HeaderText = "Al. ICMS"
        AL_ICMS_COMPRA.Name = "AL_ICMS_COMPRA"
        '
        'VL_ICMS_COMPRA
        '
        VL_ICMS_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_ICMS_COMPRA.DataPropertyName = "VL_ICMS"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_ICMS_COMPRA.DefaultCellStyle = DataGridViewCellStyle45
        VL_ICMS_COMPRA.HeaderText = "Vl. ICMS"
        VL_ICMS_COMPRA.Name = "VL_ICMS_COMPRA"
        '
        'AL_ICMS_ST_COMPRA
        '
        AL_ICMS_ST_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        AL_ICMS_ST_COMPRA.DataPropertyName = "AL_ICMS_ST"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        AL_ICMS_ST_COMPRA.DefaultCellStyle = DataGridViewCellStyle46
        AL_ICMS_ST_COMPRA.HeaderText = "Al. ICMS ST"
        AL_ICMS_ST_COMPRA.Name = "AL_ICMS_ST_COMPRA"
        '
        'VL_ICMS_ST_COMPRA
        '
        VL_ICMS_ST_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_ICMS_ST_COMPRA.DataPropertyName = "VL_ICMS_ST"
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_ICMS_ST_COMPRA.DefaultCellStyle = DataGridViewCellStyle47
        VL_ICMS_ST_COMPRA.HeaderText = "Vl. ICMS ST"
        VL_ICMS_ST_COMPRA.Name = "VL_ICMS_ST_COMPRA"
        '
        'MVA_COMPRA
        '
        MVA_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        MVA_COMPRA.DataPropertyName = "MVA"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        MVA_COMPRA.DefaultCellStyle = DataGridViewCellStyle48
        MVA_COMPRA.HeaderText = "MVA"
        MVA_COMPRA.Name = "MVA_COMPRA"
        '
        'frm_Historico_Materiais
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1364, 671)
        Me.Controls.Add(pnl_Principal)
        Me.Controls.Add(gb_Filtro)
        Me.Controls.Add(nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frm_Historico_Materiais"
        Me.Tag = "3"
        Me.Text = "Histórico dos Materiais"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.tab_Historico.ResumeLayout(False)
        Me.tab_Faturamento.ResumeLayout(False)
        CType(Me.dgv_Vendas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_OutrasNF.ResumeLayout(False)
        CType(Me.dgv_OutrasNF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Compras.ResumeLayout(False)
        CType(Me.dgv_Compras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Cotacao.ResumeLayout(False)
        CType(Me.dgv_Cotacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Solicitacao.ResumeLayout(False)
        CType(Me.dgv_Solicitacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordem_Compra.ResumeLayout(False)
        CType(Me.dgv_OrdemCompra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Orcamentos.ResumeLayout(False)
        CType(Me.dgv_Orcamentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Requisicao.ResumeLayout(False)
        CType(Me.dgv_Requisicoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Pedidos.ResumeLayout(False)
        CType(Me.dgv_Pedidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tag_PreVenda.ResumeLayout(False)
        CType(Me.dgv_Pre_Venda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_PDV.ResumeLayout(False)
        CType(Me.dgv_PDV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordem_Producao_Produzidos.ResumeLayout(False)
        CType(Me.dgv_Ordem_Producao_Produzido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordem_Producao_Consumo.ResumeLayout(False)
        CType(Me.dgv_Ordem_Producao_Consumo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordem_Servico.ResumeLayout(False)
        CType(Me.dgv_Ordem_Servico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Historico_Vl_Venda.ResumeLayout(False)
        CType(Me.dgv_Historico_Vl_Venda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Contagem_Estoque.ResumeLayout(False)
        CType(Me.dgvContagemEstoque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLote.ResumeLayout(False)
        CType(Me.dgv_Lotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_Filtro.ResumeLayout(False)
        Me.pStatus.ResumeLayout(False)
        Me.pStatus.PerformLayout()
        Me.grb_Status.ResumeLayout(False)
        Me.grb_Status.PerformLayout()
        Me.pNumeroSerie.ResumeLayout(False)
        Me.pNumeroSerie.PerformLayout()
        Me.pMaterial.ResumeLayout(False)
        Me.pMaterial.PerformLayout()
        Me.pFilial.ResumeLayout(False)
        Me.pFilial.PerformLayout()
        Me.pEmpresa.ResumeLayout(False)
        Me.pEmpresa.PerformLayout()
        Me.pEntidade.ResumeLayout(False)
        Me.pEntidade.PerformLayout()
        Me.pDataEmissao.ResumeLayout(False)
        Me.pDataEmissao.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
