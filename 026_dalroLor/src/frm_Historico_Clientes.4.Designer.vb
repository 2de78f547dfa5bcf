Partial Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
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
        Me.tab_Faturamento_Principal_Produtos.Name = "tab_Faturamento_Principal_Produtos"
        Me.tab_Faturamento_Principal_Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Faturamento_Principal_Produtos.Size = New System.Drawing.Size(1422, 187)
        Me.tab_Faturamento_Principal_Produtos.TabIndex = 1
        Me.tab_Faturamento_Principal_Produtos.Text = "Produtos"
        Me.tab_Faturamento_Principal_Produtos.UseVisualStyleBackColor = True
        '
        'dgv_Faturamento_Principal_Itens
        '
        Me.dgv_Faturamento_Principal_Itens.AllowUserToAddRows = False
        Me.dgv_Faturamento_Principal_Itens.AllowUserToDeleteRows = False
        Me.dgv_Faturamento_Principal_Itens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Faturamento_Principal_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Faturamento_Principal_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO_FATURAMENTO_ITEM, Me.CD_MATERIAL_FATURAMENTO_ITEM, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL_FATURAMENTO_ITEM, Me.DS_UNIDADE_FATURAMENTO_ITEM, Me.NR_QUANTIDADE_FATURAMENTO_ITEM, Me.VL_UNITARIO_FATURAMENTO_ITEM, Me.VL_DESCONTO_FATURAMENTO_ITEM, Me.VL_TOTAL_FATURAMENTO_ITEM, Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_ITEM})
        Me.dgv_Faturamento_Principal_Itens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Faturamento_Principal_Itens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Faturamento_Principal_Itens.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Faturamento_Principal_Itens.Name = "dgv_Faturamento_Principal_Itens"
        DataGridViewCellStyle35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Faturamento_Principal_Itens.RowsDefaultCellStyle = DataGridViewCellStyle35
        Me.dgv_Faturamento_Principal_Itens.RowTemplate.Height = 16
        Me.dgv_Faturamento_Principal_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Faturamento_Principal_Itens.Size = New System.Drawing.Size(1416, 181)
        Me.dgv_Faturamento_Principal_Itens.TabIndex = 28
        '
        'CD_LANCAMENTO_FATURAMENTO_ITEM
        '
        Me.CD_LANCAMENTO_FATURAMENTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_FATURAMENTO_ITEM.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO_FATURAMENTO_ITEM.HeaderText = "Lanc."
        Me.CD_LANCAMENTO_FATURAMENTO_ITEM.Name = "CD_LANCAMENTO_FATURAMENTO_ITEM"
        '
        'CD_MATERIAL_FATURAMENTO_ITEM
        '
        Me.CD_MATERIAL_FATURAMENTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_FATURAMENTO_ITEM.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL_FATURAMENTO_ITEM.HeaderText = "Cód."
        Me.CD_MATERIAL_FATURAMENTO_ITEM.Name = "CD_MATERIAL_FATURAMENTO_ITEM"
        Me.CD_MATERIAL_FATURAMENTO_ITEM.Width = 75
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identific."
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Width = 115
        '
        'DS_MATERIAL_FATURAMENTO_ITEM
        '
        Me.DS_MATERIAL_FATURAMENTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_FATURAMENTO_ITEM.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_FATURAMENTO_ITEM.HeaderText = "Produto"
        Me.DS_MATERIAL_FATURAMENTO_ITEM.Name = "DS_MATERIAL_FATURAMENTO_ITEM"
        '
        'DS_UNIDADE_FATURAMENTO_ITEM
        '
        Me.DS_UNIDADE_FATURAMENTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_FATURAMENTO_ITEM.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_FATURAMENTO_ITEM.DefaultCellStyle = DataGridViewCellStyle36
        Me.DS_UNIDADE_FATURAMENTO_ITEM.HeaderText = "UN"
        Me.DS_UNIDADE_FATURAMENTO_ITEM.Name = "DS_UNIDADE_FATURAMENTO_ITEM"
        Me.DS_UNIDADE_FATURAMENTO_ITEM.Width = 45
        '
        'NR_QUANTIDADE_FATURAMENTO_ITEM
        '
        Me.NR_QUANTIDADE_FATURAMENTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURAMENTO_ITEM.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_FATURAMENTO_ITEM.DefaultCellStyle = DataGridViewCellStyle37
        Me.NR_QUANTIDADE_FATURAMENTO_ITEM.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_FATURAMENTO_ITEM.Name = "NR_QUANTIDADE_FATURAMENTO_ITEM"
        Me.NR_QUANTIDADE_FATURAMENTO_ITEM.Width = 85
        '
        'VL_UNITARIO_FATURAMENTO_ITEM
        '
        Me.VL_UNITARIO_FATURAMENTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_FATURAMENTO_ITEM.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_FATURAMENTO_ITEM.DefaultCellStyle = DataGridViewCellStyle38
        Me.VL_UNITARIO_FATURAMENTO_ITEM.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_FATURAMENTO_ITEM.Name = "VL_UNITARIO_FATURAMENTO_ITEM"
        Me.VL_UNITARIO_FATURAMENTO_ITEM.Width = 85
        '
        'VL_DESCONTO_FATURAMENTO_ITEM
        '
        Me.VL_DESCONTO_FATURAMENTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_FATURAMENTO_ITEM.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle39.Format = "N2"
        DataGridViewCellStyle39.NullValue = "0"
        Me.VL_DESCONTO_FATURAMENTO_ITEM.DefaultCellStyle = DataGridViewCellStyle39
        Me.VL_DESCONTO_FATURAMENTO_ITEM.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO_FATURAMENTO_ITEM.Name = "VL_DESCONTO_FATURAMENTO_ITEM"
        '
        'VL_TOTAL_FATURAMENTO_ITEM
        '
        Me.VL_TOTAL_FATURAMENTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_FATURAMENTO_ITEM.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle40.Format = "N2"
        DataGridViewCellStyle40.NullValue = Nothing
        Me.VL_TOTAL_FATURAMENTO_ITEM.DefaultCellStyle = DataGridViewCellStyle40
        Me.VL_TOTAL_FATURAMENTO_ITEM.HeaderText = "Valor Total"
        Me.VL_TOTAL_FATURAMENTO_ITEM.Name = "VL_TOTAL_FATURAMENTO_ITEM"
        Me.VL_TOTAL_FATURAMENTO_ITEM.Width = 125
        '
        'DS_INFO_ADICIONAL_NFE_FATURAMENTO_ITEM
        '
        Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_ITEM.DataPropertyName = "DS_INFO_ADICIONAL_NFE"
        Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_ITEM.HeaderText = "Observações"
        Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_ITEM.Name = "DS_INFO_ADICIONAL_NFE_FATURAMENTO_ITEM"
        Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_ITEM.Width = 200
        '
        'tab_Faturamento_Principal_Servicos
        '
        Me.tab_Faturamento_Principal_Servicos.Controls.Add(Me.dgv_Faturamento_Principal_Servico)
        Me.tab_Faturamento_Principal_Servicos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Faturamento_Principal_Servicos.Name = "tab_Faturamento_Principal_Servicos"
        Me.tab_Faturamento_Principal_Servicos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Faturamento_Principal_Servicos.Size = New System.Drawing.Size(1422, 187)
        Me.tab_Faturamento_Principal_Servicos.TabIndex = 2
        Me.tab_Faturamento_Principal_Servicos.Text = "Serviços"
        Me.tab_Faturamento_Principal_Servicos.UseVisualStyleBackColor = True
        '
        'dgv_Faturamento_Principal_Servico
        '
        Me.dgv_Faturamento_Principal_Servico.AllowUserToAddRows = False
        Me.dgv_Faturamento_Principal_Servico.AllowUserToDeleteRows = False
        Me.dgv_Faturamento_Principal_Servico.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Faturamento_Principal_Servico.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Faturamento_Principal_Servico.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Faturamento_Principal_Servico.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO_FATURAMENTO_SERVICO, Me.CD_SERVICO_FATURAMENTO_SERVICO, Me.DS_SERVICO_FATURAMENTO_SERVICO, Me.DS_UNIDADE_FATURAMENTO_SERVICO, Me.NR_QUANTIDADE_FATURAMENTO_SERVICO, Me.VL_UNITARIO_FATURAMENTO_SERVICO, Me.VL_TOTAL_FATURAMENTO_SERVICO})
        Me.dgv_Faturamento_Principal_Servico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Faturamento_Principal_Servico.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Faturamento_Principal_Servico.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Faturamento_Principal_Servico.Name = "dgv_Faturamento_Principal_Servico"
        DataGridViewCellStyle41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Faturamento_Principal_Servico.RowsDefaultCellStyle = DataGridViewCellStyle41
        Me.dgv_Faturamento_Principal_Servico.RowTemplate.Height = 16
        Me.dgv_Faturamento_Principal_Servico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Faturamento_Principal_Servico.Size = New System.Drawing.Size(1416, 181)
        Me.dgv_Faturamento_Principal_Servico.TabIndex = 29
        '
        'CD_LANCAMENTO_FATURAMENTO_SERVICO
        '
        Me.CD_LANCAMENTO_FATURAMENTO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_FATURAMENTO_SERVICO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO_FATURAMENTO_SERVICO.HeaderText = "Lanc."
        Me.CD_LANCAMENTO_FATURAMENTO_SERVICO.Name = "CD_LANCAMENTO_FATURAMENTO_SERVICO"
        '
        'CD_SERVICO_FATURAMENTO_SERVICO
        '
        Me.CD_SERVICO_FATURAMENTO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO_FATURAMENTO_SERVICO.DataPropertyName = "CD_SERVICO"
        Me.CD_SERVICO_FATURAMENTO_SERVICO.HeaderText = "Cód."
        Me.CD_SERVICO_FATURAMENTO_SERVICO.Name = "CD_SERVICO_FATURAMENTO_SERVICO"
        Me.CD_SERVICO_FATURAMENTO_SERVICO.Width = 75
        '
        'DS_SERVICO_FATURAMENTO_SERVICO
        '
        Me.DS_SERVICO_FATURAMENTO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_SERVICO_FATURAMENTO_SERVICO.DataPropertyName = "DS_SERVICO"
        Me.DS_SERVICO_FATURAMENTO_SERVICO.HeaderText = "Produto"
        Me.DS_SERVICO_FATURAMENTO_SERVICO.Name = "DS_SERVICO_FATURAMENTO_SERVICO"
        '
        'DS_UNIDADE_FATURAMENTO_SERVICO
        '
        Me.DS_UNIDADE_FATURAMENTO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_FATURAMENTO_SERVICO.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_FATURAMENTO_SERVICO.DefaultCellStyle = DataGridViewCellStyle42
        Me.DS_UNIDADE_FATURAMENTO_SERVICO.HeaderText = "UN"
        Me.DS_UNIDADE_FATURAMENTO_SERVICO.Name = "DS_UNIDADE_FATURAMENTO_SERVICO"
        Me.DS_UNIDADE_FATURAMENTO_SERVICO.Width = 45
        '
        'NR_QUANTIDADE_FATURAMENTO_SERVICO
        '
        Me.NR_QUANTIDADE_FATURAMENTO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURAMENTO_SERVICO.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_FATURAMENTO_SERVICO.DefaultCellStyle = DataGridViewCellStyle43
        Me.NR_QUANTIDADE_FATURAMENTO_SERVICO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_FATURAMENTO_SERVICO.Name = "NR_QUANTIDADE_FATURAMENTO_SERVICO"
        '
        'VL_UNITARIO_FATURAMENTO_SERVICO
        '
        Me.VL_UNITARIO_FATURAMENTO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_FATURAMENTO_SERVICO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_FATURAMENTO_SERVICO.DefaultCellStyle = DataGridViewCellStyle44
        Me.VL_UNITARIO_FATURAMENTO_SERVICO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_FATURAMENTO_SERVICO.Name = "VL_UNITARIO_FATURAMENTO_SERVICO"
        '
        'VL_TOTAL_FATURAMENTO_SERVICO
        '
        Me.VL_TOTAL_FATURAMENTO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_FATURAMENTO_SERVICO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle45.Format = "N2"
        DataGridViewCellStyle45.NullValue = Nothing
        Me.VL_TOTAL_FATURAMENTO_SERVICO.DefaultCellStyle = DataGridViewCellStyle45
        Me.VL_TOTAL_FATURAMENTO_SERVICO.HeaderText = "Valor Total"
        Me.VL_TOTAL_FATURAMENTO_SERVICO.Name = "VL_TOTAL_FATURAMENTO_SERVICO"
        Me.VL_TOTAL_FATURAMENTO_SERVICO.Width = 200
        '
        'tab_Faturamento_Principal_Parcelas
        '
        Me.tab_Faturamento_Principal_Parcelas.Controls.Add(Me.dgv_Faturamento_Principal_Parcela)
        Me.tab_Faturamento_Principal_Parcelas.Location = New System.Drawing.Point(4, 22)
        Me.tab_Faturamento_Principal_Parcelas.Name = "tab_Faturamento_Principal_Parcelas"
        Me.tab_Faturamento_Principal_Parcelas.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Faturamento_Principal_Parcelas.Size = New System.Drawing.Size(1422, 187)
        Me.tab_Faturamento_Principal_Parcelas.TabIndex = 3
        Me.tab_Faturamento_Principal_Parcelas.Text = "Parcelas"
        Me.tab_Faturamento_Principal_Parcelas.UseVisualStyleBackColor = True
        '
        'dgv_Faturamento_Principal_Parcela
        '
        Me.dgv_Faturamento_Principal_Parcela.AllowUserToAddRows = False
        Me.dgv_Faturamento_Principal_Parcela.AllowUserToDeleteRows = False
        Me.dgv_Faturamento_Principal_Parcela.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Faturamento_Principal_Parcela.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Faturamento_Principal_Parcela.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Faturamento_Principal_Parcela.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO_FATURAMENTO_PARCELAS, Me.NR_PARCELA_FATURAMENTO_PARCELAS, Me.DT_VENCIMENTO_FATURAMENTO_PARCELAS, Me.VL_PARCELA_FATURAMENTO_PARCELAS})
        Me.dgv_Faturamento_Principal_Parcela.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Faturamento_Principal_Parcela.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Faturamento_Principal_Parcela.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Faturamento_Principal_Parcela.Name = "dgv_Faturamento_Principal_Parcela"
        DataGridViewCellStyle46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Faturamento_Principal_Parcela.RowsDefaultCellStyle = DataGridViewCellStyle46
        Me.dgv_Faturamento_Principal_Parcela.RowTemplate.Height = 16
        Me.dgv_Faturamento_Principal_Parcela.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Faturamento_Principal_Parcela.Size = New System.Drawing.Size(1416, 181)
        Me.dgv_Faturamento_Principal_Parcela.TabIndex = 30
        '
        'CD_LANCAMENTO_FATURAMENTO_PARCELAS
        '
        Me.CD_LANCAMENTO_FATURAMENTO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_FATURAMENTO_PARCELAS.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO_FATURAMENTO_PARCELAS.HeaderText = "Lanc."
        Me.CD_LANCAMENTO_FATURAMENTO_PARCELAS.Name = "CD_LANCAMENTO_FATURAMENTO_PARCELAS"
        '
        'NR_PARCELA_FATURAMENTO_PARCELAS
        '
        Me.NR_PARCELA_FATURAMENTO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA_FATURAMENTO_PARCELAS.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA_FATURAMENTO_PARCELAS.DefaultCellStyle = DataGridViewCellStyle47
        Me.NR_PARCELA_FATURAMENTO_PARCELAS.HeaderText = "Parcela"
        Me.NR_PARCELA_FATURAMENTO_PARCELAS.Name = "NR_PARCELA_FATURAMENTO_PARCELAS"
        Me.NR_PARCELA_FATURAMENTO_PARCELAS.Width = 65
        '
        'DT_VENCIMENTO_FATURAMENTO_PARCELAS
        '
        Me.DT_VENCIMENTO_FATURAMENTO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO_FATURAMENTO_PARCELAS.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO_FATURAMENTO_PARCELAS.DefaultCellStyle = DataGridViewCellStyle48
        Me.DT_VENCIMENTO_FATURAMENTO_PARCELAS.HeaderText = "Dt. Vencimento"
        Me.DT_VENCIMENTO_FATURAMENTO_PARCELAS.Name = "DT_VENCIMENTO_FATURAMENTO_PARCELAS"
        Me.DT_VENCIMENTO_FATURAMENTO_PARCELAS.Width = 125
        '
        'VL_PARCELA_FATURAMENTO_PARCELAS
        '
        Me.VL_PARCELA_FATURAMENTO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA_FATURAMENTO_PARCELAS.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle49.Format = "N2"
        DataGridViewCellStyle49.NullValue = "0"
        Me.VL_PARCELA_FATURAMENTO_PARCELAS.DefaultCellStyle = DataGridViewCellStyle49
        Me.VL_PARCELA_FATURAMENTO_PARCELAS.HeaderText = "Valor"
        Me.VL_PARCELA_FATURAMENTO_PARCELAS.Name = "VL_PARCELA_FATURAMENTO_PARCELAS"
        Me.VL_PARCELA_FATURAMENTO_PARCELAS.Width = 150
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.dgv_Total_Faturamento)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(3, 409)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1430, 37)
        Me.Panel3.TabIndex = 108
        '
        'dgv_Total_Faturamento
        '
        Me.dgv_Total_Faturamento.AllowUserToAddRows = False
        Me.dgv_Total_Faturamento.AllowUserToDeleteRows = False
        Me.dgv_Total_Faturamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Total_Faturamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Total_Faturamento.ColumnHeadersVisible = False
        Me.dgv_Total_Faturamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn127, Me.DataGridViewTextBoxColumn128, Me.DataGridViewTextBoxColumn129, Me.DataGridViewTextBoxColumn130, Me.DataGridViewTextBoxColumn131, Me.DataGridViewTextBoxColumn132, Me.DataGridViewTextBoxColumn133, Me.DataGridViewTextBoxColumn134, Me.DataGridViewTextBoxColumn135})
        Me.dgv_Total_Faturamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Total_Faturamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Total_Faturamento.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Total_Faturamento.Name = "dgv_Total_Faturamento"
        DataGridViewCellStyle50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Total_Faturamento.RowsDefaultCellStyle = DataGridViewCellStyle50
        Me.dgv_Total_Faturamento.RowTemplate.Height = 16
        Me.dgv_Total_Faturamento.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgv_Total_Faturamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Total_Faturamento.Size = New System.Drawing.Size(1430, 37)
        Me.dgv_Total_Faturamento.TabIndex = 110
        '
        'DataGridViewTextBoxColumn127
        '
        Me.DataGridViewTextBoxColumn127.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn127.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn127.DefaultCellStyle = DataGridViewCellStyle51
        Me.DataGridViewTextBoxColumn127.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn127.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn127.Name = "DataGridViewTextBoxColumn127"
        Me.DataGridViewTextBoxColumn127.Width = 40
        '
        'DataGridViewTextBoxColumn128
        '
        Me.DataGridViewTextBoxColumn128.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn128.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn128.DefaultCellStyle = DataGridViewCellStyle52
        Me.DataGridViewTextBoxColumn128.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn128.Name = "DataGridViewTextBoxColumn128"
        Me.DataGridViewTextBoxColumn128.Width = 40
        '
        'DataGridViewTextBoxColumn129
        '
        Me.DataGridViewTextBoxColumn129.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn129.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn129.DefaultCellStyle = DataGridViewCellStyle53
        Me.DataGridViewTextBoxColumn129.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn129.Name = "DataGridViewTextBoxColumn129"
        Me.DataGridViewTextBoxColumn129.Width = 66
        '
        'DataGridViewTextBoxColumn130
        '
        Me.DataGridViewTextBoxColumn130.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn130.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle54.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn130.DefaultCellStyle = DataGridViewCellStyle54
        Me.DataGridViewTextBoxColumn130.HeaderText = "Documento"
        Me.DataGridViewTextBoxColumn130.Name = "DataGridViewTextBoxColumn130"
        Me.DataGridViewTextBoxColumn130.Width = 75
        '
        'DataGridViewTextBoxColumn131
        '
        Me.DataGridViewTextBoxColumn131.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn131.DataPropertyName = "DT_EMISSAO"
        Me.DataGridViewTextBoxColumn131.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn131.Name = "DataGridViewTextBoxColumn131"
        Me.DataGridViewTextBoxColumn131.Width = 75
        '
        'DataGridViewTextBoxColumn132
        '
        Me.DataGridViewTextBoxColumn132.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn132.DataPropertyName = "DS_STATUS"
        Me.DataGridViewTextBoxColumn132.HeaderText = "Status"
        Me.DataGridViewTextBoxColumn132.Name = "DataGridViewTextBoxColumn132"
        Me.DataGridViewTextBoxColumn132.Width = 200
        '
        'DataGridViewTextBoxColumn133
        '
        Me.DataGridViewTextBoxColumn133.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn133.DataPropertyName = "DS_CARTEIRA"
        Me.DataGridViewTextBoxColumn133.HeaderText = "Carteira"
        Me.DataGridViewTextBoxColumn133.Name = "DataGridViewTextBoxColumn133"
        '
        'DataGridViewTextBoxColumn134
        '
        Me.DataGridViewTextBoxColumn134.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn134.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DataGridViewTextBoxColumn134.HeaderText = "Forma Pagamento"
        Me.DataGridViewTextBoxColumn134.Name = "DataGridViewTextBoxColumn134"
        Me.DataGridViewTextBoxColumn134.Width = 150
        '
        'DataGridViewTextBoxColumn135
        '
        Me.DataGridViewTextBoxColumn135.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn135.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle55.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn135.DefaultCellStyle = DataGridViewCellStyle55
        Me.DataGridViewTextBoxColumn135.HeaderText = "Valor Nota"
        Me.DataGridViewTextBoxColumn135.Name = "DataGridViewTextBoxColumn135"
        Me.DataGridViewTextBoxColumn135.Width = 120
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgv_NotasEmitidas)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1436, 449)
        Me.TabPage2.TabIndex = 4
        Me.TabPage2.Text = "Outras Notas"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dgv_NotasEmitidas
        '
        Me.dgv_NotasEmitidas.AllowUserToAddRows = False
        Me.dgv_NotasEmitidas.AllowUserToDeleteRows = False
        Me.dgv_NotasEmitidas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_NotasEmitidas.BackgroundColor = System.Drawing.Color.White
        Me.dgv_NotasEmitidas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_NotasEmitidas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_NOTA, Me.CD_FILIAL_NOTA, Me.CD_NOTA, Me.NR_DOCUMENTO_NOTA, Me.DT_EMISSAO_NOTA, Me.DT_DISTRATO_NOTA, Me.DS_STATUS_NOTA, Me.DS_TIPO_DOCUMENTO_NOTA, Me.DS_CARTEIRA_NOTA, Me.DS_FORMA_PAGAMENTO_NOTA, Me.VL_TOTAL_NOTA})
        Me.dgv_NotasEmitidas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_NotasEmitidas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_NotasEmitidas.Location = New System.Drawing.Point(3, 3)
        Me.dgv_NotasEmitidas.Name = "dgv_NotasEmitidas"
        DataGridViewCellStyle56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_NotasEmitidas.RowsDefaultCellStyle = DataGridViewCellStyle56
        Me.dgv_NotasEmitidas.RowTemplate.Height = 16
        Me.dgv_NotasEmitidas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_NotasEmitidas.Size = New System.Drawing.Size(1430, 406)
        Me.dgv_NotasEmitidas.TabIndex = 110
        '
        'CD_EMPRESA_NOTA
        '
        Me.CD_EMPRESA_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_NOTA.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle57.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA_NOTA.DefaultCellStyle = DataGridViewCellStyle57
        Me.CD_EMPRESA_NOTA.FillWeight = 10.15228!
        Me.CD_EMPRESA_NOTA.HeaderText = "Emp."
        Me.CD_EMPRESA_NOTA.Name = "CD_EMPRESA_NOTA"
        Me.CD_EMPRESA_NOTA.Width = 40
        '
        'CD_FILIAL_NOTA
        '
        Me.CD_FILIAL_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_NOTA.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle58.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_NOTA.DefaultCellStyle = DataGridViewCellStyle58
        Me.CD_FILIAL_NOTA.HeaderText = "Filial"
        Me.CD_FILIAL_NOTA.Name = "CD_FILIAL_NOTA"
        Me.CD_FILIAL_NOTA.Width = 40
        '
        'CD_NOTA
        '
        Me.CD_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NOTA.DataPropertyName = "CD_NOTA"
        DataGridViewCellStyle59.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_NOTA.DefaultCellStyle = DataGridViewCellStyle59
        Me.CD_NOTA.HeaderText = "Lanc."
        Me.CD_NOTA.Name = "CD_NOTA"
        Me.CD_NOTA.Width = 66
        '
        'NR_DOCUMENTO_NOTA
        '
        Me.NR_DOCUMENTO_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO_NOTA.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle60.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_DOCUMENTO_NOTA.DefaultCellStyle = DataGridViewCellStyle60
        Me.NR_DOCUMENTO_NOTA.HeaderText = "Documento"
        Me.NR_DOCUMENTO_NOTA.Name = "NR_DOCUMENTO_NOTA"
        Me.NR_DOCUMENTO_NOTA.Width = 75
        '
        'DT_EMISSAO_NOTA
        '
        Me.DT_EMISSAO_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_NOTA.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle61.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO_NOTA.DefaultCellStyle = DataGridViewCellStyle61
        Me.DT_EMISSAO_NOTA.HeaderText = "Emissão"
        Me.DT_EMISSAO_NOTA.Name = "DT_EMISSAO_NOTA"
        Me.DT_EMISSAO_NOTA.Width = 75
        '
        'DT_DISTRATO_NOTA
        '
        Me.DT_DISTRATO_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_DISTRATO_NOTA.DataPropertyName = "DT_DISTRATO"
        DataGridViewCellStyle62.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_DISTRATO_NOTA.DefaultCellStyle = DataGridViewCellStyle62
        Me.DT_DISTRATO_NOTA.HeaderText = "Dt. Distrato"
        Me.DT_DISTRATO_NOTA.Name = "DT_DISTRATO_NOTA"
        Me.DT_DISTRATO_NOTA.Width = 95
        '
        'DS_STATUS_NOTA
        '
        Me.DS_STATUS_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_NOTA.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_NOTA.HeaderText = "Status"
        Me.DS_STATUS_NOTA.Name = "DS_STATUS_NOTA"
        Me.DS_STATUS_NOTA.Width = 150
        '
        'DS_TIPO_DOCUMENTO_NOTA
        '
        Me.DS_TIPO_DOCUMENTO_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TIPO_DOCUMENTO_NOTA.DataPropertyName = "DS_TIPODOCUMENTO"
        Me.DS_TIPO_DOCUMENTO_NOTA.HeaderText = "Tipo Documento"
        Me.DS_TIPO_DOCUMENTO_NOTA.Name = "DS_TIPO_DOCUMENTO_NOTA"
        Me.DS_TIPO_DOCUMENTO_NOTA.Width = 138
        '
        'DS_CARTEIRA_NOTA
        '
        Me.DS_CARTEIRA_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_NOTA.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA_NOTA.HeaderText = "Carteira"
        Me.DS_CARTEIRA_NOTA.Name = "DS_CARTEIRA_NOTA"
        Me.DS_CARTEIRA_NOTA.Width = 138
        '
        'DS_FORMA_PAGAMENTO_NOTA
        '
        Me.DS_FORMA_PAGAMENTO_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO_NOTA.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO_NOTA.HeaderText = "Forma Pagamento"
        Me.DS_FORMA_PAGAMENTO_NOTA.Name = "DS_FORMA_PAGAMENTO_NOTA"
        Me.DS_FORMA_PAGAMENTO_NOTA.Width = 150
        '
        'VL_TOTAL_NOTA
        '
        Me.VL_TOTAL_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_NOTA.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle63.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_NOTA.DefaultCellStyle = DataGridViewCellStyle63
        Me.VL_TOTAL_NOTA.HeaderText = "Valor Nota"
        Me.VL_TOTAL_NOTA.Name = "VL_TOTAL_NOTA"
        Me.VL_TOTAL_NOTA.Width = 120
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.dgv_Total_NotasEmitidas)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(3, 409)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1430, 37)
        Me.Panel4.TabIndex = 109
        '
        'dgv_Total_NotasEmitidas
        '
        Me.dgv_Total_NotasEmitidas.AllowUserToAddRows = False
        Me.dgv_Total_NotasEmitidas.AllowUserToDeleteRows = False
        Me.dgv_Total_NotasEmitidas.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Total_NotasEmitidas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Total_NotasEmitidas.ColumnHeadersVisible = False
        Me.dgv_Total_NotasEmitidas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn136, Me.DataGridViewTextBoxColumn137, Me.DataGridViewTextBoxColumn138, Me.DataGridViewTextBoxColumn139, Me.DataGridViewTextBoxColumn140, Me.DataGridViewTextBoxColumn141, Me.DataGridViewTextBoxColumn142, Me.DataGridViewTextBoxColumn143, Me.DataGridViewTextBoxColumn144, Me.DataGridViewTextBoxColumn145})
        Me.dgv_Total_NotasEmitidas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Total_NotasEmitidas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Total_NotasEmitidas.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Total_NotasEmitidas.Name = "dgv_Total_NotasEmitidas"
        DataGridViewCellStyle64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Total_NotasEmitidas.RowsDefaultCellStyle = DataGridViewCellStyle64
        Me.dgv_Total_NotasEmitidas.RowTemplate.Height = 16
        Me.dgv_Total_NotasEmitidas.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgv_Total_NotasEmitidas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Total_NotasEmitidas.Size = New System.Drawing.Size(1430, 37)
        Me.dgv_Total_NotasEmitidas.TabIndex = 111
        '
        'DataGridViewTextBoxColumn136
        '
        Me.DataGridViewTextBoxColumn136.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn136.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle65.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn136.DefaultCellStyle = DataGridViewCellStyle65
        Me.DataGridViewTextBoxColumn136.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn136.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn136.Name = "DataGridViewTextBoxColumn136"
        Me.DataGridViewTextBoxColumn136.Width = 40
        '
        'DataGridViewTextBoxColumn137
        '
        Me.DataGridViewTextBoxColumn137.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn137.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle66.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn137.DefaultCellStyle = DataGridViewCellStyle66
        Me.DataGridViewTextBoxColumn137.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn137.Name = "DataGridViewTextBoxColumn137"
        Me.DataGridViewTextBoxColumn137.Width = 40
        '
        'DataGridViewTextBoxColumn138
        '
        Me.DataGridViewTextBoxColumn138.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn138.DataPropertyName = "CD_NOTA"
        DataGridViewCellStyle67.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn138.DefaultCellStyle = DataGridViewCellStyle67
        Me.DataGridViewTextBoxColumn138.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn138.Name = "DataGridViewTextBoxColumn138"
        Me.DataGridViewTextBoxColumn138.Width = 66
        '
        'DataGridViewTextBoxColumn139
        '
        Me.DataGridViewTextBoxColumn139.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn139.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle68.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn139.DefaultCellStyle = DataGridViewCellStyle68
        Me.DataGridViewTextBoxColumn139.HeaderText = "Documento"
        Me.DataGridViewTextBoxColumn139.Name = "DataGridViewTextBoxColumn139"
        Me.DataGridViewTextBoxColumn139.Width = 75
        '
        'DataGridViewTextBoxColumn140
        '
        Me.DataGridViewTextBoxColumn140.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn140.DataPropertyName = "DT_EMISSAO"
        Me.DataGridViewTextBoxColumn140.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn140.Name = "DataGridViewTextBoxColumn140"
        Me.DataGridViewTextBoxColumn140.Width = 75
        '
        'DataGridViewTextBoxColumn141
        '
        Me.DataGridViewTextBoxColumn141.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn141.DataPropertyName = "DS_STATUS"
        Me.DataGridViewTextBoxColumn141.HeaderText = "Status"
        Me.DataGridViewTextBoxColumn141.Name = "DataGridViewTextBoxColumn141"
        Me.DataGridViewTextBoxColumn141.Width = 150
        '
        'DataGridViewTextBoxColumn142
        '
        Me.DataGridViewTextBoxColumn142.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn142.DataPropertyName = "DS_TIPODOCUMENTO"
        Me.DataGridViewTextBoxColumn142.HeaderText = "Tipo Documento"
        Me.DataGridViewTextBoxColumn142.Name = "DataGridViewTextBoxColumn142"
        Me.DataGridViewTextBoxColumn142.Width = 138
        '
        'DataGridViewTextBoxColumn143
        '
        Me.DataGridViewTextBoxColumn143.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn143.DataPropertyName = "DS_CARTEIRA"
        Me.DataGridViewTextBoxColumn143.HeaderText = "Carteira"
        Me.DataGridViewTextBoxColumn143.Name = "DataGridViewTextBoxColumn143"
        Me.DataGridViewTextBoxColumn143.Width = 138
        '
        'DataGridViewTextBoxColumn144
        '
        Me.DataGridViewTextBoxColumn144.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn144.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DataGridViewTextBoxColumn144.HeaderText = "Forma Pagamento"
        Me.DataGridViewTextBoxColumn144.Name = "DataGridViewTextBoxColumn144"
        Me.DataGridViewTextBoxColumn144.Width = 150
        '
        'DataGridViewTextBoxColumn145
        '
        Me.DataGridViewTextBoxColumn145.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn145.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle69.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn145.DefaultCellStyle = DataGridViewCellStyle69
        Me.DataGridViewTextBoxColumn145.HeaderText = "Valor Nota"
        Me.DataGridViewTextBoxColumn145.Name = "DataGridViewTextBoxColumn145"
        Me.DataGridViewTextBoxColumn145.Width = 120
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.pnl_Orcamentos)
        Me.TabPage3.Controls.Add(Me.tab_Orcamentos_Detalhes)
        Me.TabPage3.Controls.Add(Me.Panel5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1436, 449)
        Me.TabPage3.TabIndex = 5
        Me.TabPage3.Text = "Orçamentos"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnl_Orcamentos
        '
        Me.pnl_Orcamentos.Controls.Add(Me.dgv_Orcamentos)
        Me.pnl_Orcamentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Orcamentos.Location = New System.Drawing.Point(3, 3)
        Me.pnl_Orcamentos.Name = "pnl_Orcamentos"
        Me.pnl_Orcamentos.Size = New System.Drawing.Size(1430, 193)
        Me.pnl_Orcamentos.TabIndex = 113
        '
        'dgv_Orcamentos
        '
        Me.dgv_Orcamentos.AllowUserToAddRows = False
        Me.dgv_Orcamentos.AllowUserToDeleteRows = False
        Me.dgv_Orcamentos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Orcamentos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Orcamentos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Orcamentos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.btnSelecionarOrcamento, Me.DataGridViewTextBoxColumn29, Me.DataGridViewTextBoxColumn30, Me.CD_ORCAMENTO, Me.DataGridViewTextBoxColumn32, Me.DataGridViewTextBoxColumn33, Me.DataGridViewTextBoxColumn34, Me.DataGridViewTextBoxColumn35, Me.DataGridViewTextBoxColumn37, Me.DataGridViewTextBoxColumn38, Me.DataGridViewTextBoxColumn39, Me.VL_TOTAL})
        Me.dgv_Orcamentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Orcamentos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Orcamentos.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Orcamentos.Name = "dgv_Orcamentos"
        DataGridViewCellStyle70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Orcamentos.RowsDefaultCellStyle = DataGridViewCellStyle70
        Me.dgv_Orcamentos.RowTemplate.Height = 16
        Me.dgv_Orcamentos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Orcamentos.Size = New System.Drawing.Size(1430, 193)
        Me.dgv_Orcamentos.TabIndex = 112
        '
        'btnSelecionarOrcamento
        '
        Me.btnSelecionarOrcamento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.btnSelecionarOrcamento.HeaderText = "Selecionar"
        Me.btnSelecionarOrcamento.Name = "btnSelecionarOrcamento"
        Me.btnSelecionarOrcamento.Width = 75
        '
        'DataGridViewTextBoxColumn29
        '
        Me.DataGridViewTextBoxColumn29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn29.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle71.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn29.DefaultCellStyle = DataGridViewCellStyle71
        Me.DataGridViewTextBoxColumn29.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn29.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        Me.DataGridViewTextBoxColumn29.Width = 40
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn30.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle72.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn30.DefaultCellStyle = DataGridViewCellStyle72
        Me.DataGridViewTextBoxColumn30.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.Width = 40
        '
        'CD_ORCAMENTO
        '
        Me.CD_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORCAMENTO.DataPropertyName = "CD_ORCAMENTO"
        DataGridViewCellStyle73.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle73
        Me.CD_ORCAMENTO.HeaderText = "Lanc."
        Me.CD_ORCAMENTO.Name = "CD_ORCAMENTO"
        Me.CD_ORCAMENTO.Width = 66
        '
        'DataGridViewTextBoxColumn32
        '
        Me.DataGridViewTextBoxColumn32.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn32.DataPropertyName = "DT_EMISSAO"
        Me.DataGridViewTextBoxColumn32.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        Me.DataGridViewTextBoxColumn32.Width = 75
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn33.DataPropertyName = "DS_STATUS"
        Me.DataGridViewTextBoxColumn33.HeaderText = "Status"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.Width = 65
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn34.DataPropertyName = "DS_STATUS_SITUACAO"
        Me.DataGridViewTextBoxColumn34.HeaderText = "Situação"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.Width = 150
        '
        'DataGridViewTextBoxColumn35
        '
        Me.DataGridViewTextBoxColumn35.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn35.DataPropertyName = "DS_VENDEDOR"
        Me.DataGridViewTextBoxColumn35.HeaderText = "Vendedor"
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        '
        'DataGridViewTextBoxColumn37
        '
        Me.DataGridViewTextBoxColumn37.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn37.DataPropertyName = "DS_PRAZO_ENTREGA"
        Me.DataGridViewTextBoxColumn37.HeaderText = "Prazo Entrega"
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        Me.DataGridViewTextBoxColumn37.Width = 125
        '
        'DataGridViewTextBoxColumn38
        '
        Me.DataGridViewTextBoxColumn38.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn38.DataPropertyName = "DS_CARTEIRA"
        Me.DataGridViewTextBoxColumn38.HeaderText = "Carteira"
        Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
        Me.DataGridViewTextBoxColumn38.Width = 85
        '
        'DataGridViewTextBoxColumn39
        '
        Me.DataGridViewTextBoxColumn39.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn39.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DataGridViewTextBoxColumn39.HeaderText = "Forma Pagamento"
        Me.DataGridViewTextBoxColumn39.Name = "DataGridViewTextBoxColumn39"
        Me.DataGridViewTextBoxColumn39.Width = 150
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle74.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle74
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.Width = 125
        '
        'tab_Orcamentos_Detalhes
        '
        Me.tab_Orcamentos_Detalhes.Controls.Add(Me.tab_Orcamentos_Detalhes_Produtos)
        Me.tab_Orcamentos_Detalhes.Controls.Add(Me.tab_Orcamentos_Detalhes_Servicos)
        Me.tab_Orcamentos_Detalhes.Controls.Add(Me.tab_Orcamentos_Detalhes_Parcelas)
        Me.tab_Orcamentos_Detalhes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Orcamentos_Detalhes.Location = New System.Drawing.Point(3, 196)
        Me.tab_Orcamentos_Detalhes.Name = "tab_Orcamentos_Detalhes"
        Me.tab_Orcamentos_Detalhes.SelectedIndex = 0
        Me.tab_Orcamentos_Detalhes.Size = New System.Drawing.Size(1430, 213)
        Me.tab_Orcamentos_Detalhes.TabIndex = 112
        '
        'tab_Orcamentos_Detalhes_Produtos
        '
        Me.tab_Orcamentos_Detalhes_Produtos.Controls.Add(Me.dgv_Orcamentos_Detalhamento_Produtos)
        Me.tab_Orcamentos_Detalhes_Produtos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Orcamentos_Detalhes_Produtos.Name = "tab_Orcamentos_Detalhes_Produtos"
        Me.tab_Orcamentos_Detalhes_Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Orcamentos_Detalhes_Produtos.Size = New System.Drawing.Size(1422, 187)
        Me.tab_Orcamentos_Detalhes_Produtos.TabIndex = 1
        Me.tab_Orcamentos_Detalhes_Produtos.Text = "Produtos"
        Me.tab_Orcamentos_Detalhes_Produtos.UseVisualStyleBackColor = True
        '
        'dgv_Orcamentos_Detalhamento_Produtos
        '
        Me.dgv_Orcamentos_Detalhamento_Produtos.AllowUserToAddRows = False
        Me.dgv_Orcamentos_Detalhamento_Produtos.AllowUserToDeleteRows = False
        Me.dgv_Orcamentos_Detalhamento_Produtos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Orcamentos_Detalhamento_Produtos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Orcamentos_Detalhamento_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ORC_DET_PROD_CD_ORCAMENTO, Me.ORC_DET_PROD_CD_MATERIAL, Me.ORC_DET_PROD_CD_IDENTIFICACAO, Me.ORC_DET_PROD_DS_MATERIAL, Me.ORC_DET_PROD_DS_UNIDADE, Me.ORC_DET_PROD_NR_QUANTIDADE, Me.ORC_DET_PROD_VL_UNITARIO, Me.ORC_DET_PROD_VL_DESCONTO, Me.ORC_DET_PROD_VL_TOTAL})
        Me.dgv_Orcamentos_Detalhamento_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Orcamentos_Detalhamento_Produtos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Orcamentos_Detalhamento_Produtos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Orcamentos_Detalhamento_Produtos.Name = "dgv_Orcamentos_Detalhamento_Produtos"
        DataGridViewCellStyle75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Orcamentos_Detalhamento_Produtos.RowsDefaultCellStyle = DataGridViewCellStyle75
        Me.dgv_Orcamentos_Detalhamento_Produtos.RowTemplate.Height = 16
        Me.dgv_Orcamentos_Detalhamento_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Orcamentos_Detalhamento_Produtos.Size = New System.Drawing.Size(1416, 181)
        Me.dgv_Orcamentos_Detalhamento_Produtos.TabIndex = 28
        '
        'ORC_DET_PROD_CD_ORCAMENTO
        '
        Me.ORC_DET_PROD_CD_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_PROD_CD_ORCAMENTO.DataPropertyName = "CD_ORCAMENTO"
        DataGridViewCellStyle76.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ORC_DET_PROD_CD_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle76
        Me.ORC_DET_PROD_CD_ORCAMENTO.HeaderText = "Lanc."
        Me.ORC_DET_PROD_CD_ORCAMENTO.Name = "ORC_DET_PROD_CD_ORCAMENTO"
        '
        'ORC_DET_PROD_CD_MATERIAL
        '
        Me.ORC_DET_PROD_CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_PROD_CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle77.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ORC_DET_PROD_CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle77
        Me.ORC_DET_PROD_CD_MATERIAL.HeaderText = "Cód."
        Me.ORC_DET_PROD_CD_MATERIAL.Name = "ORC_DET_PROD_CD_MATERIAL"
        Me.ORC_DET_PROD_CD_MATERIAL.Width = 75
        '
        'ORC_DET_PROD_CD_IDENTIFICACAO
        '
        Me.ORC_DET_PROD_CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_PROD_CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        DataGridViewCellStyle78.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ORC_DET_PROD_CD_IDENTIFICACAO.DefaultCellStyle = DataGridViewCellStyle78
        Me.ORC_DET_PROD_CD_IDENTIFICACAO.HeaderText = "Cód. Identific."
        Me.ORC_DET_PROD_CD_IDENTIFICACAO.Name = "ORC_DET_PROD_CD_IDENTIFICACAO"
        Me.ORC_DET_PROD_CD_IDENTIFICACAO.Width = 115
        '
        'ORC_DET_PROD_DS_MATERIAL
        '
        Me.ORC_DET_PROD_DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ORC_DET_PROD_DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle79.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ORC_DET_PROD_DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle79
    End Sub

End Class
