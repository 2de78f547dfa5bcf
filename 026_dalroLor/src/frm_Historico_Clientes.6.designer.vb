Partial Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado utilizando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim DataGridViewCellStyle98 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle99 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle100 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle101 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle102 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle103 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle104 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle105 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle106 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle107 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle108 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle109 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle110 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle111 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle112 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle113 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle114 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle115 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle116 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle117 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle118 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle119 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle120 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle121 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle122 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle123 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle124 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle125 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle126 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle127 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle128 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle129 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle130 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle131 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle132 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle133 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle134 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle135 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle136 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle137 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle138 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv_Faturamento_Servicos.AllowUserToDeleteRows = False
        Me.dgv_Faturamento_Servicos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Faturamento_Servicos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Faturamento_Servicos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Faturamento_Servicos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.DT_EMISSAO_LANCAMENTO_SERVICOS, Me.CD_SERVICO_LANCAMENTO_SERVICOS, Me.DS_SERVICO_LANCAMENTO_SERVICOS, Me.VL_UNITARIO_LANCAMENTO_SERVICOS, Me.VL_TOTAL_LANCAMENTO_SERVICOS})
        Me.dgv_Faturamento_Servicos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Faturamento_Servicos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Faturamento_Servicos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Faturamento_Servicos.Name = "dgv_Faturamento_Servicos"
        DataGridViewCellStyle98.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Faturamento_Servicos.RowsDefaultCellStyle = DataGridViewCellStyle98
        Me.dgv_Faturamento_Servicos.RowTemplate.Height = 16
        Me.dgv_Faturamento_Servicos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Faturamento_Servicos.Size = New System.Drawing.Size(1416, 411)
        Me.dgv_Faturamento_Servicos.TabIndex = 27
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column1.DataPropertyName = "CD_LANCAMENTO"
        Me.Column1.HeaderText = "Lanc."
        Me.Column1.Name = "Column1"
        '
        'DT_EMISSAO_LANCAMENTO_SERVICOS
        '
        Me.DT_EMISSAO_LANCAMENTO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_LANCAMENTO_SERVICOS.DataPropertyName = "DT_EMISSAO"
        Me.DT_EMISSAO_LANCAMENTO_SERVICOS.HeaderText = "Dt. Emissão"
        Me.DT_EMISSAO_LANCAMENTO_SERVICOS.Name = "DT_EMISSAO_LANCAMENTO_SERVICOS"
        '
        'CD_SERVICO_LANCAMENTO_SERVICOS
        '
        Me.CD_SERVICO_LANCAMENTO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO_LANCAMENTO_SERVICOS.DataPropertyName = "CD_SERVICO"
        Me.CD_SERVICO_LANCAMENTO_SERVICOS.HeaderText = "Cód."
        Me.CD_SERVICO_LANCAMENTO_SERVICOS.Name = "CD_SERVICO_LANCAMENTO_SERVICOS"
        Me.CD_SERVICO_LANCAMENTO_SERVICOS.Width = 75
        '
        'DS_SERVICO_LANCAMENTO_SERVICOS
        '
        Me.DS_SERVICO_LANCAMENTO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_SERVICO_LANCAMENTO_SERVICOS.DataPropertyName = "DS_SERVICO"
        Me.DS_SERVICO_LANCAMENTO_SERVICOS.HeaderText = "Serviço"
        Me.DS_SERVICO_LANCAMENTO_SERVICOS.Name = "DS_SERVICO_LANCAMENTO_SERVICOS"
        '
        'VL_UNITARIO_LANCAMENTO_SERVICOS
        '
        Me.VL_UNITARIO_LANCAMENTO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_LANCAMENTO_SERVICOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle99.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_LANCAMENTO_SERVICOS.DefaultCellStyle = DataGridViewCellStyle99
        Me.VL_UNITARIO_LANCAMENTO_SERVICOS.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_LANCAMENTO_SERVICOS.Name = "VL_UNITARIO_LANCAMENTO_SERVICOS"
        '
        'VL_TOTAL_LANCAMENTO_SERVICOS
        '
        Me.VL_TOTAL_LANCAMENTO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_LANCAMENTO_SERVICOS.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle100.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle100.Format = "N2"
        DataGridViewCellStyle100.NullValue = Nothing
        Me.VL_TOTAL_LANCAMENTO_SERVICOS.DefaultCellStyle = DataGridViewCellStyle100
        Me.VL_TOTAL_LANCAMENTO_SERVICOS.HeaderText = "Valor Total"
        Me.VL_TOTAL_LANCAMENTO_SERVICOS.Name = "VL_TOTAL_LANCAMENTO_SERVICOS"
        Me.VL_TOTAL_LANCAMENTO_SERVICOS.Width = 200
        '
        'tab_Notas_Emitidas_Servicos
        '
        Me.tab_Notas_Emitidas_Servicos.Controls.Add(Me.dgv_NotasEmitidas_Servicos)
        Me.tab_Notas_Emitidas_Servicos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Notas_Emitidas_Servicos.Name = "tab_Notas_Emitidas_Servicos"
        Me.tab_Notas_Emitidas_Servicos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Notas_Emitidas_Servicos.Size = New System.Drawing.Size(1422, 417)
        Me.tab_Notas_Emitidas_Servicos.TabIndex = 1
        Me.tab_Notas_Emitidas_Servicos.Text = "Outras Notas"
        Me.tab_Notas_Emitidas_Servicos.UseVisualStyleBackColor = True
        '
        'dgv_NotasEmitidas_Servicos
        '
        Me.dgv_NotasEmitidas_Servicos.AllowUserToAddRows = False
        Me.dgv_NotasEmitidas_Servicos.AllowUserToDeleteRows = False
        Me.dgv_NotasEmitidas_Servicos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_NotasEmitidas_Servicos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_NotasEmitidas_Servicos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_NotasEmitidas_Servicos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_NOTA_SERVICOS, Me.CD_SERVICO_NOTA_SERVICOS, Me.DS_SERVICO_NOTA_SERVICOS, Me.VL_UNITARIO_NOTA_SERVICOS, Me.VL_TOTAL_NOTA_SERVICOS})
        Me.dgv_NotasEmitidas_Servicos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_NotasEmitidas_Servicos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_NotasEmitidas_Servicos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_NotasEmitidas_Servicos.Name = "dgv_NotasEmitidas_Servicos"
        DataGridViewCellStyle101.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_NotasEmitidas_Servicos.RowsDefaultCellStyle = DataGridViewCellStyle101
        Me.dgv_NotasEmitidas_Servicos.RowTemplate.Height = 16
        Me.dgv_NotasEmitidas_Servicos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_NotasEmitidas_Servicos.Size = New System.Drawing.Size(1416, 411)
        Me.dgv_NotasEmitidas_Servicos.TabIndex = 28
        '
        'CD_NOTA_SERVICOS
        '
        Me.CD_NOTA_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NOTA_SERVICOS.DataPropertyName = "CD_NOTA"
        Me.CD_NOTA_SERVICOS.HeaderText = "Lanc."
        Me.CD_NOTA_SERVICOS.Name = "CD_NOTA_SERVICOS"
        '
        'CD_SERVICO_NOTA_SERVICOS
        '
        Me.CD_SERVICO_NOTA_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO_NOTA_SERVICOS.DataPropertyName = "CD_SERVICO"
        Me.CD_SERVICO_NOTA_SERVICOS.HeaderText = "Cód."
        Me.CD_SERVICO_NOTA_SERVICOS.Name = "CD_SERVICO_NOTA_SERVICOS"
        Me.CD_SERVICO_NOTA_SERVICOS.Width = 75
        '
        'DS_SERVICO_NOTA_SERVICOS
        '
        Me.DS_SERVICO_NOTA_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_SERVICO_NOTA_SERVICOS.DataPropertyName = "DS_SERVICO"
        Me.DS_SERVICO_NOTA_SERVICOS.HeaderText = "Serviço"
        Me.DS_SERVICO_NOTA_SERVICOS.Name = "DS_SERVICO_NOTA_SERVICOS"
        '
        'VL_UNITARIO_NOTA_SERVICOS
        '
        Me.VL_UNITARIO_NOTA_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_NOTA_SERVICOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle102.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_NOTA_SERVICOS.DefaultCellStyle = DataGridViewCellStyle102
        Me.VL_UNITARIO_NOTA_SERVICOS.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_NOTA_SERVICOS.Name = "VL_UNITARIO_NOTA_SERVICOS"
        '
        'VL_TOTAL_NOTA_SERVICOS
        '
        Me.VL_TOTAL_NOTA_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_NOTA_SERVICOS.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle103.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle103.Format = "N2"
        DataGridViewCellStyle103.NullValue = Nothing
        Me.VL_TOTAL_NOTA_SERVICOS.DefaultCellStyle = DataGridViewCellStyle103
        Me.VL_TOTAL_NOTA_SERVICOS.HeaderText = "Valor Total"
        Me.VL_TOTAL_NOTA_SERVICOS.Name = "VL_TOTAL_NOTA_SERVICOS"
        Me.VL_TOTAL_NOTA_SERVICOS.Width = 200
        '
        'tab_Requisicao_Servicos
        '
        Me.tab_Requisicao_Servicos.Controls.Add(Me.dgv_Requisicao_Servicos)
        Me.tab_Requisicao_Servicos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Requisicao_Servicos.Name = "tab_Requisicao_Servicos"
        Me.tab_Requisicao_Servicos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Requisicao_Servicos.Size = New System.Drawing.Size(1422, 417)
        Me.tab_Requisicao_Servicos.TabIndex = 2
        Me.tab_Requisicao_Servicos.Text = "Requisição"
        Me.tab_Requisicao_Servicos.UseVisualStyleBackColor = True
        '
        'dgv_Requisicao_Servicos
        '
        Me.dgv_Requisicao_Servicos.AllowUserToAddRows = False
        Me.dgv_Requisicao_Servicos.AllowUserToDeleteRows = False
        Me.dgv_Requisicao_Servicos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Requisicao_Servicos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Requisicao_Servicos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Requisicao_Servicos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_REQUISICAO_SERVICOS, Me.CD_SERVICO_REQUISICAO_SERVICOS, Me.DataGridViewTextBoxColumn70, Me.VL_UNITARIO_REQUISICAO_SERVICOS, Me.VL_TOTAL_REQUISICAO_SERVICOS})
        Me.dgv_Requisicao_Servicos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Requisicao_Servicos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Requisicao_Servicos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Requisicao_Servicos.Name = "dgv_Requisicao_Servicos"
        DataGridViewCellStyle104.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Requisicao_Servicos.RowsDefaultCellStyle = DataGridViewCellStyle104
        Me.dgv_Requisicao_Servicos.RowTemplate.Height = 16
        Me.dgv_Requisicao_Servicos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Requisicao_Servicos.Size = New System.Drawing.Size(1416, 411)
        Me.dgv_Requisicao_Servicos.TabIndex = 28
        '
        'CD_REQUISICAO_SERVICOS
        '
        Me.CD_REQUISICAO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_REQUISICAO_SERVICOS.DataPropertyName = "CD_REQUISICAO"
        Me.CD_REQUISICAO_SERVICOS.HeaderText = "Lanc."
        Me.CD_REQUISICAO_SERVICOS.Name = "CD_REQUISICAO_SERVICOS"
        '
        'CD_SERVICO_REQUISICAO_SERVICOS
        '
        Me.CD_SERVICO_REQUISICAO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO_REQUISICAO_SERVICOS.DataPropertyName = "CD_SERVICO"
        Me.CD_SERVICO_REQUISICAO_SERVICOS.HeaderText = "Cód."
        Me.CD_SERVICO_REQUISICAO_SERVICOS.Name = "CD_SERVICO_REQUISICAO_SERVICOS"
        Me.CD_SERVICO_REQUISICAO_SERVICOS.Width = 75
        '
        'DataGridViewTextBoxColumn70
        '
        Me.DataGridViewTextBoxColumn70.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn70.DataPropertyName = "DS_SERVICO"
        Me.DataGridViewTextBoxColumn70.HeaderText = "Serviço"
        Me.DataGridViewTextBoxColumn70.Name = "DataGridViewTextBoxColumn70"
        '
        'VL_UNITARIO_REQUISICAO_SERVICOS
        '
        Me.VL_UNITARIO_REQUISICAO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_REQUISICAO_SERVICOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle105.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_REQUISICAO_SERVICOS.DefaultCellStyle = DataGridViewCellStyle105
        Me.VL_UNITARIO_REQUISICAO_SERVICOS.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_REQUISICAO_SERVICOS.Name = "VL_UNITARIO_REQUISICAO_SERVICOS"
        '
        'VL_TOTAL_REQUISICAO_SERVICOS
        '
        Me.VL_TOTAL_REQUISICAO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_REQUISICAO_SERVICOS.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle106.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle106.Format = "N2"
        DataGridViewCellStyle106.NullValue = Nothing
        Me.VL_TOTAL_REQUISICAO_SERVICOS.DefaultCellStyle = DataGridViewCellStyle106
        Me.VL_TOTAL_REQUISICAO_SERVICOS.HeaderText = "Valor Total"
        Me.VL_TOTAL_REQUISICAO_SERVICOS.Name = "VL_TOTAL_REQUISICAO_SERVICOS"
        Me.VL_TOTAL_REQUISICAO_SERVICOS.Width = 200
        '
        'tab_Orcamentos_Servicos
        '
        Me.tab_Orcamentos_Servicos.Controls.Add(Me.dgv_Orcamentos_Servicos)
        Me.tab_Orcamentos_Servicos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Orcamentos_Servicos.Name = "tab_Orcamentos_Servicos"
        Me.tab_Orcamentos_Servicos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Orcamentos_Servicos.Size = New System.Drawing.Size(1422, 417)
        Me.tab_Orcamentos_Servicos.TabIndex = 3
        Me.tab_Orcamentos_Servicos.Text = "Orçamentos"
        Me.tab_Orcamentos_Servicos.UseVisualStyleBackColor = True
        '
        'dgv_Orcamentos_Servicos
        '
        Me.dgv_Orcamentos_Servicos.AllowUserToAddRows = False
        Me.dgv_Orcamentos_Servicos.AllowUserToDeleteRows = False
        Me.dgv_Orcamentos_Servicos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Orcamentos_Servicos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Orcamentos_Servicos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Orcamentos_Servicos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORCAMENTO_SERVICOS, Me.CD_SERVICO_ORCAMENTO_SERVICOS, Me.DS_SERVICO_ORCAMENTO_SERVICOS, Me.VL_UNITARIO_ORCAMENTO_SERVICOS, Me.VL_TOTAL_ORCAMENTO_SERVICOS})
        Me.dgv_Orcamentos_Servicos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Orcamentos_Servicos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Orcamentos_Servicos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Orcamentos_Servicos.Name = "dgv_Orcamentos_Servicos"
        DataGridViewCellStyle107.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Orcamentos_Servicos.RowsDefaultCellStyle = DataGridViewCellStyle107
        Me.dgv_Orcamentos_Servicos.RowTemplate.Height = 16
        Me.dgv_Orcamentos_Servicos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Orcamentos_Servicos.Size = New System.Drawing.Size(1416, 411)
        Me.dgv_Orcamentos_Servicos.TabIndex = 28
        '
        'CD_ORCAMENTO_SERVICOS
        '
        Me.CD_ORCAMENTO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORCAMENTO_SERVICOS.DataPropertyName = "CD_ORCAMENTO"
        Me.CD_ORCAMENTO_SERVICOS.HeaderText = "Lanc."
        Me.CD_ORCAMENTO_SERVICOS.Name = "CD_ORCAMENTO_SERVICOS"
        '
        'CD_SERVICO_ORCAMENTO_SERVICOS
        '
        Me.CD_SERVICO_ORCAMENTO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO_ORCAMENTO_SERVICOS.DataPropertyName = "CD_SERVICO"
        Me.CD_SERVICO_ORCAMENTO_SERVICOS.HeaderText = "Cód."
        Me.CD_SERVICO_ORCAMENTO_SERVICOS.Name = "CD_SERVICO_ORCAMENTO_SERVICOS"
        Me.CD_SERVICO_ORCAMENTO_SERVICOS.Width = 75
        '
        'DS_SERVICO_ORCAMENTO_SERVICOS
        '
        Me.DS_SERVICO_ORCAMENTO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_SERVICO_ORCAMENTO_SERVICOS.DataPropertyName = "DS_SERVICO"
        Me.DS_SERVICO_ORCAMENTO_SERVICOS.HeaderText = "Serviço"
        Me.DS_SERVICO_ORCAMENTO_SERVICOS.Name = "DS_SERVICO_ORCAMENTO_SERVICOS"
        '
        'VL_UNITARIO_ORCAMENTO_SERVICOS
        '
        Me.VL_UNITARIO_ORCAMENTO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_ORCAMENTO_SERVICOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle108.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_ORCAMENTO_SERVICOS.DefaultCellStyle = DataGridViewCellStyle108
        Me.VL_UNITARIO_ORCAMENTO_SERVICOS.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_ORCAMENTO_SERVICOS.Name = "VL_UNITARIO_ORCAMENTO_SERVICOS"
        '
        'VL_TOTAL_ORCAMENTO_SERVICOS
        '
        Me.VL_TOTAL_ORCAMENTO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_ORCAMENTO_SERVICOS.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle109.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle109.Format = "N2"
        DataGridViewCellStyle109.NullValue = Nothing
        Me.VL_TOTAL_ORCAMENTO_SERVICOS.DefaultCellStyle = DataGridViewCellStyle109
        Me.VL_TOTAL_ORCAMENTO_SERVICOS.HeaderText = "Valor Total"
        Me.VL_TOTAL_ORCAMENTO_SERVICOS.Name = "VL_TOTAL_ORCAMENTO_SERVICOS"
        Me.VL_TOTAL_ORCAMENTO_SERVICOS.Width = 200
        '
        'tab_Ordem_Servico_Servicos
        '
        Me.tab_Ordem_Servico_Servicos.Controls.Add(Me.dgv_Ordem_Servico_Servicos)
        Me.tab_Ordem_Servico_Servicos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Ordem_Servico_Servicos.Name = "tab_Ordem_Servico_Servicos"
        Me.tab_Ordem_Servico_Servicos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Ordem_Servico_Servicos.Size = New System.Drawing.Size(1422, 417)
        Me.tab_Ordem_Servico_Servicos.TabIndex = 4
        Me.tab_Ordem_Servico_Servicos.Text = "Ordem de Serviço"
        Me.tab_Ordem_Servico_Servicos.UseVisualStyleBackColor = True
        '
        'dgv_Ordem_Servico_Servicos
        '
        Me.dgv_Ordem_Servico_Servicos.AllowUserToAddRows = False
        Me.dgv_Ordem_Servico_Servicos.AllowUserToDeleteRows = False
        Me.dgv_Ordem_Servico_Servicos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Ordem_Servico_Servicos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Ordem_Servico_Servicos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Ordem_Servico_Servicos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORDEM_OS_SERVICOS, Me.CD_SERVICO_OS_SERVICOS, Me.DS_SERVICO_OS_SERVICOS, Me.CD_TECNICO_OS_SERVICOS, Me.DS_TECNICO_OS_SERVICOS, Me.DS_LISTA_SERVICO, Me.CD_EQUIPMAMENTO_OS_SERVICOS, Me.DS_EQUIPMAMENTO_OS_SERVICOS, Me.VL_UNITARIO_OS_SERVICOS, Me.VL_TOTAL_OS_SERVICOS})
        Me.dgv_Ordem_Servico_Servicos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Ordem_Servico_Servicos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Ordem_Servico_Servicos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Ordem_Servico_Servicos.Name = "dgv_Ordem_Servico_Servicos"
        DataGridViewCellStyle110.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Ordem_Servico_Servicos.RowsDefaultCellStyle = DataGridViewCellStyle110
        Me.dgv_Ordem_Servico_Servicos.RowTemplate.Height = 16
        Me.dgv_Ordem_Servico_Servicos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Ordem_Servico_Servicos.Size = New System.Drawing.Size(1416, 411)
        Me.dgv_Ordem_Servico_Servicos.TabIndex = 28
        '
        'CD_ORDEM_OS_SERVICOS
        '
        Me.CD_ORDEM_OS_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM_OS_SERVICOS.DataPropertyName = "CD_ORDEM"
        Me.CD_ORDEM_OS_SERVICOS.HeaderText = "Lanc."
        Me.CD_ORDEM_OS_SERVICOS.Name = "CD_ORDEM_OS_SERVICOS"
        '
        'CD_SERVICO_OS_SERVICOS
        '
        Me.CD_SERVICO_OS_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO_OS_SERVICOS.DataPropertyName = "CD_SERVICO"
        Me.CD_SERVICO_OS_SERVICOS.HeaderText = "Cód."
        Me.CD_SERVICO_OS_SERVICOS.Name = "CD_SERVICO_OS_SERVICOS"
        Me.CD_SERVICO_OS_SERVICOS.Width = 75
        '
        'DS_SERVICO_OS_SERVICOS
        '
        Me.DS_SERVICO_OS_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_SERVICO_OS_SERVICOS.DataPropertyName = "DS_SERVICO"
        Me.DS_SERVICO_OS_SERVICOS.HeaderText = "Serviço"
        Me.DS_SERVICO_OS_SERVICOS.Name = "DS_SERVICO_OS_SERVICOS"
        '
        'CD_TECNICO_OS_SERVICOS
        '
        Me.CD_TECNICO_OS_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TECNICO_OS_SERVICOS.DataPropertyName = "CD_TECNICO"
        Me.CD_TECNICO_OS_SERVICOS.HeaderText = "Cód."
        Me.CD_TECNICO_OS_SERVICOS.Name = "CD_TECNICO_OS_SERVICOS"
        Me.CD_TECNICO_OS_SERVICOS.Width = 35
        '
        'DS_TECNICO_OS_SERVICOS
        '
        Me.DS_TECNICO_OS_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TECNICO_OS_SERVICOS.DataPropertyName = "DS_TECNICO"
        Me.DS_TECNICO_OS_SERVICOS.HeaderText = "Técnico"
        Me.DS_TECNICO_OS_SERVICOS.Name = "DS_TECNICO_OS_SERVICOS"
        Me.DS_TECNICO_OS_SERVICOS.Width = 200
        '
        'DS_LISTA_SERVICO
        '
        Me.DS_LISTA_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LISTA_SERVICO.DataPropertyName = "DS_LISTA_SERVICO"
        Me.DS_LISTA_SERVICO.HeaderText = "Tipo Serviço"
        Me.DS_LISTA_SERVICO.Name = "DS_LISTA_SERVICO"
        Me.DS_LISTA_SERVICO.Width = 150
        '
        'CD_EQUIPMAMENTO_OS_SERVICOS
        '
        Me.CD_EQUIPMAMENTO_OS_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EQUIPMAMENTO_OS_SERVICOS.DataPropertyName = "CD_EQUIPMAMENTO"
        Me.CD_EQUIPMAMENTO_OS_SERVICOS.HeaderText = "Cód."
        Me.CD_EQUIPMAMENTO_OS_SERVICOS.Name = "CD_EQUIPMAMENTO_OS_SERVICOS"
        Me.CD_EQUIPMAMENTO_OS_SERVICOS.Width = 40
        '
        'DS_EQUIPMAMENTO_OS_SERVICOS
        '
        Me.DS_EQUIPMAMENTO_OS_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_EQUIPMAMENTO_OS_SERVICOS.DataPropertyName = "DS_EQUIPMAMENTO"
        Me.DS_EQUIPMAMENTO_OS_SERVICOS.HeaderText = "Equipamento"
        Me.DS_EQUIPMAMENTO_OS_SERVICOS.Name = "DS_EQUIPMAMENTO_OS_SERVICOS"
        Me.DS_EQUIPMAMENTO_OS_SERVICOS.Width = 150
        '
        'VL_UNITARIO_OS_SERVICOS
        '
        Me.VL_UNITARIO_OS_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_OS_SERVICOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle111.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_OS_SERVICOS.DefaultCellStyle = DataGridViewCellStyle111
        Me.VL_UNITARIO_OS_SERVICOS.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_OS_SERVICOS.Name = "VL_UNITARIO_OS_SERVICOS"
        '
        'VL_TOTAL_OS_SERVICOS
        '
        Me.VL_TOTAL_OS_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_OS_SERVICOS.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle112.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle112.Format = "N2"
        DataGridViewCellStyle112.NullValue = Nothing
        Me.VL_TOTAL_OS_SERVICOS.DefaultCellStyle = DataGridViewCellStyle112
        Me.VL_TOTAL_OS_SERVICOS.HeaderText = "Valor Total"
        Me.VL_TOTAL_OS_SERVICOS.Name = "VL_TOTAL_OS_SERVICOS"
        Me.VL_TOTAL_OS_SERVICOS.Width = 200
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.dgv_Pedidos)
        Me.TabPage7.Controls.Add(Me.tab_Pedidos_Principal)
        Me.TabPage7.Controls.Add(Me.Panel6)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(1436, 449)
        Me.TabPage7.TabIndex = 9
        Me.TabPage7.Text = "Pedidos"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'dgv_Pedidos
        '
        Me.dgv_Pedidos.AllowUserToAddRows = False
        Me.dgv_Pedidos.AllowUserToDeleteRows = False
        Me.dgv_Pedidos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pedidos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pedidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pedidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_PEDIDOS, Me.CD_FILIAL_PEDIDOS, Me.CD_PEDIDO, Me.DT_EMISSAO_PEDIDOS, Me.DS_STATUS_PEDIDOS, Me.NR_ORDEM_COMPRA_PEDIDOS, Me.NR_DOCUMENTO_PEDIDOS, Me.DS_CLIENTE_PEDIDO, Me.DS_VENDEDOR_PEDIDOS, Me.DS_CARTEIRA_PEDIDOS, Me.DS_FORMA_PAGAMENTO_PEDIDOS, Me.VL_DESCONTO_PEDIDO, Me.VL_TOTAL_PEDIDO, Me.VL_LIQUIDO_PEDIDO})
        Me.dgv_Pedidos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pedidos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pedidos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pedidos.Name = "dgv_Pedidos"
        DataGridViewCellStyle113.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pedidos.RowsDefaultCellStyle = DataGridViewCellStyle113
        Me.dgv_Pedidos.RowTemplate.Height = 16
        Me.dgv_Pedidos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pedidos.Size = New System.Drawing.Size(1430, 193)
        Me.dgv_Pedidos.TabIndex = 114
        '
        'CD_EMPRESA_PEDIDOS
        '
        Me.CD_EMPRESA_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_PEDIDOS.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle114.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle114
        Me.CD_EMPRESA_PEDIDOS.FillWeight = 10.15228!
        Me.CD_EMPRESA_PEDIDOS.HeaderText = "Emp."
        Me.CD_EMPRESA_PEDIDOS.Name = "CD_EMPRESA_PEDIDOS"
        Me.CD_EMPRESA_PEDIDOS.Width = 40
        '
        'CD_FILIAL_PEDIDOS
        '
        Me.CD_FILIAL_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_PEDIDOS.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle115.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle115
        Me.CD_FILIAL_PEDIDOS.HeaderText = "Filial"
        Me.CD_FILIAL_PEDIDOS.Name = "CD_FILIAL_PEDIDOS"
        Me.CD_FILIAL_PEDIDOS.Width = 40
        '
        'CD_PEDIDO
        '
        Me.CD_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PEDIDO.DataPropertyName = "CD_PEDIDO"
        DataGridViewCellStyle116.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_PEDIDO.DefaultCellStyle = DataGridViewCellStyle116
        Me.CD_PEDIDO.HeaderText = "Lanc."
        Me.CD_PEDIDO.Name = "CD_PEDIDO"
        Me.CD_PEDIDO.Width = 66
        '
        'DT_EMISSAO_PEDIDOS
        '
        Me.DT_EMISSAO_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_PEDIDOS.DataPropertyName = "DT_EMISSAO"
        Me.DT_EMISSAO_PEDIDOS.HeaderText = "Emissão"
        Me.DT_EMISSAO_PEDIDOS.Name = "DT_EMISSAO_PEDIDOS"
        Me.DT_EMISSAO_PEDIDOS.Width = 75
        '
        'DS_STATUS_PEDIDOS
        '
        Me.DS_STATUS_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_PEDIDOS.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_PEDIDOS.HeaderText = "Status"
        Me.DS_STATUS_PEDIDOS.Name = "DS_STATUS_PEDIDOS"
        Me.DS_STATUS_PEDIDOS.Width = 200
        '
        'NR_ORDEM_COMPRA_PEDIDOS
        '
        Me.NR_ORDEM_COMPRA_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ORDEM_COMPRA_PEDIDOS.DataPropertyName = "NR_ORDEM_COMPRA"
        Me.NR_ORDEM_COMPRA_PEDIDOS.HeaderText = "Ord. Comp."
        Me.NR_ORDEM_COMPRA_PEDIDOS.Name = "NR_ORDEM_COMPRA_PEDIDOS"
        '
        'NR_DOCUMENTO_PEDIDOS
        '
        Me.NR_DOCUMENTO_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO_PEDIDOS.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO_PEDIDOS.HeaderText = "Doc. NF"
        Me.NR_DOCUMENTO_PEDIDOS.Name = "NR_DOCUMENTO_PEDIDOS"
        Me.NR_DOCUMENTO_PEDIDOS.Width = 85
        '
        'DS_CLIENTE_PEDIDO
        '
        Me.DS_CLIENTE_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CLIENTE_PEDIDO.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE_PEDIDO.HeaderText = "Cliente"
        Me.DS_CLIENTE_PEDIDO.Name = "DS_CLIENTE_PEDIDO"
        Me.DS_CLIENTE_PEDIDO.Width = 150
        '
        'DS_VENDEDOR_PEDIDOS
        '
        Me.DS_VENDEDOR_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_VENDEDOR_PEDIDOS.DataPropertyName = "DS_VENDEDOR"
        Me.DS_VENDEDOR_PEDIDOS.HeaderText = "Vendedor"
        Me.DS_VENDEDOR_PEDIDOS.Name = "DS_VENDEDOR_PEDIDOS"
        Me.DS_VENDEDOR_PEDIDOS.Width = 200
        '
        'DS_CARTEIRA_PEDIDOS
        '
        Me.DS_CARTEIRA_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_PEDIDOS.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA_PEDIDOS.HeaderText = "Carteira"
        Me.DS_CARTEIRA_PEDIDOS.Name = "DS_CARTEIRA_PEDIDOS"
        Me.DS_CARTEIRA_PEDIDOS.Width = 82
        '
        'DS_FORMA_PAGAMENTO_PEDIDOS
        '
        Me.DS_FORMA_PAGAMENTO_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO_PEDIDOS.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO_PEDIDOS.HeaderText = "Fr. Pgto."
        Me.DS_FORMA_PAGAMENTO_PEDIDOS.Name = "DS_FORMA_PAGAMENTO_PEDIDOS"
        Me.DS_FORMA_PAGAMENTO_PEDIDOS.Width = 82
        '
        'VL_DESCONTO_PEDIDO
        '
        Me.VL_DESCONTO_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_PEDIDO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle117.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_DESCONTO_PEDIDO.DefaultCellStyle = DataGridViewCellStyle117
        Me.VL_DESCONTO_PEDIDO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO_PEDIDO.Name = "VL_DESCONTO_PEDIDO"
        Me.VL_DESCONTO_PEDIDO.Width = 125
        '
        'VL_TOTAL_PEDIDO
        '
        Me.VL_TOTAL_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_PEDIDO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle118.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_PEDIDO.DefaultCellStyle = DataGridViewCellStyle118
        Me.VL_TOTAL_PEDIDO.HeaderText = "Vl. Total"
        Me.VL_TOTAL_PEDIDO.Name = "VL_TOTAL_PEDIDO"
        Me.VL_TOTAL_PEDIDO.Width = 125
        '
        'VL_LIQUIDO_PEDIDO
        '
        Me.VL_LIQUIDO_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIQUIDO_PEDIDO.DataPropertyName = "VL_LIQUIDO"
        DataGridViewCellStyle119.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_LIQUIDO_PEDIDO.DefaultCellStyle = DataGridViewCellStyle119
        Me.VL_LIQUIDO_PEDIDO.HeaderText = "Vl. Líquido"
        Me.VL_LIQUIDO_PEDIDO.Name = "VL_LIQUIDO_PEDIDO"
        Me.VL_LIQUIDO_PEDIDO.Width = 125
        '
        'tab_Pedidos_Principal
        '
        Me.tab_Pedidos_Principal.Controls.Add(Me.TabPage1)
        Me.tab_Pedidos_Principal.Controls.Add(Me.TabPage6)
        Me.tab_Pedidos_Principal.Controls.Add(Me.TabPage9)
        Me.tab_Pedidos_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Pedidos_Principal.Location = New System.Drawing.Point(3, 196)
        Me.tab_Pedidos_Principal.Name = "tab_Pedidos_Principal"
        Me.tab_Pedidos_Principal.SelectedIndex = 0
        Me.tab_Pedidos_Principal.Size = New System.Drawing.Size(1430, 213)
        Me.tab_Pedidos_Principal.TabIndex = 113
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dgv_Pedidos_Principal_Itens)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1422, 187)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "Produtos"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'dgv_Pedidos_Principal_Itens
        '
        Me.dgv_Pedidos_Principal_Itens.AllowUserToAddRows = False
        Me.dgv_Pedidos_Principal_Itens.AllowUserToDeleteRows = False
        Me.dgv_Pedidos_Principal_Itens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pedidos_Principal_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pedidos_Principal_Itens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pedidos_Principal_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PEDIDO_PEDIDO_ITEM, Me.CD_MATERIAL_PEDIDO_ITEM, Me.CD_IDENTIFICACAO_PEDIDO_ITEM, Me.DS_MATERIAL_PEDIDO_ITEM, Me.DS_UNIDADE_PEDIDO_ITEM, Me.NR_QUANTIDADE_PEDIDO_ITEM, Me.DS_OBS_PEDIDO_ITEM, Me.VL_UNITARIO_PEDIDO_ITEM, Me.VL_DESCONTO_ITEM, Me.VL_TOTAL_PEDIDO_ITEM, Me.VL_TOTAL_LIQUIDO})
        Me.dgv_Pedidos_Principal_Itens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pedidos_Principal_Itens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pedidos_Principal_Itens.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pedidos_Principal_Itens.Name = "dgv_Pedidos_Principal_Itens"
        DataGridViewCellStyle120.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pedidos_Principal_Itens.RowsDefaultCellStyle = DataGridViewCellStyle120
        Me.dgv_Pedidos_Principal_Itens.RowTemplate.Height = 16
        Me.dgv_Pedidos_Principal_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pedidos_Principal_Itens.Size = New System.Drawing.Size(1416, 181)
        Me.dgv_Pedidos_Principal_Itens.TabIndex = 28
        '
        'CD_PEDIDO_PEDIDO_ITEM
        '
        Me.CD_PEDIDO_PEDIDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PEDIDO_PEDIDO_ITEM.DataPropertyName = "CD_PEDIDO"
        Me.CD_PEDIDO_PEDIDO_ITEM.HeaderText = "Lanc."
        Me.CD_PEDIDO_PEDIDO_ITEM.Name = "CD_PEDIDO_PEDIDO_ITEM"
        '
        'CD_MATERIAL_PEDIDO_ITEM
        '
        Me.CD_MATERIAL_PEDIDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_PEDIDO_ITEM.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL_PEDIDO_ITEM.HeaderText = "Cód."
        Me.CD_MATERIAL_PEDIDO_ITEM.Name = "CD_MATERIAL_PEDIDO_ITEM"
        Me.CD_MATERIAL_PEDIDO_ITEM.Width = 75
        '
        'CD_IDENTIFICACAO_PEDIDO_ITEM
        '
        Me.CD_IDENTIFICACAO_PEDIDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO_PEDIDO_ITEM.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO_PEDIDO_ITEM.HeaderText = "Cód. Identific."
        Me.CD_IDENTIFICACAO_PEDIDO_ITEM.Name = "CD_IDENTIFICACAO_PEDIDO_ITEM"
        Me.CD_IDENTIFICACAO_PEDIDO_ITEM.Width = 115
        '
        'DS_MATERIAL_PEDIDO_ITEM
        '
        Me.DS_MATERIAL_PEDIDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_PEDIDO_ITEM.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_PEDIDO_ITEM.HeaderText = "Produto"
        Me.DS_MATERIAL_PEDIDO_ITEM.Name = "DS_MATERIAL_PEDIDO_ITEM"
        '
        'DS_UNIDADE_PEDIDO_ITEM
        '
        Me.DS_UNIDADE_PEDIDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_PEDIDO_ITEM.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle121.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_PEDIDO_ITEM.DefaultCellStyle = DataGridViewCellStyle121
        Me.DS_UNIDADE_PEDIDO_ITEM.HeaderText = "UN"
        Me.DS_UNIDADE_PEDIDO_ITEM.Name = "DS_UNIDADE_PEDIDO_ITEM"
        Me.DS_UNIDADE_PEDIDO_ITEM.Width = 45
        '
        'NR_QUANTIDADE_PEDIDO_ITEM
        '
        Me.NR_QUANTIDADE_PEDIDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDO_ITEM.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle122.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_PEDIDO_ITEM.DefaultCellStyle = DataGridViewCellStyle122
        Me.NR_QUANTIDADE_PEDIDO_ITEM.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_PEDIDO_ITEM.Name = "NR_QUANTIDADE_PEDIDO_ITEM"
        '
        'DS_OBS_PEDIDO_ITEM
        '
        Me.DS_OBS_PEDIDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_PEDIDO_ITEM.DataPropertyName = "DS_OBS"
        Me.DS_OBS_PEDIDO_ITEM.HeaderText = "Observações"
        Me.DS_OBS_PEDIDO_ITEM.Name = "DS_OBS_PEDIDO_ITEM"
        Me.DS_OBS_PEDIDO_ITEM.Width = 200
        '
        'VL_UNITARIO_PEDIDO_ITEM
        '
        Me.VL_UNITARIO_PEDIDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_PEDIDO_ITEM.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle123.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_PEDIDO_ITEM.DefaultCellStyle = DataGridViewCellStyle123
        Me.VL_UNITARIO_PEDIDO_ITEM.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_PEDIDO_ITEM.Name = "VL_UNITARIO_PEDIDO_ITEM"
        '
        'VL_DESCONTO_ITEM
        '
        Me.VL_DESCONTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_ITEM.DataPropertyName = "VL_DESCONTO_ITEM"
        DataGridViewCellStyle124.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_DESCONTO_ITEM.DefaultCellStyle = DataGridViewCellStyle124
        Me.VL_DESCONTO_ITEM.HeaderText = "Vl. Desconto Item"
        Me.VL_DESCONTO_ITEM.Name = "VL_DESCONTO_ITEM"
        Me.VL_DESCONTO_ITEM.Width = 145
        '
        'VL_TOTAL_PEDIDO_ITEM
        '
        Me.VL_TOTAL_PEDIDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_PEDIDO_ITEM.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle125.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle125.Format = "N2"
        DataGridViewCellStyle125.NullValue = Nothing
        Me.VL_TOTAL_PEDIDO_ITEM.DefaultCellStyle = DataGridViewCellStyle125
        Me.VL_TOTAL_PEDIDO_ITEM.HeaderText = "Valor Total Item"
        Me.VL_TOTAL_PEDIDO_ITEM.Name = "VL_TOTAL_PEDIDO_ITEM"
        Me.VL_TOTAL_PEDIDO_ITEM.Width = 150
        '
        'VL_TOTAL_LIQUIDO
        '
        Me.VL_TOTAL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_LIQUIDO.DataPropertyName = "VL_TOTAL_LIQUIDO"
        DataGridViewCellStyle126.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle126
        Me.VL_TOTAL_LIQUIDO.HeaderText = "Vl. Líquido Item"
        Me.VL_TOTAL_LIQUIDO.Name = "VL_TOTAL_LIQUIDO"
        Me.VL_TOTAL_LIQUIDO.Width = 145
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.dgv_Pedidos_Principal_Servicos)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(1422, 187)
        Me.TabPage6.TabIndex = 2
        Me.TabPage6.Text = "Serviços"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'dgv_Pedidos_Principal_Servicos
        '
        Me.dgv_Pedidos_Principal_Servicos.AllowUserToAddRows = False
        Me.dgv_Pedidos_Principal_Servicos.AllowUserToDeleteRows = False
        Me.dgv_Pedidos_Principal_Servicos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pedidos_Principal_Servicos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pedidos_Principal_Servicos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pedidos_Principal_Servicos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PEDIDO_SERVICOS, Me.CD_SERVICO_SERVICOS, Me.DS_SERVICO_SERVICOS, Me.DS_UNIDADE_SERVICOS, Me.NR_QUANTIDADE_SERVICOS, Me.VL_UNITARIO_SERVICOS, Me.VL_TOTAL_SERVICOS})
        Me.dgv_Pedidos_Principal_Servicos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pedidos_Principal_Servicos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pedidos_Principal_Servicos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pedidos_Principal_Servicos.Name = "dgv_Pedidos_Principal_Servicos"
        DataGridViewCellStyle127.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pedidos_Principal_Servicos.RowsDefaultCellStyle = DataGridViewCellStyle127
        Me.dgv_Pedidos_Principal_Servicos.RowTemplate.Height = 16
        Me.dgv_Pedidos_Principal_Servicos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pedidos_Principal_Servicos.Size = New System.Drawing.Size(1416, 181)
        Me.dgv_Pedidos_Principal_Servicos.TabIndex = 29
        '
        'CD_PEDIDO_SERVICOS
        '
        Me.CD_PEDIDO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PEDIDO_SERVICOS.DataPropertyName = "CD_PEDIDO"
        Me.CD_PEDIDO_SERVICOS.HeaderText = "Lanc."
        Me.CD_PEDIDO_SERVICOS.Name = "CD_PEDIDO_SERVICOS"
        '
        'CD_SERVICO_SERVICOS
        '
        Me.CD_SERVICO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO_SERVICOS.DataPropertyName = "CD_SERVICO"
        Me.CD_SERVICO_SERVICOS.HeaderText = "Cód."
        Me.CD_SERVICO_SERVICOS.Name = "CD_SERVICO_SERVICOS"
        Me.CD_SERVICO_SERVICOS.Width = 75
        '
        'DS_SERVICO_SERVICOS
        '
        Me.DS_SERVICO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_SERVICO_SERVICOS.DataPropertyName = "DS_SERVICO"
        Me.DS_SERVICO_SERVICOS.HeaderText = "Produto"
        Me.DS_SERVICO_SERVICOS.Name = "DS_SERVICO_SERVICOS"
        '
        'DS_UNIDADE_SERVICOS
        '
        Me.DS_UNIDADE_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_SERVICOS.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle128.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_SERVICOS.DefaultCellStyle = DataGridViewCellStyle128
        Me.DS_UNIDADE_SERVICOS.HeaderText = "UN"
        Me.DS_UNIDADE_SERVICOS.Name = "DS_UNIDADE_SERVICOS"
        Me.DS_UNIDADE_SERVICOS.Width = 45
        '
        'NR_QUANTIDADE_SERVICOS
        '
        Me.NR_QUANTIDADE_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SERVICOS.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle129.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_SERVICOS.DefaultCellStyle = DataGridViewCellStyle129
        Me.NR_QUANTIDADE_SERVICOS.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_SERVICOS.Name = "NR_QUANTIDADE_SERVICOS"
        '
        'VL_UNITARIO_SERVICOS
        '
        Me.VL_UNITARIO_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_SERVICOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle130.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_SERVICOS.DefaultCellStyle = DataGridViewCellStyle130
        Me.VL_UNITARIO_SERVICOS.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_SERVICOS.Name = "VL_UNITARIO_SERVICOS"
        '
        'VL_TOTAL_SERVICOS
        '
        Me.VL_TOTAL_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_SERVICOS.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle131.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle131.Format = "N2"
        DataGridViewCellStyle131.NullValue = Nothing
        Me.VL_TOTAL_SERVICOS.DefaultCellStyle = DataGridViewCellStyle131
        Me.VL_TOTAL_SERVICOS.HeaderText = "Valor Total"
        Me.VL_TOTAL_SERVICOS.Name = "VL_TOTAL_SERVICOS"
        Me.VL_TOTAL_SERVICOS.Width = 200
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.dgv_Pedidos_Principal_Parcelas)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(1422, 187)
        Me.TabPage9.TabIndex = 3
        Me.TabPage9.Text = "Parcelas"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'dgv_Pedidos_Principal_Parcelas
        '
        Me.dgv_Pedidos_Principal_Parcelas.AllowUserToAddRows = False
        Me.dgv_Pedidos_Principal_Parcelas.AllowUserToDeleteRows = False
        Me.dgv_Pedidos_Principal_Parcelas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pedidos_Principal_Parcelas.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pedidos_Principal_Parcelas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pedidos_Principal_Parcelas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PEDIDO_PARCELAS, Me.NR_PARCELA_PARCELAS, Me.DT_VENCIMENTO_PARCELAS, Me.VL_PARCELA_PARCELAS})
        Me.dgv_Pedidos_Principal_Parcelas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pedidos_Principal_Parcelas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pedidos_Principal_Parcelas.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pedidos_Principal_Parcelas.Name = "dgv_Pedidos_Principal_Parcelas"
        DataGridViewCellStyle132.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pedidos_Principal_Parcelas.RowsDefaultCellStyle = DataGridViewCellStyle132
        Me.dgv_Pedidos_Principal_Parcelas.RowTemplate.Height = 16
        Me.dgv_Pedidos_Principal_Parcelas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pedidos_Principal_Parcelas.Size = New System.Drawing.Size(1416, 181)
        Me.dgv_Pedidos_Principal_Parcelas.TabIndex = 30
        '
        'CD_PEDIDO_PARCELAS
        '
        Me.CD_PEDIDO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PEDIDO_PARCELAS.DataPropertyName = "CD_PEDIDO"
        Me.CD_PEDIDO_PARCELAS.HeaderText = "Lanc."
        Me.CD_PEDIDO_PARCELAS.Name = "CD_PEDIDO_PARCELAS"
        '
        'NR_PARCELA_PARCELAS
        '
        Me.NR_PARCELA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA_PARCELAS.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle133.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA_PARCELAS.DefaultCellStyle = DataGridViewCellStyle133
        Me.NR_PARCELA_PARCELAS.HeaderText = "Parcela"
        Me.NR_PARCELA_PARCELAS.Name = "NR_PARCELA_PARCELAS"
        Me.NR_PARCELA_PARCELAS.Width = 65
        '
        'DT_VENCIMENTO_PARCELAS
        '
        Me.DT_VENCIMENTO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO_PARCELAS.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle134.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO_PARCELAS.DefaultCellStyle = DataGridViewCellStyle134
        Me.DT_VENCIMENTO_PARCELAS.HeaderText = "Dt. Vencimento"
        Me.DT_VENCIMENTO_PARCELAS.Name = "DT_VENCIMENTO_PARCELAS"
        Me.DT_VENCIMENTO_PARCELAS.Width = 125
        '
        'VL_PARCELA_PARCELAS
        '
        Me.VL_PARCELA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA_PARCELAS.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle135.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle135.Format = "N2"
        DataGridViewCellStyle135.NullValue = "0"
        Me.VL_PARCELA_PARCELAS.DefaultCellStyle = DataGridViewCellStyle135
        Me.VL_PARCELA_PARCELAS.HeaderText = "Valor"
        Me.VL_PARCELA_PARCELAS.Name = "VL_PARCELA_PARCELAS"
        Me.VL_PARCELA_PARCELAS.Width = 150
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.dgv_Total_Pedidos)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(3, 409)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1430, 37)
        Me.Panel6.TabIndex = 111
        '
        'dgv_Total_Pedidos
        '
        Me.dgv_Total_Pedidos.AllowUserToAddRows = False
        Me.dgv_Total_Pedidos.AllowUserToDeleteRows = False
        Me.dgv_Total_Pedidos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Total_Pedidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Total_Pedidos.ColumnHeadersVisible = False
        Me.dgv_Total_Pedidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn156, Me.DataGridViewTextBoxColumn157, Me.DataGridViewTextBoxColumn158, Me.DataGridViewTextBoxColumn159, Me.DataGridViewTextBoxColumn160, Me.DataGridViewTextBoxColumn161, Me.DataGridViewTextBoxColumn162, Me.DataGridViewTextBoxColumn163, Me.DataGridViewTextBoxColumn164, Me.DataGridViewTextBoxColumn165})
        Me.dgv_Total_Pedidos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Total_Pedidos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Total_Pedidos.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Total_Pedidos.Name = "dgv_Total_Pedidos"
        DataGridViewCellStyle136.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Total_Pedidos.RowsDefaultCellStyle = DataGridViewCellStyle136
        Me.dgv_Total_Pedidos.RowTemplate.Height = 16
        Me.dgv_Total_Pedidos.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgv_Total_Pedidos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Total_Pedidos.Size = New System.Drawing.Size(1430, 37)
        Me.dgv_Total_Pedidos.TabIndex = 113
        '
        'DataGridViewTextBoxColumn156
        '
        Me.DataGridViewTextBoxColumn156.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn156.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle137.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn156.DefaultCellStyle = DataGridViewCellStyle137
        Me.DataGridViewTextBoxColumn156.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn156.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn156.Name = "DataGridViewTextBoxColumn156"
        Me.DataGridViewTextBoxColumn156.Width = 40
        '
        'DataGridViewTextBoxColumn157
        '
        Me.DataGridViewTextBoxColumn157.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn157.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle138.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn157.DefaultCellStyle = DataGridViewCellStyle138
        Me.DataGridViewTextBoxColumn157.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn157.Name = "DataGridViewTextBoxColumn157"
        '

    End Sub

End Class
