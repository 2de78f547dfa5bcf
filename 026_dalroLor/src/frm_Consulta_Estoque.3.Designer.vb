Partial Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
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
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle55 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle56 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle57 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle58 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle59 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle60 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle61 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle62 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle63 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle64 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle65 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle66 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle67 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle68 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle69 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle70 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle71 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle72 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle73 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle74 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle75 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle76 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle77 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle78 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle79 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle80 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.DataPropertyName = "NR_QUANTIDADE_ORDEM_COMPRA"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.DefaultCellStyle = DataGridViewCellStyle30
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.HeaderText = "Ordem Compra"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.Name = "NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.Width = 115
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.DefaultCellStyle = DataGridViewCellStyle31
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.HeaderText = "O.P. Consumo"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.Width = 115
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.DefaultCellStyle = DataGridViewCellStyle32
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.HeaderText = "O.P. Produção"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.Width = 115
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO.DataPropertyName = "NR_QUANTIDADE_PEDIDOS"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO.DefaultCellStyle = DataGridViewCellStyle33
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO.HeaderText = "Pedidos"
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO.Name = "NR_QUANTIDADE_PEDIDOS_AGREGADO"
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO.DataPropertyName = "NR_QUANTIDADE_PRE_VENDA"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle34.NullValue = "0"
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO.DefaultCellStyle = DataGridViewCellStyle34
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO.HeaderText = "Pré-Venda"
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO.Name = "NR_QUANTIDADE_PRE_VENDA_AGREGADO"
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO.DefaultCellStyle = DataGridViewCellStyle35
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO.Name = "NR_ESTOQUE_DISPONIVEL_AGREGADO"
        '
        'tab_Series
        '
        Me.tab_Series.Controls.Add(Me.SplitContainer1)
        Me.tab_Series.Location = New System.Drawing.Point(4, 22)
        Me.tab_Series.Name = "tab_Series"
        Me.tab_Series.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Series.Size = New System.Drawing.Size(1336, 461)
        Me.tab_Series.TabIndex = 2
        Me.tab_Series.Text = "Séries"
        Me.tab_Series.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgv_Series)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvDetalhamentoMovimentacaoSeries)
        Me.SplitContainer1.Size = New System.Drawing.Size(1330, 455)
        Me.SplitContainer1.SplitterDistance = 218
        Me.SplitContainer1.TabIndex = 4
        '
        'dgv_Series
        '
        Me.dgv_Series.AllowUserToAddRows = False
        Me.dgv_Series.AllowUserToDeleteRows = False
        DataGridViewCellStyle36.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Series.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle36
        Me.dgv_Series.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Series.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Series.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Series.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FILIAL_SERIE, Me.DS_FILIAL_SERIE, Me.CD_MATERIAL_SERIE, Me.DS_MATERIAL_SERIE, Me.DS_UNIDADE_SERIE, Me.DS_NR_SERIE, Me.TOTAL_SERIE})
        Me.dgv_Series.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Series.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Series.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Series.MultiSelect = False
        Me.dgv_Series.Name = "dgv_Series"
        Me.dgv_Series.RowHeadersWidth = 10
        DataGridViewCellStyle37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Series.RowsDefaultCellStyle = DataGridViewCellStyle37
        Me.dgv_Series.RowTemplate.Height = 16
        Me.dgv_Series.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Series.Size = New System.Drawing.Size(1330, 218)
        Me.dgv_Series.TabIndex = 2
        '
        'CD_FILIAL_SERIE
        '
        Me.CD_FILIAL_SERIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_SERIE.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_SERIE.DefaultCellStyle = DataGridViewCellStyle38
        Me.CD_FILIAL_SERIE.HeaderText = "Cód."
        Me.CD_FILIAL_SERIE.Name = "CD_FILIAL_SERIE"
        Me.CD_FILIAL_SERIE.Width = 40
        '
        'DS_FILIAL_SERIE
        '
        Me.DS_FILIAL_SERIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FILIAL_SERIE.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL_SERIE.DefaultCellStyle = DataGridViewCellStyle39
        Me.DS_FILIAL_SERIE.HeaderText = "Filial"
        Me.DS_FILIAL_SERIE.Name = "DS_FILIAL_SERIE"
        Me.DS_FILIAL_SERIE.Width = 250
        '
        'CD_MATERIAL_SERIE
        '
        Me.CD_MATERIAL_SERIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_SERIE.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_SERIE.DefaultCellStyle = DataGridViewCellStyle40
        Me.CD_MATERIAL_SERIE.HeaderText = "Cód."
        Me.CD_MATERIAL_SERIE.Name = "CD_MATERIAL_SERIE"
        Me.CD_MATERIAL_SERIE.Width = 40
        '
        'DS_MATERIAL_SERIE
        '
        Me.DS_MATERIAL_SERIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_SERIE.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_SERIE.HeaderText = "Material"
        Me.DS_MATERIAL_SERIE.MinimumWidth = 100
        Me.DS_MATERIAL_SERIE.Name = "DS_MATERIAL_SERIE"
        '
        'DS_UNIDADE_SERIE
        '
        Me.DS_UNIDADE_SERIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_SERIE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_SERIE.DefaultCellStyle = DataGridViewCellStyle41
        Me.DS_UNIDADE_SERIE.HeaderText = "Unidade"
        Me.DS_UNIDADE_SERIE.Name = "DS_UNIDADE_SERIE"
        Me.DS_UNIDADE_SERIE.Width = 65
        '
        'DS_NR_SERIE
        '
        Me.DS_NR_SERIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_NR_SERIE.DataPropertyName = "DS_NR_SERIE"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DS_NR_SERIE.DefaultCellStyle = DataGridViewCellStyle42
        Me.DS_NR_SERIE.HeaderText = "Número de Série"
        Me.DS_NR_SERIE.MinimumWidth = 150
        Me.DS_NR_SERIE.Name = "DS_NR_SERIE"
        Me.DS_NR_SERIE.Width = 150
        '
        'TOTAL_SERIE
        '
        Me.TOTAL_SERIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TOTAL_SERIE.DataPropertyName = "TOTAL_SERIE"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.TOTAL_SERIE.DefaultCellStyle = DataGridViewCellStyle43
        Me.TOTAL_SERIE.HeaderText = "Total"
        Me.TOTAL_SERIE.Name = "TOTAL_SERIE"
        Me.TOTAL_SERIE.Width = 60
        '
        'dgvDetalhamentoMovimentacaoSeries
        '
        Me.dgvDetalhamentoMovimentacaoSeries.AllowUserToAddRows = False
        Me.dgvDetalhamentoMovimentacaoSeries.AllowUserToDeleteRows = False
        DataGridViewCellStyle44.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgvDetalhamentoMovimentacaoSeries.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle44
        Me.dgvDetalhamentoMovimentacaoSeries.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvDetalhamentoMovimentacaoSeries.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalhamentoMovimentacaoSeries.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalhamentoMovimentacaoSeries.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Origem, Me.DescricaoOrigem, Me.Documento, Me.DataEmissao, Me.Entidade, Me.DataOrdemMovimentacao})
        Me.dgvDetalhamentoMovimentacaoSeries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetalhamentoMovimentacaoSeries.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamentoMovimentacaoSeries.Location = New System.Drawing.Point(0, 0)
        Me.dgvDetalhamentoMovimentacaoSeries.MultiSelect = False
        Me.dgvDetalhamentoMovimentacaoSeries.Name = "dgvDetalhamentoMovimentacaoSeries"
        Me.dgvDetalhamentoMovimentacaoSeries.ReadOnly = True
        Me.dgvDetalhamentoMovimentacaoSeries.RowHeadersWidth = 10
        DataGridViewCellStyle45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamentoMovimentacaoSeries.RowsDefaultCellStyle = DataGridViewCellStyle45
        Me.dgvDetalhamentoMovimentacaoSeries.RowTemplate.Height = 16
        Me.dgvDetalhamentoMovimentacaoSeries.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamentoMovimentacaoSeries.Size = New System.Drawing.Size(1330, 233)
        Me.dgvDetalhamentoMovimentacaoSeries.TabIndex = 3
        '
        'Origem
        '
        Me.Origem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Origem.DataPropertyName = "Origem"
        Me.Origem.HeaderText = "Origem"
        Me.Origem.Name = "Origem"
        Me.Origem.ReadOnly = True
        Me.Origem.Visible = False
        Me.Origem.Width = 60
        '
        'DescricaoOrigem
        '
        Me.DescricaoOrigem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DescricaoOrigem.DataPropertyName = "DescricaoOrigem"
        Me.DescricaoOrigem.HeaderText = "Origem"
        Me.DescricaoOrigem.Name = "DescricaoOrigem"
        Me.DescricaoOrigem.ReadOnly = True
        Me.DescricaoOrigem.Width = 180
        '
        'Documento
        '
        Me.Documento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Documento.DataPropertyName = "Documento"
        Me.Documento.HeaderText = "Nº Documento"
        Me.Documento.Name = "Documento"
        Me.Documento.ReadOnly = True
        Me.Documento.Width = 120
        '
        'DataEmissao
        '
        Me.DataEmissao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataEmissao.DataPropertyName = "DataEmissao"
        DataGridViewCellStyle46.Format = "d"
        DataGridViewCellStyle46.NullValue = Nothing
        Me.DataEmissao.DefaultCellStyle = DataGridViewCellStyle46
        Me.DataEmissao.HeaderText = "Data"
        Me.DataEmissao.Name = "DataEmissao"
        Me.DataEmissao.ReadOnly = True
        Me.DataEmissao.Width = 80
        '
        'Entidade
        '
        Me.Entidade.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Entidade.DataPropertyName = "Entidade"
        Me.Entidade.HeaderText = "Fornecedor/Cliente"
        Me.Entidade.MinimumWidth = 125
        Me.Entidade.Name = "Entidade"
        Me.Entidade.ReadOnly = True
        '
        'DataOrdemMovimentacao
        '
        Me.DataOrdemMovimentacao.DataPropertyName = "DataOrdemMovimentacao"
        Me.DataOrdemMovimentacao.HeaderText = "DataOrdemMovimentacao"
        Me.DataOrdemMovimentacao.Name = "DataOrdemMovimentacao"
        Me.DataOrdemMovimentacao.ReadOnly = True
        Me.DataOrdemMovimentacao.Visible = False
        '
        'tab_Lotes
        '
        Me.tab_Lotes.Controls.Add(Me.dgv_Lotes)
        Me.tab_Lotes.Location = New System.Drawing.Point(4, 22)
        Me.tab_Lotes.Name = "tab_Lotes"
        Me.tab_Lotes.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Lotes.Size = New System.Drawing.Size(1336, 461)
        Me.tab_Lotes.TabIndex = 3
        Me.tab_Lotes.Text = "Lotes"
        Me.tab_Lotes.UseVisualStyleBackColor = True
        '
        'dgv_Lotes
        '
        Me.dgv_Lotes.AllowUserToAddRows = False
        Me.dgv_Lotes.AllowUserToDeleteRows = False
        Me.dgv_Lotes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Lotes.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Lotes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Lotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LOTE, Me.DS_LOTE, Me.DT_FABRICACAO, Me.DT_VENCIMENTO, Me.VL_MINIMO_VENDA_LOTE, Me.NR_LOTE_ORIGINAL, Me.DS_FORNECEDOR, Me.VL_VENDA_LOTE, Me.NR_ESTOQUE_LOTE, Me.NR_QUANTIDADE_REQUISICAO_LOTE, Me.NR_QUANTIDADE_PEDIDOS_LOTE, Me.NR_QUANTIDADE_ORCAMENTOS_LOTE, Me.NR_ESTOQUE_TOTAL_LOTE, Me.CD_SAFRA, Me.DS_SAFRA, Me.DS_ESPECIE, Me.DS_PENEIRA, Me.DS_CERTIFICADO})
        Me.dgv_Lotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Lotes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Lotes.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Lotes.MultiSelect = False
        Me.dgv_Lotes.Name = "dgv_Lotes"
        DataGridViewCellStyle47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Lotes.RowsDefaultCellStyle = DataGridViewCellStyle47
        Me.dgv_Lotes.RowTemplate.Height = 16
        Me.dgv_Lotes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Lotes.Size = New System.Drawing.Size(1330, 455)
        Me.dgv_Lotes.TabIndex = 1
        '
        'CD_LOTE
        '
        Me.CD_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LOTE.DefaultCellStyle = DataGridViewCellStyle48
        Me.CD_LOTE.HeaderText = "Cód."
        Me.CD_LOTE.Name = "CD_LOTE"
        '
        'DS_LOTE
        '
        Me.DS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_LOTE.DataPropertyName = "DS_LOTE"
        Me.DS_LOTE.HeaderText = "Lote"
        Me.DS_LOTE.Name = "DS_LOTE"
        '
        'DT_FABRICACAO
        '
        Me.DT_FABRICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_FABRICACAO.DataPropertyName = "DT_FABRICACAO"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_FABRICACAO.DefaultCellStyle = DataGridViewCellStyle49
        Me.DT_FABRICACAO.HeaderText = "Fabricação"
        Me.DT_FABRICACAO.Name = "DT_FABRICACAO"
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle50
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        '
        'VL_MINIMO_VENDA_LOTE
        '
        Me.VL_MINIMO_VENDA_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MINIMO_VENDA_LOTE.DataPropertyName = "VL_MINIMO_VENDA"
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_MINIMO_VENDA_LOTE.DefaultCellStyle = DataGridViewCellStyle51
        Me.VL_MINIMO_VENDA_LOTE.HeaderText = "Vl. Mínimo"
        Me.VL_MINIMO_VENDA_LOTE.Name = "VL_MINIMO_VENDA_LOTE"
        Me.VL_MINIMO_VENDA_LOTE.Width = 115
        '
        'NR_LOTE_ORIGINAL
        '
        Me.NR_LOTE_ORIGINAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_LOTE_ORIGINAL.DataPropertyName = "NR_LOTE_ORIGINAL"
        Me.NR_LOTE_ORIGINAL.HeaderText = "Lote Original"
        Me.NR_LOTE_ORIGINAL.Name = "NR_LOTE_ORIGINAL"
        Me.NR_LOTE_ORIGINAL.Width = 110
        '
        'DS_FORNECEDOR
        '
        Me.DS_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORNECEDOR.DataPropertyName = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.HeaderText = "Fornecedor"
        Me.DS_FORNECEDOR.Name = "DS_FORNECEDOR"
        '
        'VL_VENDA_LOTE
        '
        Me.VL_VENDA_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_LOTE.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_VENDA_LOTE.DefaultCellStyle = DataGridViewCellStyle52
        Me.VL_VENDA_LOTE.HeaderText = "Vl. Venda"
        Me.VL_VENDA_LOTE.Name = "VL_VENDA_LOTE"
        Me.VL_VENDA_LOTE.Width = 115
        '
        'NR_ESTOQUE_LOTE
        '
        Me.NR_ESTOQUE_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_LOTE.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_LOTE.DefaultCellStyle = DataGridViewCellStyle53
        Me.NR_ESTOQUE_LOTE.HeaderText = "Disponível"
        Me.NR_ESTOQUE_LOTE.Name = "NR_ESTOQUE_LOTE"
        Me.NR_ESTOQUE_LOTE.Width = 115
        '
        'NR_QUANTIDADE_REQUISICAO_LOTE
        '
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.DataPropertyName = "NR_QUANTIDADE_REQUISICAO"
        DataGridViewCellStyle54.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle54.Format = "N2"
        DataGridViewCellStyle54.NullValue = "0"
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.DefaultCellStyle = DataGridViewCellStyle54
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.HeaderText = "Requisição"
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.Name = "NR_QUANTIDADE_REQUISICAO_LOTE"
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.Width = 85
        '
        'NR_QUANTIDADE_PEDIDOS_LOTE
        '
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.DataPropertyName = "NR_QUANTIDADE_PEDIDOS"
        DataGridViewCellStyle55.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle55.Format = "N2"
        DataGridViewCellStyle55.NullValue = "0"
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.DefaultCellStyle = DataGridViewCellStyle55
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.HeaderText = "Pedidos"
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.Name = "NR_QUANTIDADE_PEDIDOS_LOTE"
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.Width = 75
        '
        'NR_QUANTIDADE_ORCAMENTOS_LOTE
        '
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.DataPropertyName = "NR_QUANTIDADE_ORCAMENTOS"
        DataGridViewCellStyle56.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle56.Format = "N2"
        DataGridViewCellStyle56.NullValue = "0"
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.DefaultCellStyle = DataGridViewCellStyle56
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.HeaderText = "Orçamentos"
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.Name = "NR_QUANTIDADE_ORCAMENTOS_LOTE"
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.Width = 85
        '
        'NR_ESTOQUE_TOTAL_LOTE
        '
        Me.NR_ESTOQUE_TOTAL_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_TOTAL_LOTE.DataPropertyName = "NR_ESTOQUE_TOTAL"
        DataGridViewCellStyle57.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle57.Format = "N2"
        DataGridViewCellStyle57.NullValue = "0"
        Me.NR_ESTOQUE_TOTAL_LOTE.DefaultCellStyle = DataGridViewCellStyle57
        Me.NR_ESTOQUE_TOTAL_LOTE.HeaderText = "Total"
        Me.NR_ESTOQUE_TOTAL_LOTE.Name = "NR_ESTOQUE_TOTAL_LOTE"
        Me.NR_ESTOQUE_TOTAL_LOTE.Width = 125
        '
        'CD_SAFRA
        '
        Me.CD_SAFRA.DataPropertyName = "CD_SAFRA"
        Me.CD_SAFRA.HeaderText = "CD_SAFRA"
        Me.CD_SAFRA.Name = "CD_SAFRA"
        Me.CD_SAFRA.Visible = False
        '
        'DS_SAFRA
        '
        Me.DS_SAFRA.DataPropertyName = "DS_SAFRA"
        Me.DS_SAFRA.HeaderText = "DS_SAFRA"
        Me.DS_SAFRA.Name = "DS_SAFRA"
        Me.DS_SAFRA.Visible = False
        '
        'DS_ESPECIE
        '
        Me.DS_ESPECIE.DataPropertyName = "DS_ESPECIE"
        Me.DS_ESPECIE.HeaderText = "DS_ESPECIE"
        Me.DS_ESPECIE.Name = "DS_ESPECIE"
        Me.DS_ESPECIE.Visible = False
        '
        'DS_PENEIRA
        '
        Me.DS_PENEIRA.DataPropertyName = "DS_PENEIRA"
        Me.DS_PENEIRA.HeaderText = "DS_PENEIRA"
        Me.DS_PENEIRA.Name = "DS_PENEIRA"
        Me.DS_PENEIRA.Visible = False
        '
        'DS_CERTIFICADO
        '
        Me.DS_CERTIFICADO.DataPropertyName = "DS_CERTIFICADO"
        Me.DS_CERTIFICADO.HeaderText = "DS_CERTIFICADO"
        Me.DS_CERTIFICADO.Name = "DS_CERTIFICADO"
        Me.DS_CERTIFICADO.Visible = False
        '
        'tab_Localizacao_Estoque
        '
        Me.tab_Localizacao_Estoque.Controls.Add(Me.dgv_Localizacao_Estoque_Filial)
        Me.tab_Localizacao_Estoque.Location = New System.Drawing.Point(4, 22)
        Me.tab_Localizacao_Estoque.Name = "tab_Localizacao_Estoque"
        Me.tab_Localizacao_Estoque.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Localizacao_Estoque.Size = New System.Drawing.Size(1336, 461)
        Me.tab_Localizacao_Estoque.TabIndex = 4
        Me.tab_Localizacao_Estoque.Text = "Localização Estoque"
        Me.tab_Localizacao_Estoque.UseVisualStyleBackColor = True
        '
        'dgv_Localizacao_Estoque_Filial
        '
        Me.dgv_Localizacao_Estoque_Filial.AllowUserToAddRows = False
        Me.dgv_Localizacao_Estoque_Filial.AllowUserToDeleteRows = False
        Me.dgv_Localizacao_Estoque_Filial.AllowUserToOrderColumns = True
        Me.dgv_Localizacao_Estoque_Filial.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Localizacao_Estoque_Filial.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Localizacao_Estoque_Filial.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Localizacao_Estoque_Filial.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL, Me.CD_ITEM_LOCALIZACAO_ESTOQUE_FILIAL, Me.CD_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL, Me.DS_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL, Me.DS_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL, Me.DS_CORREDOR_LOCALIZACAO_ESTOQUE_FILIAL, Me.DS_ESTANTE_LOCALIZACAO_ESTOQUE_FILIAL, Me.DS_LADO_LOCALIZACAO_ESTOQUE_FILIAL, Me.DS_BOX_LOCALIZACAO_ESTOQUE_FILIAL, Me.DS_OBS_LOCALIZACAO_ESTOQUE_FILIAL})
        Me.dgv_Localizacao_Estoque_Filial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Localizacao_Estoque_Filial.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Localizacao_Estoque_Filial.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Localizacao_Estoque_Filial.Name = "dgv_Localizacao_Estoque_Filial"
        Me.dgv_Localizacao_Estoque_Filial.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Localizacao_Estoque_Filial.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Localizacao_Estoque_Filial.RowsDefaultCellStyle = DataGridViewCellStyle58
        Me.dgv_Localizacao_Estoque_Filial.RowTemplate.Height = 16
        Me.dgv_Localizacao_Estoque_Filial.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Localizacao_Estoque_Filial.Size = New System.Drawing.Size(1330, 455)
        Me.dgv_Localizacao_Estoque_Filial.TabIndex = 4
        '
        'CD_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL
        '
        Me.CD_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL.DataPropertyName = "CD_LOCALIZACAO"
        Me.CD_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL.HeaderText = "CD_LOCALIZACAO"
        Me.CD_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL.Name = "CD_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL"
        Me.CD_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL.Visible = False
        Me.CD_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL.Width = 126
        '
        'CD_ITEM_LOCALIZACAO_ESTOQUE_FILIAL
        '
        Me.CD_ITEM_LOCALIZACAO_ESTOQUE_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_LOCALIZACAO_ESTOQUE_FILIAL.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle59.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_LOCALIZACAO_ESTOQUE_FILIAL.DefaultCellStyle = DataGridViewCellStyle59
        Me.CD_ITEM_LOCALIZACAO_ESTOQUE_FILIAL.FillWeight = 47.70442!
        Me.CD_ITEM_LOCALIZACAO_ESTOQUE_FILIAL.HeaderText = "Item"
        Me.CD_ITEM_LOCALIZACAO_ESTOQUE_FILIAL.Name = "CD_ITEM_LOCALIZACAO_ESTOQUE_FILIAL"
        Me.CD_ITEM_LOCALIZACAO_ESTOQUE_FILIAL.Width = 40
        '
        'CD_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL
        '
        Me.CD_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle60.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL.DefaultCellStyle = DataGridViewCellStyle60
        Me.CD_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL.HeaderText = "Cód."
        Me.CD_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL.Name = "CD_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL"
        Me.CD_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL.Width = 50
        '
        'DS_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL
        '
        Me.DS_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL.HeaderText = "Produto"
        Me.DS_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL.Name = "DS_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL"
        Me.DS_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL.Width = 250
        '
        'DS_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL
        '
        Me.DS_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL.DataPropertyName = "DS_LOCALIZACAO"
        Me.DS_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL.HeaderText = "Localização"
        Me.DS_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL.Name = "DS_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL"
        Me.DS_LOCALIZACAO_LOCALIZACAO_ESTOQUE_FILIAL.Width = 200
        '
        'DS_CORREDOR_LOCALIZACAO_ESTOQUE_FILIAL
        '
        Me.DS_CORREDOR_LOCALIZACAO_ESTOQUE_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CORREDOR_LOCALIZACAO_ESTOQUE_FILIAL.DataPropertyName = "DS_CORREDOR"
        DataGridViewCellStyle61.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle61.Format = "d"
        DataGridViewCellStyle61.NullValue = Nothing
        Me.DS_CORREDOR_LOCALIZACAO_ESTOQUE_FILIAL.DefaultCellStyle = DataGridViewCellStyle61
        Me.DS_CORREDOR_LOCALIZACAO_ESTOQUE_FILIAL.FillWeight = 129.813!
        Me.DS_CORREDOR_LOCALIZACAO_ESTOQUE_FILIAL.HeaderText = "Corredor"
        Me.DS_CORREDOR_LOCALIZACAO_ESTOQUE_FILIAL.Name = "DS_CORREDOR_LOCALIZACAO_ESTOQUE_FILIAL"
        '
        'DS_ESTANTE_LOCALIZACAO_ESTOQUE_FILIAL
        '
        Me.DS_ESTANTE_LOCALIZACAO_ESTOQUE_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ESTANTE_LOCALIZACAO_ESTOQUE_FILIAL.DataPropertyName = "DS_ESTANTE"
        DataGridViewCellStyle62.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ESTANTE_LOCALIZACAO_ESTOQUE_FILIAL.DefaultCellStyle = DataGridViewCellStyle62
        Me.DS_ESTANTE_LOCALIZACAO_ESTOQUE_FILIAL.HeaderText = "Estante"
        Me.DS_ESTANTE_LOCALIZACAO_ESTOQUE_FILIAL.Name = "DS_ESTANTE_LOCALIZACAO_ESTOQUE_FILIAL"
        '
        'DS_LADO_LOCALIZACAO_ESTOQUE_FILIAL
        '
        Me.DS_LADO_LOCALIZACAO_ESTOQUE_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LADO_LOCALIZACAO_ESTOQUE_FILIAL.DataPropertyName = "DS_LADO"
        DataGridViewCellStyle63.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_LADO_LOCALIZACAO_ESTOQUE_FILIAL.DefaultCellStyle = DataGridViewCellStyle63
        Me.DS_LADO_LOCALIZACAO_ESTOQUE_FILIAL.HeaderText = "Lado"
        Me.DS_LADO_LOCALIZACAO_ESTOQUE_FILIAL.Name = "DS_LADO_LOCALIZACAO_ESTOQUE_FILIAL"
        '
        'DS_BOX_LOCALIZACAO_ESTOQUE_FILIAL
        '
        Me.DS_BOX_LOCALIZACAO_ESTOQUE_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_BOX_LOCALIZACAO_ESTOQUE_FILIAL.DataPropertyName = "DS_BOX"
        DataGridViewCellStyle64.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle64.Format = "N2"
        DataGridViewCellStyle64.NullValue = Nothing
        Me.DS_BOX_LOCALIZACAO_ESTOQUE_FILIAL.DefaultCellStyle = DataGridViewCellStyle64
        Me.DS_BOX_LOCALIZACAO_ESTOQUE_FILIAL.FillWeight = 77.7769!
        Me.DS_BOX_LOCALIZACAO_ESTOQUE_FILIAL.HeaderText = "Box"
        Me.DS_BOX_LOCALIZACAO_ESTOQUE_FILIAL.Name = "DS_BOX_LOCALIZACAO_ESTOQUE_FILIAL"
        '
        'DS_OBS_LOCALIZACAO_ESTOQUE_FILIAL
        '
        Me.DS_OBS_LOCALIZACAO_ESTOQUE_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBS_LOCALIZACAO_ESTOQUE_FILIAL.DataPropertyName = "DS_OBS"
        DataGridViewCellStyle65.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_OBS_LOCALIZACAO_ESTOQUE_FILIAL.DefaultCellStyle = DataGridViewCellStyle65
        Me.DS_OBS_LOCALIZACAO_ESTOQUE_FILIAL.HeaderText = "Observações"
        Me.DS_OBS_LOCALIZACAO_ESTOQUE_FILIAL.Name = "DS_OBS_LOCALIZACAO_ESTOQUE_FILIAL"
        '
        'tab_Codigo_Identificacao
        '
        Me.tab_Codigo_Identificacao.Controls.Add(Me.dgv_Codigos_Identificacao)
        Me.tab_Codigo_Identificacao.Location = New System.Drawing.Point(4, 22)
        Me.tab_Codigo_Identificacao.Name = "tab_Codigo_Identificacao"
        Me.tab_Codigo_Identificacao.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Codigo_Identificacao.Size = New System.Drawing.Size(1336, 461)
        Me.tab_Codigo_Identificacao.TabIndex = 5
        Me.tab_Codigo_Identificacao.Text = "Códigos de Identificação"
        Me.tab_Codigo_Identificacao.UseVisualStyleBackColor = True
        '
        'dgv_Codigos_Identificacao
        '
        Me.dgv_Codigos_Identificacao.AllowUserToAddRows = False
        Me.dgv_Codigos_Identificacao.AllowUserToDeleteRows = False
        Me.dgv_Codigos_Identificacao.AllowUserToOrderColumns = True
        Me.dgv_Codigos_Identificacao.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Codigos_Identificacao.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Codigos_Identificacao.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Codigos_Identificacao.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID_CODIGO_IDENTIFICACAO, Me.CD_ITEM_CODIGO_IDENTIFICACAO, Me.CD_MATERIAL_CODIGO_IDENTIFICACAO, Me.DS_MATERIAL_CODIGO_IDENTIFICACAO, Me.CD_IDENTIFICACAO_CODIGO_IDENTIFICACAO})
        Me.dgv_Codigos_Identificacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Codigos_Identificacao.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Codigos_Identificacao.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Codigos_Identificacao.Name = "dgv_Codigos_Identificacao"
        Me.dgv_Codigos_Identificacao.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Codigos_Identificacao.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Codigos_Identificacao.RowsDefaultCellStyle = DataGridViewCellStyle66
        Me.dgv_Codigos_Identificacao.RowTemplate.Height = 16
        Me.dgv_Codigos_Identificacao.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Codigos_Identificacao.Size = New System.Drawing.Size(1330, 455)
        Me.dgv_Codigos_Identificacao.TabIndex = 4
        '
        'CD_ID_CODIGO_IDENTIFICACAO
        '
        Me.CD_ID_CODIGO_IDENTIFICACAO.DataPropertyName = "CD_ID"
        Me.CD_ID_CODIGO_IDENTIFICACAO.HeaderText = "CD_ID"
        Me.CD_ID_CODIGO_IDENTIFICACAO.Name = "CD_ID_CODIGO_IDENTIFICACAO"
        Me.CD_ID_CODIGO_IDENTIFICACAO.Visible = False
        Me.CD_ID_CODIGO_IDENTIFICACAO.Width = 64
        '
        'CD_ITEM_CODIGO_IDENTIFICACAO
        '
        Me.CD_ITEM_CODIGO_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_CODIGO_IDENTIFICACAO.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle67.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_CODIGO_IDENTIFICACAO.DefaultCellStyle = DataGridViewCellStyle67
        Me.CD_ITEM_CODIGO_IDENTIFICACAO.FillWeight = 47.70442!
        Me.CD_ITEM_CODIGO_IDENTIFICACAO.HeaderText = "Item"
        Me.CD_ITEM_CODIGO_IDENTIFICACAO.Name = "CD_ITEM_CODIGO_IDENTIFICACAO"
        Me.CD_ITEM_CODIGO_IDENTIFICACAO.Width = 40
        '
        'CD_MATERIAL_CODIGO_IDENTIFICACAO
        '
        Me.CD_MATERIAL_CODIGO_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_CODIGO_IDENTIFICACAO.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle68.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_CODIGO_IDENTIFICACAO.DefaultCellStyle = DataGridViewCellStyle68
        Me.CD_MATERIAL_CODIGO_IDENTIFICACAO.HeaderText = "Cód."
        Me.CD_MATERIAL_CODIGO_IDENTIFICACAO.Name = "CD_MATERIAL_CODIGO_IDENTIFICACAO"
        Me.CD_MATERIAL_CODIGO_IDENTIFICACAO.Width = 50
        '
        'DS_MATERIAL_CODIGO_IDENTIFICACAO
        '
        Me.DS_MATERIAL_CODIGO_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL_CODIGO_IDENTIFICACAO.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_CODIGO_IDENTIFICACAO.HeaderText = "Produto"
        Me.DS_MATERIAL_CODIGO_IDENTIFICACAO.Name = "DS_MATERIAL_CODIGO_IDENTIFICACAO"
        Me.DS_MATERIAL_CODIGO_IDENTIFICACAO.Width = 250
        '
        'CD_IDENTIFICACAO_CODIGO_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO_CODIGO_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CD_IDENTIFICACAO_CODIGO_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO_CODIGO_IDENTIFICACAO.HeaderText = "Código Identificação"
        Me.CD_IDENTIFICACAO_CODIGO_IDENTIFICACAO.Name = "CD_IDENTIFICACAO_CODIGO_IDENTIFICACAO"
        '
        'tab_Almoxarifado
        '
        Me.tab_Almoxarifado.Controls.Add(Me.dgv_Almoxarifado)
        Me.tab_Almoxarifado.Controls.Add(Me.lbl_VlSaldo_Almoxarifado)
        Me.tab_Almoxarifado.Location = New System.Drawing.Point(4, 22)
        Me.tab_Almoxarifado.Name = "tab_Almoxarifado"
        Me.tab_Almoxarifado.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Almoxarifado.Size = New System.Drawing.Size(1336, 461)
        Me.tab_Almoxarifado.TabIndex = 6
        Me.tab_Almoxarifado.Text = "Almoxarifado"
        Me.tab_Almoxarifado.UseVisualStyleBackColor = True
        '
        'dgv_Almoxarifado
        '
        Me.dgv_Almoxarifado.AllowUserToAddRows = False
        Me.dgv_Almoxarifado.AllowUserToDeleteRows = False
        Me.dgv_Almoxarifado.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Almoxarifado.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Almoxarifado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Almoxarifado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FILIAL_ALMOXARIFADO, Me.CD_ALMOXARIFADO, Me.DS_ALMOXARIFADO, Me.NR_ESTOQUE_ALMOXARIFADO})
        Me.dgv_Almoxarifado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Almoxarifado.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Almoxarifado.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Almoxarifado.MultiSelect = False
        Me.dgv_Almoxarifado.Name = "dgv_Almoxarifado"
        DataGridViewCellStyle69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Almoxarifado.RowsDefaultCellStyle = DataGridViewCellStyle69
        Me.dgv_Almoxarifado.RowTemplate.Height = 16
        Me.dgv_Almoxarifado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Almoxarifado.Size = New System.Drawing.Size(1330, 442)
        Me.dgv_Almoxarifado.TabIndex = 140
        '
        'CD_FILIAL_ALMOXARIFADO
        '
        Me.CD_FILIAL_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_ALMOXARIFADO.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle70.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_ALMOXARIFADO.DefaultCellStyle = DataGridViewCellStyle70
        Me.CD_FILIAL_ALMOXARIFADO.HeaderText = "FL."
        Me.CD_FILIAL_ALMOXARIFADO.Name = "CD_FILIAL_ALMOXARIFADO"
        Me.CD_FILIAL_ALMOXARIFADO.Width = 40
        '
        'CD_ALMOXARIFADO
        '
        Me.CD_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ALMOXARIFADO.DataPropertyName = "CD_ALMOXARIFADO"
        DataGridViewCellStyle71.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ALMOXARIFADO.DefaultCellStyle = DataGridViewCellStyle71
        Me.CD_ALMOXARIFADO.HeaderText = "Cód."
        Me.CD_ALMOXARIFADO.Name = "CD_ALMOXARIFADO"
        '
        'DS_ALMOXARIFADO
        '
        Me.DS_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ALMOXARIFADO.DataPropertyName = "DS_ALMOXARIFADO"
        Me.DS_ALMOXARIFADO.HeaderText = "Almoxarifado"
        Me.DS_ALMOXARIFADO.Name = "DS_ALMOXARIFADO"
        '
        'NR_ESTOQUE_ALMOXARIFADO
        '
        Me.NR_ESTOQUE_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_ALMOXARIFADO.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle72.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle72.Format = "N2"
        DataGridViewCellStyle72.NullValue = "0"
        Me.NR_ESTOQUE_ALMOXARIFADO.DefaultCellStyle = DataGridViewCellStyle72
        Me.NR_ESTOQUE_ALMOXARIFADO.HeaderText = "Disponível"
        Me.NR_ESTOQUE_ALMOXARIFADO.Name = "NR_ESTOQUE_ALMOXARIFADO"
        Me.NR_ESTOQUE_ALMOXARIFADO.Width = 125
        '
        'lbl_VlSaldo_Almoxarifado
        '
        Me.lbl_VlSaldo_Almoxarifado.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbl_VlSaldo_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlSaldo_Almoxarifado.Location = New System.Drawing.Point(3, 445)
        Me.lbl_VlSaldo_Almoxarifado.Name = "lbl_VlSaldo_Almoxarifado"
        Me.lbl_VlSaldo_Almoxarifado.Size = New System.Drawing.Size(1330, 13)
        Me.lbl_VlSaldo_Almoxarifado.TabIndex = 139
        Me.lbl_VlSaldo_Almoxarifado.Text = "0,00"
        Me.lbl_VlSaldo_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tab_Tabela_Preco
        '
        Me.tab_Tabela_Preco.Controls.Add(Me.dgv_Tabela_Preco)
        Me.tab_Tabela_Preco.Location = New System.Drawing.Point(4, 22)
        Me.tab_Tabela_Preco.Name = "tab_Tabela_Preco"
        Me.tab_Tabela_Preco.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Tabela_Preco.Size = New System.Drawing.Size(1336, 461)
        Me.tab_Tabela_Preco.TabIndex = 7
        Me.tab_Tabela_Preco.Text = "Tabela de Preço"
        Me.tab_Tabela_Preco.UseVisualStyleBackColor = True
        '
        'dgv_Tabela_Preco
        '
        Me.dgv_Tabela_Preco.AllowUserToAddRows = False
        Me.dgv_Tabela_Preco.AllowUserToDeleteRows = False
        Me.dgv_Tabela_Preco.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Tabela_Preco.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Tabela_Preco.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Tabela_Preco.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_TABELA_PRECO, Me.DS_TABELA_PRECO, Me.CD_ITEM_TABELA_PRECO, Me.DS_FORMA_PAGAMENTO_TABELA_PRECO, Me.DS_UNIDADE_TABELA_PRECO, Me.VL_UNITARIO_TABELA_PRECO, Me.VL_MINIMO_TABELA_PRECO, Me.PR_COMISSAO_TABELA_PRECO})
        Me.dgv_Tabela_Preco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Tabela_Preco.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Tabela_Preco.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Tabela_Preco.Name = "dgv_Tabela_Preco"
        DataGridViewCellStyle73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Tabela_Preco.RowsDefaultCellStyle = DataGridViewCellStyle73
        Me.dgv_Tabela_Preco.RowTemplate.Height = 16
        Me.dgv_Tabela_Preco.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Tabela_Preco.Size = New System.Drawing.Size(1330, 455)
        Me.dgv_Tabela_Preco.TabIndex = 27
        '
        'CD_TABELA_PRECO
        '
        Me.CD_TABELA_PRECO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TABELA_PRECO.DataPropertyName = "CD_TABELA_PRECO"
        DataGridViewCellStyle74.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_TABELA_PRECO.DefaultCellStyle = DataGridViewCellStyle74
        Me.CD_TABELA_PRECO.HeaderText = "Cód."
        Me.CD_TABELA_PRECO.Name = "CD_TABELA_PRECO"
        Me.CD_TABELA_PRECO.Width = 50
        '
        'DS_TABELA_PRECO
        '
        Me.DS_TABELA_PRECO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_TABELA_PRECO.DataPropertyName = "DS_TABELA_PRECO"
        Me.DS_TABELA_PRECO.HeaderText = "Tabela"
        Me.DS_TABELA_PRECO.Name = "DS_TABELA_PRECO"
        '
        'CD_ITEM_TABELA_PRECO
        '
        Me.CD_ITEM_TABELA_PRECO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_TABELA_PRECO.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle75.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_TABELA_PRECO.DefaultCellStyle = DataGridViewCellStyle75
        Me.CD_ITEM_TABELA_PRECO.FillWeight = 10.15228!
        Me.CD_ITEM_TABELA_PRECO.HeaderText = "Item"
        Me.CD_ITEM_TABELA_PRECO.Name = "CD_ITEM_TABELA_PRECO"
        Me.CD_ITEM_TABELA_PRECO.Width = 75
        '
        'DS_FORMA_PAGAMENTO_TABELA_PRECO
        '
        Me.DS_FORMA_PAGAMENTO_TABELA_PRECO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO_TABELA_PRECO.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO_TABELA_PRECO.HeaderText = "Fr. Pagamento"
        Me.DS_FORMA_PAGAMENTO_TABELA_PRECO.Name = "DS_FORMA_PAGAMENTO_TABELA_PRECO"
        Me.DS_FORMA_PAGAMENTO_TABELA_PRECO.Width = 250
        '
        'DS_UNIDADE_TABELA_PRECO
        '
        Me.DS_UNIDADE_TABELA_PRECO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_TABELA_PRECO.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle76.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_TABELA_PRECO.DefaultCellStyle = DataGridViewCellStyle76
        Me.DS_UNIDADE_TABELA_PRECO.HeaderText = "Und."
        Me.DS_UNIDADE_TABELA_PRECO.Name = "DS_UNIDADE_TABELA_PRECO"
        Me.DS_UNIDADE_TABELA_PRECO.Width = 150
        '
        'VL_UNITARIO_TABELA_PRECO
        '
        Me.VL_UNITARIO_TABELA_PRECO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_TABELA_PRECO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle77.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle77.Format = "N2"
        DataGridViewCellStyle77.NullValue = Nothing
        Me.VL_UNITARIO_TABELA_PRECO.DefaultCellStyle = DataGridViewCellStyle77
        Me.VL_UNITARIO_TABELA_PRECO.HeaderText = "Valor Unitário"
        Me.VL_UNITARIO_TABELA_PRECO.Name = "VL_UNITARIO_TABELA_PRECO"
        Me.VL_UNITARIO_TABELA_PRECO.Width = 150
        '
        'VL_MINIMO_TABELA_PRECO
        '
        Me.VL_MINIMO_TABELA_PRECO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MINIMO_TABELA_PRECO.DataPropertyName = "VL_MINIMO"
        DataGridViewCellStyle78.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle78.Format = "N2"
        Me.VL_MINIMO_TABELA_PRECO.DefaultCellStyle = DataGridViewCellStyle78
        Me.VL_MINIMO_TABELA_PRECO.HeaderText = "Valor Mínimo"
        Me.VL_MINIMO_TABELA_PRECO.Name = "VL_MINIMO_TABELA_PRECO"
        Me.VL_MINIMO_TABELA_PRECO.Width = 150
        '
        'PR_COMISSAO_TABELA_PRECO
        '
        Me.PR_COMISSAO_TABELA_PRECO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_COMISSAO_TABELA_PRECO.DataPropertyName = "PR_COMISSAO"
        DataGridViewCellStyle79.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PR_COMISSAO_TABELA_PRECO.DefaultCellStyle = DataGridViewCellStyle79
        Me.PR_COMISSAO_TABELA_PRECO.HeaderText = "% Comissão"
        Me.PR_COMISSAO_TABELA_PRECO.Name = "PR_COMISSAO_TABELA_PRECO"
        '
        'tab_Foto_Produto
        '
        Me.tab_Foto_Produto.Controls.Add(Me.pic_Produto)
        Me.tab_Foto_Produto.Controls.Add(Me.dgv_Pesquisa_Foto)
        Me.tab_Foto_Produto.Location = New System.Drawing.Point(4, 22)
        Me.tab_Foto_Produto.Name = "tab_Foto_Produto"
        Me.tab_Foto_Produto.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Foto_Produto.Size = New System.Drawing.Size(1336, 461)
        Me.tab_Foto_Produto.TabIndex = 8
        Me.tab_Foto_Produto.Text = "Exibir Imagem/Foto"
        Me.tab_Foto_Produto.UseVisualStyleBackColor = True
        '
        'pic_Produto
        '
        Me.pic_Produto.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pic_Produto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic_Produto.Location = New System.Drawing.Point(872, 3)
        Me.pic_Produto.Name = "pic_Produto"
        Me.pic_Produto.Size = New System.Drawing.Size(461, 455)
        Me.pic_Produto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_Produto.TabIndex = 220
        Me.pic_Produto.TabStop = False
        '
        'dgv_Pesquisa_Foto
        '
        Me.dgv_Pesquisa_Foto.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Foto.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Foto.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa_Foto.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Foto.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL_FOTO, Me.CD_IDENTIFICACAO_FOTO, Me.CD_CODBARRA_FOTO, Me.DS_MATERIAL_FOTO, Me.DS_ABREVIATURA_FOTO, Me.DS_MARCA_FOTO, Me.VL_VENDA_FOTO})
        Me.dgv_Pesquisa_Foto.Dock = System.Windows.Forms.DockStyle.Left
        Me.dgv_Pesquisa_Foto.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Foto.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Foto.Name = "dgv_Pesquisa_Foto"
        DataGridViewCellStyle80.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Foto.RowsDefaultCellStyle = DataGridViewCellStyle80
        Me.dgv_Pesquisa_Foto.RowTemplate.Height = 16
    End Sub

End Class
