Partial Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim DataGridViewCellStyle73 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle74 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle75 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle76 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle77 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle78 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle79 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle80 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle81 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle82 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle83 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle84 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle85 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle86 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle87 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle88 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle89 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle90 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle91 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle92 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle93 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle94 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle95 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle96 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle97 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        ORC_DET_PROD_DS_MATERIAL.HeaderText = "Produto"
        ORC_DET_PROD_DS_MATERIAL.Name = "ORC_DET_PROD_DS_MATERIAL"
        ORC_DET_PROD_DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        ORC_DET_PROD_DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle73.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        ORC_DET_PROD_DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle73
        ORC_DET_PROD_DS_UNIDADE.HeaderText = "UN"
        ORC_DET_PROD_DS_UNIDADE.Name = "ORC_DET_PROD_DS_UNIDADE"
        ORC_DET_PROD_DS_UNIDADE.Width = 45
        ORC_DET_PROD_NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        ORC_DET_PROD_NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle74.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        ORC_DET_PROD_NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle74
        ORC_DET_PROD_NR_QUANTIDADE.HeaderText = "Quantidade"
        ORC_DET_PROD_NR_QUANTIDADE.Name = "ORC_DET_PROD_NR_QUANTIDADE"
        ORC_DET_PROD_NR_QUANTIDADE.Width = 130
        ORC_DET_PROD_VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        ORC_DET_PROD_VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle75.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle75.Format = "N2"
        DataGridViewCellStyle75.NullValue = "0"
        ORC_DET_PROD_VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle75
        ORC_DET_PROD_VL_UNITARIO.HeaderText = "Vl. Unitário"
        ORC_DET_PROD_VL_UNITARIO.Name = "ORC_DET_PROD_VL_UNITARIO"
        ORC_DET_PROD_VL_UNITARIO.Width = 130
        ORC_DET_PROD_VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        ORC_DET_PROD_VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle76.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle76.Format = "N2"
        DataGridViewCellStyle76.NullValue = "0"
        ORC_DET_PROD_VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle76
        ORC_DET_PROD_VL_DESCONTO.HeaderText = "Vl. Desconto"
        ORC_DET_PROD_VL_DESCONTO.Name = "ORC_DET_PROD_VL_DESCONTO"
        ORC_DET_PROD_VL_DESCONTO.Width = 130
        ORC_DET_PROD_VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        ORC_DET_PROD_VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle77.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle77.Format = "N2"
        DataGridViewCellStyle77.NullValue = "0"
        ORC_DET_PROD_VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle77
        ORC_DET_PROD_VL_TOTAL.HeaderText = "Valor Total"
        ORC_DET_PROD_VL_TOTAL.Name = "ORC_DET_PROD_VL_TOTAL"
        ORC_DET_PROD_VL_TOTAL.Width = 130
        '
        'tab_Orcamentos_Detalhes_Servicos
        '
        Me.tab_Orcamentos_Detalhes_Servicos.Controls.Add(Me.dgv_Orcamentos_Detalhamento_Servicos)
        Me.tab_Orcamentos_Detalhes_Servicos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Orcamentos_Detalhes_Servicos.Name = "tab_Orcamentos_Detalhes_Servicos"
        Me.tab_Orcamentos_Detalhes_Servicos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Orcamentos_Detalhes_Servicos.Size = New System.Drawing.Size(1422, 187)
        Me.tab_Orcamentos_Detalhes_Servicos.TabIndex = 2
        Me.tab_Orcamentos_Detalhes_Servicos.Text = "Serviços"
        Me.tab_Orcamentos_Detalhes_Servicos.UseVisualStyleBackColor = True
        '
        'dgv_Orcamentos_Detalhamento_Servicos
        '
        Me.dgv_Orcamentos_Detalhamento_Servicos.AllowUserToAddRows = False
        Me.dgv_Orcamentos_Detalhamento_Servicos.AllowUserToDeleteRows = False
        Me.dgv_Orcamentos_Detalhamento_Servicos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Orcamentos_Detalhamento_Servicos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Orcamentos_Detalhamento_Servicos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Orcamentos_Detalhamento_Servicos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ORC_DET_SERV_CD_ORCAMENTO, Me.ORC_DET_SERV_CD_SERVICO, Me.ORC_DET_SERV_DS_SERVICO, Me.ORC_DET_SERV_DS_UNIDADE, Me.ORC_DET_SERV_NR_QUANTIDADE, Me.ORC_DET_SERV_VL_UNITARIO, Me.ORC_DET_SERV_VL_TOTAL})
        Me.dgv_Orcamentos_Detalhamento_Servicos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Orcamentos_Detalhamento_Servicos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Orcamentos_Detalhamento_Servicos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Orcamentos_Detalhamento_Servicos.Name = "dgv_Orcamentos_Detalhamento_Servicos"
        DataGridViewCellStyle78.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Orcamentos_Detalhamento_Servicos.RowsDefaultCellStyle = DataGridViewCellStyle78
        Me.dgv_Orcamentos_Detalhamento_Servicos.RowTemplate.Height = 16
        Me.dgv_Orcamentos_Detalhamento_Servicos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Orcamentos_Detalhamento_Servicos.Size = New System.Drawing.Size(1416, 181)
        Me.dgv_Orcamentos_Detalhamento_Servicos.TabIndex = 30
        '
        'ORC_DET_SERV_CD_ORCAMENTO
        '
        Me.ORC_DET_SERV_CD_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_SERV_CD_ORCAMENTO.DataPropertyName = "CD_ORCAMENTO"
        DataGridViewCellStyle79.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ORC_DET_SERV_CD_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle79
        Me.ORC_DET_SERV_CD_ORCAMENTO.HeaderText = "Lanc."
        Me.ORC_DET_SERV_CD_ORCAMENTO.Name = "ORC_DET_SERV_CD_ORCAMENTO"
        '
        'ORC_DET_SERV_CD_SERVICO
        '
        Me.ORC_DET_SERV_CD_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_SERV_CD_SERVICO.DataPropertyName = "CD_SERVICO"
        DataGridViewCellStyle80.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ORC_DET_SERV_CD_SERVICO.DefaultCellStyle = DataGridViewCellStyle80
        Me.ORC_DET_SERV_CD_SERVICO.HeaderText = "Cód."
        Me.ORC_DET_SERV_CD_SERVICO.Name = "ORC_DET_SERV_CD_SERVICO"
        Me.ORC_DET_SERV_CD_SERVICO.Width = 75
        '
        'ORC_DET_SERV_DS_SERVICO
        '
        Me.ORC_DET_SERV_DS_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ORC_DET_SERV_DS_SERVICO.DataPropertyName = "DS_SERVICO"
        Me.ORC_DET_SERV_DS_SERVICO.HeaderText = "Serviço"
        Me.ORC_DET_SERV_DS_SERVICO.Name = "ORC_DET_SERV_DS_SERVICO"
        '
        'ORC_DET_SERV_DS_UNIDADE
        '
        Me.ORC_DET_SERV_DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_SERV_DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle81.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ORC_DET_SERV_DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle81
        Me.ORC_DET_SERV_DS_UNIDADE.HeaderText = "UN"
        Me.ORC_DET_SERV_DS_UNIDADE.Name = "ORC_DET_SERV_DS_UNIDADE"
        Me.ORC_DET_SERV_DS_UNIDADE.Width = 45
        '
        'ORC_DET_SERV_NR_QUANTIDADE
        '
        Me.ORC_DET_SERV_NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_SERV_NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle82.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ORC_DET_SERV_NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle82
        Me.ORC_DET_SERV_NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.ORC_DET_SERV_NR_QUANTIDADE.Name = "ORC_DET_SERV_NR_QUANTIDADE"
        Me.ORC_DET_SERV_NR_QUANTIDADE.Width = 130
        '
        'ORC_DET_SERV_VL_UNITARIO
        '
        Me.ORC_DET_SERV_VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_SERV_VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle83.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ORC_DET_SERV_VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle83
        Me.ORC_DET_SERV_VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.ORC_DET_SERV_VL_UNITARIO.Name = "ORC_DET_SERV_VL_UNITARIO"
        Me.ORC_DET_SERV_VL_UNITARIO.Width = 130
        '
        'ORC_DET_SERV_VL_TOTAL
        '
        Me.ORC_DET_SERV_VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_SERV_VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle84.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle84.Format = "N2"
        DataGridViewCellStyle84.NullValue = Nothing
        Me.ORC_DET_SERV_VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle84
        Me.ORC_DET_SERV_VL_TOTAL.HeaderText = "Valor Total"
        Me.ORC_DET_SERV_VL_TOTAL.Name = "ORC_DET_SERV_VL_TOTAL"
        Me.ORC_DET_SERV_VL_TOTAL.Width = 130
        '
        'tab_Orcamentos_Detalhes_Parcelas
        '
        Me.tab_Orcamentos_Detalhes_Parcelas.Controls.Add(Me.dgv_Orcamentos_Detalhamento_Parcelas)
        Me.tab_Orcamentos_Detalhes_Parcelas.Location = New System.Drawing.Point(4, 22)
        Me.tab_Orcamentos_Detalhes_Parcelas.Name = "tab_Orcamentos_Detalhes_Parcelas"
        Me.tab_Orcamentos_Detalhes_Parcelas.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Orcamentos_Detalhes_Parcelas.Size = New System.Drawing.Size(1422, 187)
        Me.tab_Orcamentos_Detalhes_Parcelas.TabIndex = 3
        Me.tab_Orcamentos_Detalhes_Parcelas.Text = "Parcelas"
        Me.tab_Orcamentos_Detalhes_Parcelas.UseVisualStyleBackColor = True
        '
        'dgv_Orcamentos_Detalhamento_Parcelas
        '
        Me.dgv_Orcamentos_Detalhamento_Parcelas.AllowUserToAddRows = False
        Me.dgv_Orcamentos_Detalhamento_Parcelas.AllowUserToDeleteRows = False
        Me.dgv_Orcamentos_Detalhamento_Parcelas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Orcamentos_Detalhamento_Parcelas.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Orcamentos_Detalhamento_Parcelas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Orcamentos_Detalhamento_Parcelas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ORC_DET_PARC_CD_ORCAMENTO, Me.ORC_DET_PARC_NR_PARCELA, Me.ORC_DET_PARC_DT_VENCIMENTO, Me.ORC_DET_PARC_VL_PARCELA})
        Me.dgv_Orcamentos_Detalhamento_Parcelas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Orcamentos_Detalhamento_Parcelas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Orcamentos_Detalhamento_Parcelas.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Orcamentos_Detalhamento_Parcelas.Name = "dgv_Orcamentos_Detalhamento_Parcelas"
        DataGridViewCellStyle85.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Orcamentos_Detalhamento_Parcelas.RowsDefaultCellStyle = DataGridViewCellStyle85
        Me.dgv_Orcamentos_Detalhamento_Parcelas.RowTemplate.Height = 16
        Me.dgv_Orcamentos_Detalhamento_Parcelas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Orcamentos_Detalhamento_Parcelas.Size = New System.Drawing.Size(1416, 181)
        Me.dgv_Orcamentos_Detalhamento_Parcelas.TabIndex = 30
        '
        'ORC_DET_PARC_CD_ORCAMENTO
        '
        Me.ORC_DET_PARC_CD_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_PARC_CD_ORCAMENTO.DataPropertyName = "CD_ORCAMENTO"
        DataGridViewCellStyle86.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ORC_DET_PARC_CD_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle86
        Me.ORC_DET_PARC_CD_ORCAMENTO.HeaderText = "Lanc."
        Me.ORC_DET_PARC_CD_ORCAMENTO.Name = "ORC_DET_PARC_CD_ORCAMENTO"
        '
        'ORC_DET_PARC_NR_PARCELA
        '
        Me.ORC_DET_PARC_NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_PARC_NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle87.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ORC_DET_PARC_NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle87
        Me.ORC_DET_PARC_NR_PARCELA.HeaderText = "Parcela"
        Me.ORC_DET_PARC_NR_PARCELA.Name = "ORC_DET_PARC_NR_PARCELA"
        Me.ORC_DET_PARC_NR_PARCELA.Width = 65
        '
        'ORC_DET_PARC_DT_VENCIMENTO
        '
        Me.ORC_DET_PARC_DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_PARC_DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle88.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ORC_DET_PARC_DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle88
        Me.ORC_DET_PARC_DT_VENCIMENTO.HeaderText = "Dt. Vencimento"
        Me.ORC_DET_PARC_DT_VENCIMENTO.Name = "ORC_DET_PARC_DT_VENCIMENTO"
        Me.ORC_DET_PARC_DT_VENCIMENTO.Width = 125
        '
        'ORC_DET_PARC_VL_PARCELA
        '
        Me.ORC_DET_PARC_VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ORC_DET_PARC_VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle89.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle89.Format = "N2"
        DataGridViewCellStyle89.NullValue = "0"
        Me.ORC_DET_PARC_VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle89
        Me.ORC_DET_PARC_VL_PARCELA.HeaderText = "Valor"
        Me.ORC_DET_PARC_VL_PARCELA.Name = "ORC_DET_PARC_VL_PARCELA"
        Me.ORC_DET_PARC_VL_PARCELA.Width = 130
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.dgv_Total_Orcamentos)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(3, 409)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1430, 37)
        Me.Panel5.TabIndex = 110
        '
        'dgv_Total_Orcamentos
        '
        Me.dgv_Total_Orcamentos.AllowUserToAddRows = False
        Me.dgv_Total_Orcamentos.AllowUserToDeleteRows = False
        Me.dgv_Total_Orcamentos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Total_Orcamentos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Total_Orcamentos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Total_Orcamentos.ColumnHeadersVisible = False
        Me.dgv_Total_Orcamentos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn146, Me.DataGridViewTextBoxColumn147, Me.DataGridViewTextBoxColumn148, Me.DataGridViewTextBoxColumn149, Me.DataGridViewTextBoxColumn150, Me.DataGridViewTextBoxColumn151, Me.DataGridViewTextBoxColumn152, Me.DataGridViewTextBoxColumn153, Me.DataGridViewTextBoxColumn154, Me.DataGridViewTextBoxColumn155})
        Me.dgv_Total_Orcamentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Total_Orcamentos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Total_Orcamentos.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Total_Orcamentos.Name = "dgv_Total_Orcamentos"
        DataGridViewCellStyle90.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Total_Orcamentos.RowsDefaultCellStyle = DataGridViewCellStyle90
        Me.dgv_Total_Orcamentos.RowTemplate.Height = 16
        Me.dgv_Total_Orcamentos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Total_Orcamentos.Size = New System.Drawing.Size(1430, 37)
        Me.dgv_Total_Orcamentos.TabIndex = 112
        '
        'DataGridViewTextBoxColumn146
        '
        Me.DataGridViewTextBoxColumn146.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn146.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle91.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn146.DefaultCellStyle = DataGridViewCellStyle91
        Me.DataGridViewTextBoxColumn146.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn146.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn146.Name = "DataGridViewTextBoxColumn146"
        Me.DataGridViewTextBoxColumn146.Width = 40
        '
        'DataGridViewTextBoxColumn147
        '
        Me.DataGridViewTextBoxColumn147.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn147.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle92.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn147.DefaultCellStyle = DataGridViewCellStyle92
        Me.DataGridViewTextBoxColumn147.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn147.Name = "DataGridViewTextBoxColumn147"
        Me.DataGridViewTextBoxColumn147.Width = 40
        '
        'DataGridViewTextBoxColumn148
        '
        Me.DataGridViewTextBoxColumn148.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn148.DataPropertyName = "CD_ORCAMENTO"
        DataGridViewCellStyle93.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn148.DefaultCellStyle = DataGridViewCellStyle93
        Me.DataGridViewTextBoxColumn148.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn148.Name = "DataGridViewTextBoxColumn148"
        Me.DataGridViewTextBoxColumn148.Width = 66
        '
        'DataGridViewTextBoxColumn149
        '
        Me.DataGridViewTextBoxColumn149.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn149.DataPropertyName = "DT_EMISSAO"
        Me.DataGridViewTextBoxColumn149.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn149.Name = "DataGridViewTextBoxColumn149"
        Me.DataGridViewTextBoxColumn149.Width = 75
        '
        'DataGridViewTextBoxColumn150
        '
        Me.DataGridViewTextBoxColumn150.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn150.DataPropertyName = "DS_STATUS"
        Me.DataGridViewTextBoxColumn150.HeaderText = "Status"
        Me.DataGridViewTextBoxColumn150.Name = "DataGridViewTextBoxColumn150"
        Me.DataGridViewTextBoxColumn150.Width = 65
        '
        'DataGridViewTextBoxColumn151
        '
        Me.DataGridViewTextBoxColumn151.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn151.DataPropertyName = "DS_VENDEDOR"
        Me.DataGridViewTextBoxColumn151.HeaderText = "Vendedor"
        Me.DataGridViewTextBoxColumn151.Name = "DataGridViewTextBoxColumn151"
        Me.DataGridViewTextBoxColumn151.Width = 150
        '
        'DataGridViewTextBoxColumn152
        '
        Me.DataGridViewTextBoxColumn152.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn152.DataPropertyName = "DS_PRAZO_ENTREGA"
        Me.DataGridViewTextBoxColumn152.HeaderText = "Prazo Entrega"
        Me.DataGridViewTextBoxColumn152.Name = "DataGridViewTextBoxColumn152"
        Me.DataGridViewTextBoxColumn152.Width = 125
        '
        'DataGridViewTextBoxColumn153
        '
        Me.DataGridViewTextBoxColumn153.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn153.DataPropertyName = "DS_CARTEIRA"
        Me.DataGridViewTextBoxColumn153.HeaderText = "Carteira"
        Me.DataGridViewTextBoxColumn153.Name = "DataGridViewTextBoxColumn153"
        Me.DataGridViewTextBoxColumn153.Width = 85
        '
        'DataGridViewTextBoxColumn154
        '
        Me.DataGridViewTextBoxColumn154.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn154.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DataGridViewTextBoxColumn154.HeaderText = "Forma Pagamento"
        Me.DataGridViewTextBoxColumn154.Name = "DataGridViewTextBoxColumn154"
        Me.DataGridViewTextBoxColumn154.Width = 150
        '
        'DataGridViewTextBoxColumn155
        '
        Me.DataGridViewTextBoxColumn155.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn155.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle94.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn155.DefaultCellStyle = DataGridViewCellStyle94
        Me.DataGridViewTextBoxColumn155.HeaderText = "Vl. Total"
        Me.DataGridViewTextBoxColumn155.Name = "DataGridViewTextBoxColumn155"
        Me.DataGridViewTextBoxColumn155.Width = 125
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.tab_Produtos)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1436, 449)
        Me.TabPage4.TabIndex = 6
        Me.TabPage4.Text = "Produtos"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'tab_Produtos
        '
        Me.tab_Produtos.Controls.Add(Me.tab_Produtos_UltimaVenda)
        Me.tab_Produtos.Controls.Add(Me.tab_Produtos_Faturamento)
        Me.tab_Produtos.Controls.Add(Me.tab_Produtos_PDV)
        Me.tab_Produtos.Controls.Add(Me.tab_Produtos_Outras_NF)
        Me.tab_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Produtos.Location = New System.Drawing.Point(3, 3)
        Me.tab_Produtos.Name = "tab_Produtos"
        Me.tab_Produtos.SelectedIndex = 0
        Me.tab_Produtos.Size = New System.Drawing.Size(1430, 443)
        Me.tab_Produtos.TabIndex = 29
        '
        'tab_Produtos_UltimaVenda
        '
        Me.tab_Produtos_UltimaVenda.Controls.Add(Me.dgv_Produtos)
        Me.tab_Produtos_UltimaVenda.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos_UltimaVenda.Name = "tab_Produtos_UltimaVenda"
        Me.tab_Produtos_UltimaVenda.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos_UltimaVenda.Size = New System.Drawing.Size(1422, 417)
        Me.tab_Produtos_UltimaVenda.TabIndex = 0
        Me.tab_Produtos_UltimaVenda.Text = "Preço Última Venda"
        Me.tab_Produtos_UltimaVenda.UseVisualStyleBackColor = True
        '
        'dgv_Produtos
        '
        Me.dgv_Produtos.AllowUserToAddRows = False
        Me.dgv_Produtos.AllowUserToDeleteRows = False
        Me.dgv_Produtos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Produtos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Produtos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL_ULTIMA_VENDA, Me.CD_IDENTIFICACAO_ULTIMA_VENDA, Me.DS_MATERIAL_ULTIMA_VENDA, Me.DS_INFO_ADICIONAL_NFE_ULTIMA_VENDA, Me.DS_UNIDADE_ULTIMA_VENDA, Me.DT_ULTIMA_VENDA, Me.VL_ULTIMA_VENDA, Me.VL_LIQUIDO})
        Me.dgv_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Produtos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Produtos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Produtos.Name = "dgv_Produtos"
        DataGridViewCellStyle95.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Produtos.RowsDefaultCellStyle = DataGridViewCellStyle95
        Me.dgv_Produtos.RowTemplate.Height = 16
        Me.dgv_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos.Size = New System.Drawing.Size(1416, 411)
        Me.dgv_Produtos.TabIndex = 26
        '
        'CD_MATERIAL_ULTIMA_VENDA
        '
        Me.CD_MATERIAL_ULTIMA_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_ULTIMA_VENDA.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL_ULTIMA_VENDA.HeaderText = "Cód."
        Me.CD_MATERIAL_ULTIMA_VENDA.Name = "CD_MATERIAL_ULTIMA_VENDA"
        '
        'CD_IDENTIFICACAO_ULTIMA_VENDA
        '
        Me.CD_IDENTIFICACAO_ULTIMA_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO_ULTIMA_VENDA.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO_ULTIMA_VENDA.HeaderText = "Cód. Identific."
        Me.CD_IDENTIFICACAO_ULTIMA_VENDA.Name = "CD_IDENTIFICACAO_ULTIMA_VENDA"
        Me.CD_IDENTIFICACAO_ULTIMA_VENDA.Width = 115
        '
        'DS_MATERIAL_ULTIMA_VENDA
        '
        Me.DS_MATERIAL_ULTIMA_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ULTIMA_VENDA.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_ULTIMA_VENDA.HeaderText = "Produto"
        Me.DS_MATERIAL_ULTIMA_VENDA.Name = "DS_MATERIAL_ULTIMA_VENDA"
        '
        'DS_INFO_ADICIONAL_NFE_ULTIMA_VENDA
        '
        Me.DS_INFO_ADICIONAL_NFE_ULTIMA_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_INFO_ADICIONAL_NFE_ULTIMA_VENDA.DataPropertyName = "DS_INFO_ADICIONAL_NFE"
        Me.DS_INFO_ADICIONAL_NFE_ULTIMA_VENDA.HeaderText = "Observação Item"
        Me.DS_INFO_ADICIONAL_NFE_ULTIMA_VENDA.Name = "DS_INFO_ADICIONAL_NFE_ULTIMA_VENDA"
        Me.DS_INFO_ADICIONAL_NFE_ULTIMA_VENDA.Width = 250
        '
        'DS_UNIDADE_ULTIMA_VENDA
        '
        Me.DS_UNIDADE_ULTIMA_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_ULTIMA_VENDA.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle96.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_ULTIMA_VENDA.DefaultCellStyle = DataGridViewCellStyle96
        Me.DS_UNIDADE_ULTIMA_VENDA.HeaderText = "UN"
        Me.DS_UNIDADE_ULTIMA_VENDA.Name = "DS_UNIDADE_ULTIMA_VENDA"
        Me.DS_UNIDADE_ULTIMA_VENDA.Width = 50
        '
        'DT_ULTIMA_VENDA
        '
        Me.DT_ULTIMA_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ULTIMA_VENDA.DataPropertyName = "DT_ULTIMA_VENDA"
        DataGridViewCellStyle97.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle97.Format = "d"
        DataGridViewCellStyle97.NullValue = Nothing
        Me.DT_ULTIMA_VENDA.DefaultCellStyle = DataGridViewCellStyle97
        Me.DT_ULTIMA_VENDA.HeaderText = "Dt. Úlitma Venda"
        Me.DT_ULTIMA_VENDA.Name = "DT_ULTIMA_VENDA"
        Me.DT_ULTIMA_VENDA.Width = 125
        '
        'VL_ULTIMA_VENDA
        '
        Me.VL_ULTIMA_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ULTIMA_VENDA.DataPropertyName = "VL_ULTIMA_VENDA"
        DataGridViewCellStyle98.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle98.Format = "N2"
        DataGridViewCellStyle98.NullValue = Nothing
        Me.VL_ULTIMA_VENDA.DefaultCellStyle = DataGridViewCellStyle98
        Me.VL_ULTIMA_VENDA.HeaderText = "Valor Unitário Última Venda"
        Me.VL_ULTIMA_VENDA.Name = "VL_ULTIMA_VENDA"
        Me.VL_ULTIMA_VENDA.Width = 185
        '
        'VL_LIQUIDO
        '
        Me.VL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIQUIDO.DataPropertyName = "VL_LIQUIDO"
        DataGridViewCellStyle99.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle99
        Me.VL_LIQUIDO.HeaderText = "Valor Líquido Última Venda"
        Me.VL_LIQUIDO.Name = "VL_LIQUIDO"
        Me.VL_LIQUIDO.Width = 185
        '
        'tab_Produtos_Faturamento
        '
        Me.tab_Produtos_Faturamento.Controls.Add(Me.dgv_Faturamento_Produtos)
        Me.tab_Produtos_Faturamento.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos_Faturamento.Name = "tab_Produtos_Faturamento"
        Me.tab_Produtos_Faturamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos_Faturamento.Size = New System.Drawing.Size(1422, 417)
        Me.tab_Produtos_Faturamento.TabIndex = 1
        Me.tab_Produtos_Faturamento.Text = "Faturamento"
        Me.tab_Produtos_Faturamento.UseVisualStyleBackColor = True
        '
        'dgv_Faturamento_Produtos
        '
        Me.dgv_Faturamento_Produtos.AllowUserToAddRows = False
        Me.dgv_Faturamento_Produtos.AllowUserToDeleteRows = False
        Me.dgv_Faturamento_Produtos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Faturamento_Produtos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Faturamento_Produtos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Faturamento_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO_FATURAMENTO_PRODUTOS, Me.CD_MATERIAL_FATURAMENTO_PRODUTOS, Me.CD_IDENTIFICACAO_FATURAMENTO_PRODUTOS, Me.DS_MATERIAL_FATURAMENTO_PRODUTOS, Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_PRODUTOS, Me.DT_EMISSAO_FATURAMENTO, Me.DS_UNIDADE_FATURAMENTO_PRODUTOS, Me.NR_QUANTIDADE_FATURAMENTO_PRODUTOS, Me.VL_UNITARIO_FATURAMENTO_PRODUTOS, Me.VL_TOTAL_FATURAMENTO_PRODUTOS})
        Me.dgv_Faturamento_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Faturamento_Produtos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Faturamento_Produtos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Faturamento_Produtos.Name = "dgv_Faturamento_Produtos"
        DataGridViewCellStyle100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Faturamento_Produtos.RowsDefaultCellStyle = DataGridViewCellStyle100
        Me.dgv_Faturamento_Produtos.RowTemplate.Height = 16
        Me.dgv_Faturamento_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Faturamento_Produtos.Size = New System.Drawing.Size(1416, 411)
        Me.dgv_Faturamento_Produtos.TabIndex = 28
        '
        'CD_LANCAMENTO_FATURAMENTO_PRODUTOS
        '
        Me.CD_LANCAMENTO_FATURAMENTO_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_FATURAMENTO_PRODUTOS.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO_FATURAMENTO_PRODUTOS.HeaderText = "Lanc."
        Me.CD_LANCAMENTO_FATURAMENTO_PRODUTOS.Name = "CD_LANCAMENTO_FATURAMENTO_PRODUTOS"
        '
        'CD_MATERIAL_FATURAMENTO_PRODUTOS
        '
        Me.CD_MATERIAL_FATURAMENTO_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_FATURAMENTO_PRODUTOS.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL_FATURAMENTO_PRODUTOS.HeaderText = "Cód."
        Me.CD_MATERIAL_FATURAMENTO_PRODUTOS.Name = "CD_MATERIAL_FATURAMENTO_PRODUTOS"
        '
        'CD_IDENTIFICACAO_FATURAMENTO_PRODUTOS
        '
        Me.CD_IDENTIFICACAO_FATURAMENTO_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO_FATURAMENTO_PRODUTOS.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO_FATURAMENTO_PRODUTOS.HeaderText = "Cód. Identific."
        Me.CD_IDENTIFICACAO_FATURAMENTO_PRODUTOS.Name = "CD_IDENTIFICACAO_FATURAMENTO_PRODUTOS"
        Me.CD_IDENTIFICACAO_FATURAMENTO_PRODUTOS.Width = 115
        '
        'DS_MATERIAL_FATURAMENTO_PRODUTOS
        '
        Me.DS_MATERIAL_FATURAMENTO_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_FATURAMENTO_PRODUTOS.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_FATURAMENTO_PRODUTOS.HeaderText = "Produto"
        Me.DS_MATERIAL_FATURAMENTO_PRODUTOS.Name = "DS_MATERIAL_FATURAMENTO_PRODUTOS"
        '
        'DS_INFO_ADICIONAL_NFE_FATURAMENTO_PRODUTOS
        '
        Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_PRODUTOS.DataPropertyName = "DS_INFO_ADICIONAL_NFE"
        Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_PRODUTOS.HeaderText = "Observação Item"
        Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_PRODUTOS.Name = "DS_INFO_ADICIONAL_NFE_FATURAMENTO_PRODUTOS"
        Me.DS_INFO_ADICIONAL_NFE_FATURAMENTO_PRODUTOS.Width = 250
        '
        'DT_EMISSAO_FATURAMENTO
        '
        Me.DT_EMISSAO_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_FATURAMENTO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle101.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle101.Format = "d"
        DataGridViewCellStyle101.NullValue = Nothing
        DataGridViewCellStyle101.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DT_EMISSAO_FATURAMENTO.DefaultCellStyle = DataGridViewCellStyle101
        Me.DT_EMISSAO_FATURAMENTO.HeaderText = "Dt. Emissão"
        Me.DT_EMISSAO_FATURAMENTO.Name = "DT_EMISSAO_FATURAMENTO"
        '
        'DS_UNIDADE_FATURAMENTO_PRODUTOS
        '
        Me.DS_UNIDADE_FATURAMENTO_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_FATURAMENTO_PRODUTOS.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle102.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_FATURAMENTO_PRODUTOS.DefaultCellStyle = DataGridViewCellStyle102
        Me.DS_UNIDADE_FATURAMENTO_PRODUTOS.HeaderText = "UN"
        Me.DS_UNIDADE_FATURAMENTO_PRODUTOS.Name = "DS_UNIDADE_FATURAMENTO_PRODUTOS"
        Me.DS_UNIDADE_FATURAMENTO_PRODUTOS.Width = 45
        '
        'NR_QUANTIDADE_FATURAMENTO_PRODUTOS
        '
        Me.NR_QUANTIDADE_FATURAMENTO_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURAMENTO_PRODUTOS.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle103.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_FATURAMENTO_PRODUTOS.DefaultCellStyle = DataGridViewCellStyle103
        Me.NR_QUANTIDADE_FATURAMENTO_PRODUTOS.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_FATURAMENTO_PRODUTOS.Name = "NR_QUANTIDADE_FATURAMENTO_PRODUTOS"
        '
        'VL_UNITARIO_FATURAMENTO_PRODUTOS
        '
        Me.VL_UNITARIO_FATURAMENTO_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_FATURAMENTO_PRODUTOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle104.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_FATURAMENTO_PRODUTOS.DefaultCellStyle = DataGridViewCellStyle104
        Me.VL_UNITARIO_FATURAMENTO_PRODUTOS.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_FATURAMENTO_PRODUTOS.Name = "VL_UNITARIO_FATURAMENTO_PRODUTOS"
        '
        'VL_TOTAL_FATURAMENTO_PRODUTOS
        '
        Me.VL_TOTAL_FATURAMENTO_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_FATURAMENTO_PRODUTOS.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle105.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle105.Format = "N2"
        DataGridViewCellStyle105.NullValue = Nothing
        Me.VL_TOTAL_FATURAMENTO_PRODUTOS.DefaultCellStyle = DataGridViewCellStyle105
        Me.VL_TOTAL_FATURAMENTO_PRODUTOS.HeaderText = "Valor Total"
        Me.VL_TOTAL_FATURAMENTO_PRODUTOS.Name = "VL_TOTAL_FATURAMENTO_PRODUTOS"
        Me.VL_TOTAL_FATURAMENTO_PRODUTOS.Width = 200
        '
        'tab_Produtos_PDV
        '
        Me.tab_Produtos_PDV.Controls.Add(Me.dgv_PDV_Produtos)
        Me.tab_Produtos_PDV.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos_PDV.Name = "tab_Produtos_PDV"
        Me.tab_Produtos_PDV.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos_PDV.Size = New System.Drawing.Size(1422, 417)
        Me.tab_Produtos_PDV.TabIndex = 2
        Me.tab_Produtos_PDV.Text = "PDV / Cupom Fiscal"
        Me.tab_Produtos_PDV.UseVisualStyleBackColor = True
        '
        'dgv_PDV_Produtos
        '
        Me.dgv_PDV_Produtos.AllowUserToAddRows = False
        Me.dgv_PDV_Produtos.AllowUserToDeleteRows = False
        Me.dgv_PDV_Produtos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_PDV_Produtos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_PDV_Produtos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_PDV_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PDV_PRODUTOS, Me.CD_MATERIAL_PDV_PRODUTOS, Me.DS_MATERIAL_PDV_PRODUTOS, Me.DT_LANCAMENTO_CUPOM_FISCAL, Me.DS_UNIDADE_PDV_PRODUTOS, Me.VL_UNITARIO_PDV_PRODUTOS, Me.NR_QUANTIDADE_PDV_PRODUTOS, Me.VL_TOTAL_PDV_PRODUTOS})
        Me.dgv_PDV_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_PDV_Produtos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_PDV_Produtos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_PDV_Produtos.Name = "dgv_PDV_Produtos"
        DataGridViewCellStyle106.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_PDV_Produtos.RowsDefaultCellStyle = DataGridViewCellStyle106
        Me.dgv_PDV_Produtos.RowTemplate.Height = 16
        Me.dgv_PDV_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_PDV_Produtos.Size = New System.Drawing.Size(1416, 411)
        Me.dgv_PDV_Produtos.TabIndex = 32
        '
        'CD_PDV_PRODUTOS
        '
        Me.CD_PDV_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PDV_PRODUTOS.DataPropertyName = "CD_PDV"
        DataGridViewCellStyle107.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.CD_PDV_PRODUTOS.DefaultCellStyle = DataGridViewCellStyle107
        Me.CD_PDV_PRODUTOS.HeaderText = "Lanc."
        Me.CD_PDV_PRODUTOS.Name = "CD_PDV_PRODUTOS"
        '
        'CD_MATERIAL_PDV_PRODUTOS
        '
        Me.CD_MATERIAL_PDV_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_PDV_PRODUTOS.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle108.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.CD_MATERIAL_PDV_PRODUTOS.DefaultCellStyle = DataGridViewCellStyle108
        Me.CD_MATERIAL_PDV_PRODUTOS.HeaderText = "Cód."
        Me.CD_MATERIAL_PDV_PRODUTOS.Name = "CD_MATERIAL_PDV_PRODUTOS"
        '
        'DS_MATERIAL_PDV_PRODUTOS
        '
        Me.DS_MATERIAL_PDV_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_PDV_PRODUTOS.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_PDV_PRODUTOS.HeaderText = "Material"
        Me.DS_MATERIAL_PDV_PRODUTOS.Name = "DS_MATERIAL_PDV_PRODUTOS"
        '
        'DT_LANCAMENTO_CUPOM_FISCAL
        '
        Me.DT_LANCAMENTO_CUPOM_FISCAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_LANCAMENTO_CUPOM_FISCAL.DataPropertyName = "DT_LANCAMENTO"
        DataGridViewCellStyle109.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle109.Format = "d"
        DataGridViewCellStyle109.NullValue = Nothing
        DataGridViewCellStyle109.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DT_LANCAMENTO_CUPOM_FISCAL.DefaultCellStyle = DataGridViewCellStyle109
        Me.DT_LANCAMENTO_CUPOM_FISCAL.HeaderText = "Dt. Emissão"
        Me.DT_LANCAMENTO_CUPOM_FISCAL.Name = "DT_LANCAMENTO_CUPOM_FISCAL"
        '
        'DS_UNIDADE_PDV_PRODUTOS
        '
        Me.DS_UNIDADE_PDV_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_PDV_PRODUTOS.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle110.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_PDV_PRODUTOS.DefaultCellStyle = DataGridViewCellStyle110
        Me.DS_UNIDADE_PDV_PRODUTOS.HeaderText = "UN"
        Me.DS_UNIDADE_PDV_PRODUTOS.Name = "DS_UNIDADE_PDV_PRODUTOS"
        Me.DS_UNIDADE_PDV_PRODUTOS.Width = 40
        '
        'VL_UNITARIO_PDV_PRODUTOS
        '
        Me.VL_UNITARIO_PDV_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_PDV_PRODUTOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle111.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle111.Format = "N2"
        DataGridViewCellStyle111.NullValue = "0"
        Me.VL_UNITARIO_PDV_PRODUTOS.DefaultCellStyle = DataGridViewCellStyle111
        Me.VL_UNITARIO_PDV_PRODUTOS.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_PDV_PRODUTOS.Name = "VL_UNITARIO_PDV_PRODUTOS"
        Me.VL_UNITARIO_PDV_PRODUTOS.Width = 110
        '
        'NR_QUANTIDADE_PDV_PRODUTOS
        '
        Me.NR_QUANTIDADE_PDV_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PDV_PRODUTOS.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle112.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle112.Format = "N2"
        DataGridViewCellStyle112.NullValue = "0"
        Me.NR_QUANTIDADE_PDV_PRODUTOS.DefaultCellStyle = DataGridViewCellStyle112
        Me.NR_QUANTIDADE_PDV_PRODUTOS.HeaderText = "Nr. Quantidade"
        Me.NR_QUANTIDADE_PDV_PRODUTOS.Name = "NR_QUANTIDADE_PDV_PRODUTOS"
        Me.NR_QUANTIDADE_PDV_PRODUTOS.Width = 125
        '
        'VL_TOTAL_PDV_PRODUTOS
        '
        Me.VL_TOTAL_PDV_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_PDV_PRODUTOS.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle113.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle113.Format = "N2"
        DataGridViewCellStyle113.NullValue = Nothing
        Me.VL_TOTAL_PDV_PRODUTOS.DefaultCellStyle = DataGridViewCellStyle113
        Me.VL_TOTAL_PDV_PRODUTOS.HeaderText = "Valor Total"
        Me.VL_TOTAL_PDV_PRODUTOS.Name = "VL_TOTAL_PDV_PRODUTOS"
        Me.VL_TOTAL_PDV_PRODUTOS.Width = 125
        '
        'tab_Produtos_Outras_NF
        '
        Me.tab_Produtos_Outras_NF.Controls.Add(Me.dgv_NotasEmitidas_Itens)
        Me.tab_Produtos_Outras_NF.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos_Outras_NF.Name = "tab_Produtos_Outras_NF"
        Me.tab_Produtos_Outras_NF.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos_Outras_NF.Size = New System.Drawing.Size(1422, 417)
        Me.tab_Produtos_Outras_NF.TabIndex = 3
        Me.tab_Produtos_Outras_NF.Text = "Outras Notas"
        Me.tab_Produtos_Outras_NF.UseVisualStyleBackColor = True
        '
        'dgv_NotasEmitidas_Itens
        '
        Me.dgv_NotasEmitidas_Itens.AllowUserToAddRows = False
        Me.dgv_NotasEmitidas_Itens.AllowUserToDeleteRows = False
        Me.dgv_NotasEmitidas_Itens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_NotasEmitidas_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_NotasEmitidas_Itens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_NotasEmitidas_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_NOTA_OUTRAS_NF_ITEM, Me.CD_MATERIAL_OUTRAS_NF_ITEM, Me.CD_IDENTIFICACAO_OUTRAS_NF_ITEM, Me.DS_MATERIAL_OUTRAS_NF_ITEM, Me.DS_INFO_ADICIONAL_NFE_NF_ITEM, Me.DS_UNIDADE_OUTRAS_NF_ITEM, Me.NR_QUANTIDADE_OUTRAS_NF_ITEM, Me.VL_UNITARIO_OUTRAS_NF_ITEM, Me.VL_TOTAL_OUTRAS_NF_ITEM, Me.DT_EMISSAO_OUTRAS_NF_ITEM, Me.DT_DISTRATO_OUTRAS_NF_ITEM})
        Me.dgv_NotasEmitidas_Itens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_NotasEmitidas_Itens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_NotasEmitidas_Itens.Location = New System.Drawing.Point(3, 3)
        Me.dgv_NotasEmitidas_Itens.Name = "dgv_NotasEmitidas_Itens"
        DataGridViewCellStyle114.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_NotasEmitidas_Itens.RowsDefaultCellStyle = DataGridViewCellStyle114
        Me.dgv_NotasEmitidas_Itens.RowTemplate.Height = 16
        Me.dgv_NotasEmitidas_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_NotasEmitidas_Itens.Size = New System.Drawing.Size(1416, 411)
        Me.dgv_NotasEmitidas_Itens.TabIndex = 29
        '
        'CD_NOTA_OUTRAS_NF_ITEM
        '
        Me.CD_NOTA_OUTRAS_NF_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NOTA_OUTRAS_NF_ITEM.DataPropertyName = "CD_NOTA"
        Me.CD_NOTA_OUTRAS_NF_ITEM.HeaderText = "Lanc."
        Me.CD_NOTA_OUTRAS_NF_ITEM.Name = "CD_NOTA_OUTRAS_NF_ITEM"
        '
        'CD_MATERIAL_OUTRAS_NF_ITEM
        '
        Me.CD_MATERIAL_OUTRAS_NF_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_OUTRAS_NF_ITEM.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL_OUTRAS_NF_ITEM.HeaderText = "Cód."
        Me.CD_MATERIAL_OUTRAS_NF_ITEM.Name = "CD_MATERIAL_OUTRAS_NF_ITEM"
        Me.CD_MATERIAL_OUTRAS_NF_ITEM.Width = 75
        '
        'CD_IDENTIFICACAO_OUTRAS_NF_ITEM
        '
        Me.CD_IDENTIFICACAO_OUTRAS_NF_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO_OUTRAS_NF_ITEM.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO_OUTRAS_NF_ITEM.HeaderText = "Cód. Identific."
        Me.CD_IDENTIFICACAO_OUTRAS_NF_ITEM.Name = "CD_IDENTIFICACAO_OUTRAS_NF_ITEM"
        Me.CD_IDENTIFICACAO_OUTRAS_NF_ITEM.Width = 115
        '
        'DS_MATERIAL_OUTRAS_NF_ITEM
        '
        Me.DS_MATERIAL_OUTRAS_NF_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_OUTRAS_NF_ITEM.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_OUTRAS_NF_ITEM.HeaderText = "Produto"
        Me.DS_MATERIAL_OUTRAS_NF_ITEM.Name = "DS_MATERIAL_OUTRAS_NF_ITEM"
        '
        'DS_INFO_ADICIONAL_NFE_NF_ITEM
        '
        Me.DS_INFO_ADICIONAL_NFE_NF_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_INFO_ADICIONAL_NFE_NF_ITEM.DataPropertyName = "DS_INFO_ADICIONAL_NFE"
        Me.DS_INFO_ADICIONAL_NFE_NF_ITEM.HeaderText = "Observação Item"
        Me.DS_INFO_ADICIONAL_NFE_NF_ITEM.Name = "DS_INFO_ADICIONAL_NFE_NF_ITEM"
        Me.DS_INFO_ADICIONAL_NFE_NF_ITEM.Width = 250
        '
        'DS_UNIDADE_OUTRAS_NF_ITEM
        '
        Me.DS_UNIDADE_OUTRAS_NF_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_OUTRAS_NF_ITEM.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle115.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_OUTRAS_NF_ITEM.DefaultCellStyle = DataGridViewCellStyle115
        Me.DS_UNIDADE_OUTRAS_NF_ITEM.HeaderText = "UN"
        Me.DS_UNIDADE_OUTRAS_NF_ITEM.Name = "DS_UNIDADE_OUTRAS_NF_ITEM"
        Me.DS_UNIDADE_OUTRAS_NF_ITEM.Width = 45
        '
        'NR_QUANTIDADE_OUTRAS_NF_ITEM
        '
        Me.NR_QUANTIDADE_OUTRAS_NF_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_OUTRAS_NF_ITEM.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle116.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_OUTRAS_NF_ITEM.DefaultCellStyle = DataGridViewCellStyle116
        Me.NR_QUANTIDADE_OUTRAS_NF_ITEM.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_OUTRAS_NF_ITEM.Name = "NR_QUANTIDADE_OUTRAS_NF_ITEM"
        '
        'VL_UNITARIO_OUTRAS_NF_ITEM
        '
        Me.VL_UNITARIO_OUTRAS_NF_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_OUTRAS_NF_ITEM.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle117.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_OUTRAS_NF_ITEM.DefaultCellStyle = DataGridViewCellStyle117
        Me.VL_UNITARIO_OUTRAS_NF_ITEM.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_OUTRAS_NF_ITEM.Name = "VL_UNITARIO_OUTRAS_NF_ITEM"
        '
        'VL_TOTAL_OUTRAS_NF_ITEM
        '
        Me.VL_TOTAL_OUTRAS_NF_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_OUTRAS_NF_ITEM.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle118.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle118.Format = "N2"
        DataGridViewCellStyle118.NullValue = Nothing
        Me.VL_TOTAL_OUTRAS_NF_ITEM.DefaultCellStyle = DataGridViewCellStyle118
        Me.VL_TOTAL_OUTRAS_NF_ITEM.HeaderText = "Valor Total"
        Me.VL_TOTAL_OUTRAS_NF_ITEM.Name = "VL_TOTAL_OUTRAS_NF_ITEM"
        Me.VL_TOTAL_OUTRAS_NF_ITEM.Width = 200
        '
        'DT_EMISSAO_OUTRAS_NF_ITEM
        '
        Me.DT_EMISSAO_OUTRAS_NF_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_OUTRAS_NF_ITEM.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle119.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO_OUTRAS_NF_ITEM.DefaultCellStyle = DataGridViewCellStyle119
        Me.DT_EMISSAO_OUTRAS_NF_ITEM.HeaderText = "Dt. Emissão"
        Me.DT_EMISSAO_OUTRAS_NF_ITEM.Name = "DT_EMISSAO_OUTRAS_NF_ITEM"
        '
        'DT_DISTRATO_OUTRAS_NF_ITEM
        '
        Me.DT_DISTRATO_OUTRAS_NF_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_DISTRATO_OUTRAS_NF_ITEM.DataPropertyName = "DT_DISTRATO"
        DataGridViewCellStyle120.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_DISTRATO_OUTRAS_NF_ITEM.DefaultCellStyle = DataGridViewCellStyle120
        Me.DT_DISTRATO_OUTRAS_NF_ITEM.HeaderText = "Dt. Distrato"
        Me.DT_DISTRATO_OUTRAS_NF_ITEM.Name = "DT_DISTRATO_OUTRAS_NF_ITEM"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.tab_Servicos)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(1436, 449)
        Me.TabPage5.TabIndex = 7
        Me.TabPage5.Text = "Serviços"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'tab_Servicos
        '
        Me.tab_Servicos.Controls.Add(Me.tab_Faturamento_Servicos)
        Me.tab_Servicos.Controls.Add(Me.tab_Notas_Emitidas_Servicos)
        Me.tab_Servicos.Controls.Add(Me.tab_Requisicao_Servicos)
        Me.tab_Servicos.Controls.Add(Me.tab_Orcamentos_Servicos)
        Me.tab_Servicos.Controls.Add(Me.tab_Ordem_Servico_Servicos)
        Me.tab_Servicos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Servicos.Location = New System.Drawing.Point(3, 3)
        Me.tab_Servicos.Name = "tab_Servicos"
        Me.tab_Servicos.SelectedIndex = 0
        Me.tab_Servicos.Size = New System.Drawing.Size(1430, 443)
        Me.tab_Servicos.TabIndex = 28
        '
        'tab_Faturamento_Servicos
        '
        Me.tab_Faturamento_Servicos.Controls.Add(Me.dgv_Faturamento_Servicos)
        Me.tab_Faturamento_Servicos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Faturamento_Servicos.Name = "tab_Faturamento_Servicos"
        Me.tab_Faturamento_Servicos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Faturamento_Servicos.Size = New System.Drawing.Size(1422, 417)
        Me.tab_Faturamento_Servicos.TabIndex = 0
        Me.tab_Faturamento_Servicos.Text = "Faturamento"
        Me.tab_Faturamento_Servicos.UseVisualStyleBackColor = True
        '
        'dgv_Faturamento_Servicos
        '
        Me.dgv_Faturamento_Servicos.AllowUserToAddRows = False
    End Sub

End Class
