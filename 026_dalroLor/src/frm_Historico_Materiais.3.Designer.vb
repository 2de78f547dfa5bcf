Partial Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.VL_TOTAL_ITEM_NF.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_ITEM_NF.DefaultCellStyle = DataGridViewCellStyle2
        Me.VL_TOTAL_ITEM_NF.HeaderText = "Total"
        Me.VL_TOTAL_ITEM_NF.Name = "VL_TOTAL_ITEM_NF"
        Me.VL_TOTAL_ITEM_NF.ReadOnly = True
        Me.VL_TOTAL_ITEM_NF.Width = 110
        Me.VL_TOTAL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_LIQUIDO.DataPropertyName = "VL_TOTAL_LIQUIDO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle3
        Me.VL_TOTAL_LIQUIDO.HeaderText = "Total Liquido"
        Me.VL_TOTAL_LIQUIDO.Name = "VL_TOTAL_LIQUIDO"
        Me.VL_TOTAL_LIQUIDO.ReadOnly = True
        Me.VL_TOTAL_LIQUIDO.Width = 120
        '
        'tab_OutrasNF
        '
        Me.tab_OutrasNF.Controls.Add(Me.dgv_OutrasNF)
        Me.tab_OutrasNF.Location = New System.Drawing.Point(4, 22)
        Me.tab_OutrasNF.Name = "tab_OutrasNF"
        Me.tab_OutrasNF.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_OutrasNF.Size = New System.Drawing.Size(1356, 379)
        Me.tab_OutrasNF.TabIndex = 10
        Me.tab_OutrasNF.Text = "Outras NF"
        Me.tab_OutrasNF.UseVisualStyleBackColor = True
        '
        'dgv_OutrasNF
        '
        Me.dgv_OutrasNF.AllowUserToAddRows = False
        Me.dgv_OutrasNF.AllowUserToDeleteRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_OutrasNF.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgv_OutrasNF.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_OutrasNF.BackgroundColor = System.Drawing.Color.White
        Me.dgv_OutrasNF.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_OutrasNF.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn8, Me.CD_NOTA, Me.DataGridViewTextBoxColumn10, Me.DT_DISTRATO_OUTRAS_NF, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.NR_FATOR_CONVERSAO_OUTRAS, Me.DataGridViewTextBoxColumn13, Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS, Me.DataGridViewTextBoxColumn14, Me.VL_UNITARIO_CONVERTIDO_OUTRAS})
        Me.dgv_OutrasNF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_OutrasNF.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_OutrasNF.Location = New System.Drawing.Point(3, 3)
        Me.dgv_OutrasNF.Name = "dgv_OutrasNF"
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_OutrasNF.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgv_OutrasNF.RowTemplate.Height = 16
        Me.dgv_OutrasNF.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_OutrasNF.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_OutrasNF.TabIndex = 22
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn3.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn3.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 40
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn8.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 40
        '
        'CD_NOTA
        '
        Me.CD_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NOTA.DataPropertyName = "CD_NOTA"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_NOTA.DefaultCellStyle = DataGridViewCellStyle8
        Me.CD_NOTA.HeaderText = "Lanc."
        Me.CD_NOTA.Name = "CD_NOTA"
        Me.CD_NOTA.Width = 66
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.Format = "d"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn10.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Width = 85
        '
        'DT_DISTRATO_OUTRAS_NF
        '
        Me.DT_DISTRATO_OUTRAS_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_DISTRATO_OUTRAS_NF.DataPropertyName = "DT_DISTRATO"
        Me.DT_DISTRATO_OUTRAS_NF.HeaderText = "Dt. Distrato"
        Me.DT_DISTRATO_OUTRAS_NF.Name = "DT_DISTRATO_OUTRAS_NF"
        Me.DT_DISTRATO_OUTRAS_NF.Width = 95
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "NR_DOCUMENTO"
        Me.DataGridViewTextBoxColumn11.HeaderText = "Documento"
        Me.DataGridViewTextBoxColumn11.MinimumWidth = 150
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Width = 150
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "DS_ENTIDADE"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn12.HeaderText = "Cliente"
        Me.DataGridViewTextBoxColumn12.MinimumWidth = 150
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        '
        'NR_FATOR_CONVERSAO_OUTRAS
        '
        Me.NR_FATOR_CONVERSAO_OUTRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_FATOR_CONVERSAO_OUTRAS.DataPropertyName = "NR_FATOR_CONVERSAO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_FATOR_CONVERSAO_OUTRAS.DefaultCellStyle = DataGridViewCellStyle11
        Me.NR_FATOR_CONVERSAO_OUTRAS.HeaderText = "Fator. Conv."
        Me.NR_FATOR_CONVERSAO_OUTRAS.Name = "NR_FATOR_CONVERSAO_OUTRAS"
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn13.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        '
        'NR_QUANTIDADE_CONVERTIDA_OUTRAS
        '
        Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.DataPropertyName = "NR_QUANTIDADE_CONVERTIDA"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.HeaderText = "Qtde. Conv."
        Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.Name = "NR_QUANTIDADE_CONVERTIDA_OUTRAS"
        Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.Width = 125
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn14.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn14.HeaderText = "Valor Unitário"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.Width = 125
        '
        'VL_UNITARIO_CONVERTIDO_OUTRAS
        '
        Me.VL_UNITARIO_CONVERTIDO_OUTRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_CONVERTIDO_OUTRAS.DataPropertyName = "VL_UNITARIO_CONVERTIDO"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_CONVERTIDO_OUTRAS.DefaultCellStyle = DataGridViewCellStyle15
        Me.VL_UNITARIO_CONVERTIDO_OUTRAS.HeaderText = "Vl. Unitário Conv."
        Me.VL_UNITARIO_CONVERTIDO_OUTRAS.Name = "VL_UNITARIO_CONVERTIDO_OUTRAS"
        Me.VL_UNITARIO_CONVERTIDO_OUTRAS.Width = 125
        '
        'tab_Compras
        '
        Me.tab_Compras.Controls.Add(Me.dgv_Compras)
        Me.tab_Compras.Location = New System.Drawing.Point(4, 22)
        Me.tab_Compras.Name = "tab_Compras"
        Me.tab_Compras.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Compras.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Compras.TabIndex = 1
        Me.tab_Compras.Text = "Compras"
        Me.tab_Compras.UseVisualStyleBackColor = True
        '
        'dgv_Compras
        '
        Me.dgv_Compras.AllowUserToAddRows = False
        Me.dgv_Compras.AllowUserToDeleteRows = False
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Compras.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle16
        Me.dgv_Compras.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Compras.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Compras.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Compras.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.CD_ENTRADA, Me.DataGridViewTextBoxColumn6, Me.DT_RECEBIMENTO_NF, Me.NR_DOC, Me.DataGridViewTextBoxColumn5, Me.VL_CUSTO_OPERACAO, Me.NR_FATOR_CONVERSAO_COMPRA, Me.NR_QUANTIDADE_COMPRA, Me.NR_QUANTIDADE_CONVERTIDA_COMPRA, Me.VL_UNITARIO_COMPRA, Me.VL_UNITARIO_CONVERTIDO_COMPRA, Me.VL_UNITARIO_LIQUIDO, Me.AL_IPI_COMPRA, Me.VL_FRETE_COMPRA, Me.VL_FRETEAP_COMPRA, Me.AL_ICMS_COMPRA, Me.VL_ICMS_COMPRA, Me.AL_ICMS_ST_COMPRA, Me.VL_ICMS_ST_COMPRA, Me.MVA_COMPRA})
        Me.dgv_Compras.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Compras.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Compras.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Compras.Name = "dgv_Compras"
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Compras.RowsDefaultCellStyle = DataGridViewCellStyle17
        Me.dgv_Compras.RowTemplate.Height = 16
        Me.dgv_Compras.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Compras.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Compras.TabIndex = 22
        '
        'tab_Cotacao
        '
        Me.tab_Cotacao.Controls.Add(Me.dgv_Cotacao)
        Me.tab_Cotacao.Location = New System.Drawing.Point(4, 22)
        Me.tab_Cotacao.Name = "tab_Cotacao"
        Me.tab_Cotacao.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Cotacao.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Cotacao.TabIndex = 2
        Me.tab_Cotacao.Text = "Cotações"
        Me.tab_Cotacao.UseVisualStyleBackColor = True
        '
        'dgv_Cotacao
        '
        Me.dgv_Cotacao.AllowUserToAddRows = False
        Me.dgv_Cotacao.AllowUserToDeleteRows = False
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Cotacao.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle18
        Me.dgv_Cotacao.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Cotacao.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Cotacao.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Cotacao.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.CD_COTACAO, Me.DataGridViewTextBoxColumn21, Me.DS_FRETE_COTACAO, Me.DS_FORNECEDOR, Me.DS_OBS_COTACAO, Me.DS_MOEDA_COTACAO, Me.NR_QUANTIDADE, Me.Column3, Me.AL_ICMS_COTACAO, Me.AL_IPI_COTACAO, Me.PR_REDUCAO_COTACAO, Me.VL_ICMS_COTACAO, Me.VL_ICMS_SUBST_COTACAO, Me.VL_CUSTO_COTACAO, Me.VL_FRETE_COTACAO})
        Me.dgv_Cotacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Cotacao.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Cotacao.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Cotacao.Name = "dgv_Cotacao"
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Cotacao.RowsDefaultCellStyle = DataGridViewCellStyle19
        Me.dgv_Cotacao.RowTemplate.Height = 16
        Me.dgv_Cotacao.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Cotacao.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Cotacao.TabIndex = 23
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn17.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewTextBoxColumn17.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn17.Frozen = True
        Me.DataGridViewTextBoxColumn17.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.Width = 40
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn18.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTextBoxColumn18.Frozen = True
        Me.DataGridViewTextBoxColumn18.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.Width = 40
        '
        'CD_COTACAO
        '
        Me.CD_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_COTACAO.DataPropertyName = "CD_COTACAO"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_COTACAO.DefaultCellStyle = DataGridViewCellStyle22
        Me.CD_COTACAO.Frozen = True
        Me.CD_COTACAO.HeaderText = "Lanc."
        Me.CD_COTACAO.Name = "CD_COTACAO"
        Me.CD_COTACAO.Width = 66
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn21.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "d"
        DataGridViewCellStyle23.NullValue = Nothing
        Me.DataGridViewTextBoxColumn21.DefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridViewTextBoxColumn21.Frozen = True
        Me.DataGridViewTextBoxColumn21.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.Width = 85
        '
        'DS_FRETE_COTACAO
        '
        Me.DS_FRETE_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FRETE_COTACAO.DataPropertyName = "DS_FRETE"
        Me.DS_FRETE_COTACAO.Frozen = True
        Me.DS_FRETE_COTACAO.HeaderText = "Frete"
        Me.DS_FRETE_COTACAO.Name = "DS_FRETE_COTACAO"
        Me.DS_FRETE_COTACAO.Width = 150
        '
        'DS_FORNECEDOR
        '
        Me.DS_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORNECEDOR.DataPropertyName = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.Frozen = True
        Me.DS_FORNECEDOR.HeaderText = "Fornecedor"
        Me.DS_FORNECEDOR.MinimumWidth = 200
        Me.DS_FORNECEDOR.Name = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.Width = 200
        '
        'DS_OBS_COTACAO
        '
        Me.DS_OBS_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_COTACAO.DataPropertyName = "DS_OBS"
        Me.DS_OBS_COTACAO.HeaderText = "Observações"
        Me.DS_OBS_COTACAO.Name = "DS_OBS_COTACAO"
        Me.DS_OBS_COTACAO.Width = 200
        '
        'DS_MOEDA_COTACAO
        '
        Me.DS_MOEDA_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MOEDA_COTACAO.DataPropertyName = "DS_MOEDA"
        Me.DS_MOEDA_COTACAO.HeaderText = "Moeda"
        Me.DS_MOEDA_COTACAO.Name = "DS_MOEDA_COTACAO"
        Me.DS_MOEDA_COTACAO.Width = 65
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column3.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle24
        Me.Column3.HeaderText = "Valor Unitário"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 125
        '
        'AL_ICMS_COTACAO
        '
        Me.AL_ICMS_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_ICMS_COTACAO.DataPropertyName = "AL_ICMS"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_ICMS_COTACAO.DefaultCellStyle = DataGridViewCellStyle25
        Me.AL_ICMS_COTACAO.HeaderText = "Al. Icms"
        Me.AL_ICMS_COTACAO.Name = "AL_ICMS_COTACAO"
        Me.AL_ICMS_COTACAO.Width = 75
        '
        'AL_IPI_COTACAO
        '
        Me.AL_IPI_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_IPI_COTACAO.DataPropertyName = "AL_IPI"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_IPI_COTACAO.DefaultCellStyle = DataGridViewCellStyle26
        Me.AL_IPI_COTACAO.HeaderText = "Al. Ipi"
        Me.AL_IPI_COTACAO.Name = "AL_IPI_COTACAO"
        Me.AL_IPI_COTACAO.Width = 65
        '
        'PR_REDUCAO_COTACAO
        '
        Me.PR_REDUCAO_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_REDUCAO_COTACAO.DataPropertyName = "PR_REDUCAO"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PR_REDUCAO_COTACAO.DefaultCellStyle = DataGridViewCellStyle27
        Me.PR_REDUCAO_COTACAO.HeaderText = "% Red."
        Me.PR_REDUCAO_COTACAO.Name = "PR_REDUCAO_COTACAO"
        Me.PR_REDUCAO_COTACAO.Width = 80
        '
        'VL_ICMS_COTACAO
        '
        Me.VL_ICMS_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ICMS_COTACAO.DataPropertyName = "VL_ICMS"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_ICMS_COTACAO.DefaultCellStyle = DataGridViewCellStyle28
        Me.VL_ICMS_COTACAO.HeaderText = "Vl. Icms"
        Me.VL_ICMS_COTACAO.Name = "VL_ICMS_COTACAO"
        '
        'VL_ICMS_SUBST_COTACAO
        '
        Me.VL_ICMS_SUBST_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ICMS_SUBST_COTACAO.DataPropertyName = "VL_ICMS_SUBST"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_ICMS_SUBST_COTACAO.DefaultCellStyle = DataGridViewCellStyle29
        Me.VL_ICMS_SUBST_COTACAO.HeaderText = "Vl. Icms Subst."
        Me.VL_ICMS_SUBST_COTACAO.Name = "VL_ICMS_SUBST_COTACAO"
        Me.VL_ICMS_SUBST_COTACAO.Width = 115
        '
        'VL_CUSTO_COTACAO
        '
        Me.VL_CUSTO_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_COTACAO.DataPropertyName = "VL_CUSTO"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.Format = "N4"
        DataGridViewCellStyle30.NullValue = Nothing
        Me.VL_CUSTO_COTACAO.DefaultCellStyle = DataGridViewCellStyle30
        Me.VL_CUSTO_COTACAO.HeaderText = "Vl. Custo"
        Me.VL_CUSTO_COTACAO.Name = "VL_CUSTO_COTACAO"
        '
        'VL_FRETE_COTACAO
        '
        Me.VL_FRETE_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_FRETE_COTACAO.DataPropertyName = "VL_FRETE"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_FRETE_COTACAO.DefaultCellStyle = DataGridViewCellStyle31
        Me.VL_FRETE_COTACAO.HeaderText = "Vl. Frete"
        Me.VL_FRETE_COTACAO.Name = "VL_FRETE_COTACAO"
        '
        'tab_Solicitacao
        '
        Me.tab_Solicitacao.Controls.Add(Me.dgv_Solicitacao)
        Me.tab_Solicitacao.Location = New System.Drawing.Point(4, 22)
        Me.tab_Solicitacao.Name = "tab_Solicitacao"
        Me.tab_Solicitacao.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Solicitacao.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Solicitacao.TabIndex = 3
        Me.tab_Solicitacao.Text = "Solicitações"
        Me.tab_Solicitacao.UseVisualStyleBackColor = True
        '
        'dgv_Solicitacao
        '
        Me.dgv_Solicitacao.AllowUserToAddRows = False
        Me.dgv_Solicitacao.AllowUserToDeleteRows = False
        DataGridViewCellStyle32.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Solicitacao.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle32
        Me.dgv_Solicitacao.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Solicitacao.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Solicitacao.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Solicitacao.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn25, Me.CD_SOLICITACAO, Me.DATA_EMISSAO, Me.CD_STATUS, Me.VL_TOTAL, Me.DS_FORMA_PAGAMENTO})
        Me.dgv_Solicitacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Solicitacao.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Solicitacao.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Solicitacao.Name = "dgv_Solicitacao"
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Solicitacao.RowsDefaultCellStyle = DataGridViewCellStyle33
        Me.dgv_Solicitacao.RowTemplate.Height = 16
        Me.dgv_Solicitacao.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Solicitacao.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Solicitacao.TabIndex = 24
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn23.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn23.DefaultCellStyle = DataGridViewCellStyle34
        Me.DataGridViewTextBoxColumn23.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn23.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.Width = 40
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn25.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn25.DefaultCellStyle = DataGridViewCellStyle35
        Me.DataGridViewTextBoxColumn25.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.Width = 40
        '
        'CD_SOLICITACAO
        '
        Me.CD_SOLICITACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SOLICITACAO.DataPropertyName = "CD_SOLICITACAO"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_SOLICITACAO.DefaultCellStyle = DataGridViewCellStyle36
        Me.CD_SOLICITACAO.HeaderText = "Lanc."
        Me.CD_SOLICITACAO.Name = "CD_SOLICITACAO"
        Me.CD_SOLICITACAO.Width = 66
        '
        'DATA_EMISSAO
        '
        Me.DATA_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DATA_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DATA_EMISSAO.DefaultCellStyle = DataGridViewCellStyle37
        Me.DATA_EMISSAO.HeaderText = "Emissão"
        Me.DATA_EMISSAO.Name = "DATA_EMISSAO"
        Me.DATA_EMISSAO.Width = 85
        '
        'CD_STATUS
        '
        Me.CD_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CD_STATUS.DataPropertyName = "DS_SOLICITANTE"
        Me.CD_STATUS.HeaderText = "Solicitante"
        Me.CD_STATUS.MinimumWidth = 150
        Me.CD_STATUS.Name = "CD_STATUS"
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle38
        Me.VL_TOTAL.HeaderText = "Quantidade"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.Width = 120
        '
        'DS_FORMA_PAGAMENTO
        '
        Me.DS_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DS_FORMA_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle39
        Me.DS_FORMA_PAGAMENTO.HeaderText = "Valor Unitário"
        Me.DS_FORMA_PAGAMENTO.Name = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.Width = 125
        '
        'tab_Ordem_Compra
        '
        Me.tab_Ordem_Compra.Controls.Add(Me.dgv_OrdemCompra)
        Me.tab_Ordem_Compra.Location = New System.Drawing.Point(4, 22)
        Me.tab_Ordem_Compra.Name = "tab_Ordem_Compra"
        Me.tab_Ordem_Compra.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Ordem_Compra.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Ordem_Compra.TabIndex = 4
        Me.tab_Ordem_Compra.Text = "Ordens de Compra"
        Me.tab_Ordem_Compra.UseVisualStyleBackColor = True
        '
        'dgv_OrdemCompra
        '
        Me.dgv_OrdemCompra.AllowUserToAddRows = False
        Me.dgv_OrdemCompra.AllowUserToDeleteRows = False
        DataGridViewCellStyle40.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_OrdemCompra.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle40
        Me.dgv_OrdemCompra.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_OrdemCompra.BackgroundColor = System.Drawing.Color.White
        Me.dgv_OrdemCompra.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_OrdemCompra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn31, Me.CD_ORDEM_COMPRA, Me.DataGridViewTextBoxColumn34, Me.DT_RECEBIMENTO, Me.DT_ENTREGA_PREVISTA, Me.NR_NOTA_FISCAL_COMPRA, Me.CD_COTACAO_ORDEM_COMPRA, Me.DS_FRETE_OC, Me.DataGridViewTextBoxColumn35, Me.DS_OBS_ORDEM_COMPRA, Me.DS_MOEDA_ORDEM_COMPRA, Me.NR_FATOR_CONVERSAO_ORDEM_COMPRA, Me.DataGridViewTextBoxColumn38, Me.NR_QUANTIDADE_CONVERTIDA_ORDEM_COMPRA, Me.VL_CUSTO_OC, Me.DataGridViewTextBoxColumn36, Me.VL_UNITARIO_CONVERTIDO_ORDEM_COMPRA, Me.CD_STATUS_OC, Me.DS_STATUS_OC})
        Me.dgv_OrdemCompra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_OrdemCompra.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_OrdemCompra.Location = New System.Drawing.Point(3, 3)
        Me.dgv_OrdemCompra.Name = "dgv_OrdemCompra"
        DataGridViewCellStyle41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_OrdemCompra.RowsDefaultCellStyle = DataGridViewCellStyle41
        Me.dgv_OrdemCompra.RowTemplate.Height = 16
        Me.dgv_OrdemCompra.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_OrdemCompra.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_OrdemCompra.TabIndex = 25
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn26.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn26.DefaultCellStyle = DataGridViewCellStyle42
        Me.DataGridViewTextBoxColumn26.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn26.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.Width = 40
        '
        'DataGridViewTextBoxColumn31
        '
        Me.DataGridViewTextBoxColumn31.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn31.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn31.DefaultCellStyle = DataGridViewCellStyle43
        Me.DataGridViewTextBoxColumn31.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        Me.DataGridViewTextBoxColumn31.Width = 40
        '
        'CD_ORDEM_COMPRA
        '
        Me.CD_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM_COMPRA.DataPropertyName = "CD_ORDEM_COMPRA"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORDEM_COMPRA.DefaultCellStyle = DataGridViewCellStyle44
        Me.CD_ORDEM_COMPRA.HeaderText = "Lanc."
        Me.CD_ORDEM_COMPRA.Name = "CD_ORDEM_COMPRA"
        Me.CD_ORDEM_COMPRA.Width = 66
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn34.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle45.Format = "d"
        DataGridViewCellStyle45.NullValue = Nothing
        Me.DataGridViewTextBoxColumn34.DefaultCellStyle = DataGridViewCellStyle45
        Me.DataGridViewTextBoxColumn34.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.Width = 85
        '
        'DT_RECEBIMENTO
        '
        Me.DT_RECEBIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_RECEBIMENTO.DataPropertyName = "DT_RECEBIMENTO"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle46.Format = "d"
        DataGridViewCellStyle46.NullValue = Nothing
        Me.DT_RECEBIMENTO.DefaultCellStyle = DataGridViewCellStyle46
        Me.DT_RECEBIMENTO.HeaderText = "Recebimento"
        Me.DT_RECEBIMENTO.Name = "DT_RECEBIMENTO"
        Me.DT_RECEBIMENTO.Width = 90
        '
        'DT_ENTREGA_PREVISTA
        '
        Me.DT_ENTREGA_PREVISTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ENTREGA_PREVISTA.DataPropertyName = "DT_ENTREGA_PREVISTA"
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle47.Format = "d"
        DataGridViewCellStyle47.NullValue = Nothing
        Me.DT_ENTREGA_PREVISTA.DefaultCellStyle = DataGridViewCellStyle47
        Me.DT_ENTREGA_PREVISTA.HeaderText = "Prevista"
        Me.DT_ENTREGA_PREVISTA.Name = "DT_ENTREGA_PREVISTA"
        Me.DT_ENTREGA_PREVISTA.Width = 90
        '
        'NR_NOTA_FISCAL_COMPRA
        '
        Me.NR_NOTA_FISCAL_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NOTA_FISCAL_COMPRA.DataPropertyName = "NR_NOTA_FISCAL_COMPRA"
        Me.NR_NOTA_FISCAL_COMPRA.HeaderText = "Nota Fiscal"
        Me.NR_NOTA_FISCAL_COMPRA.Name = "NR_NOTA_FISCAL_COMPRA"
        Me.NR_NOTA_FISCAL_COMPRA.Width = 90
        '
        'CD_COTACAO_ORDEM_COMPRA
        '
        Me.CD_COTACAO_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_COTACAO_ORDEM_COMPRA.DataPropertyName = "CD_COTACAO"
        Me.CD_COTACAO_ORDEM_COMPRA.HeaderText = "Cotação"
        Me.CD_COTACAO_ORDEM_COMPRA.Name = "CD_COTACAO_ORDEM_COMPRA"
        Me.CD_COTACAO_ORDEM_COMPRA.Width = 70
        '
        'DS_FRETE_OC
        '
        Me.DS_FRETE_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FRETE_OC.DataPropertyName = "DS_FRETE"
        Me.DS_FRETE_OC.HeaderText = "Frete"
        Me.DS_FRETE_OC.Name = "DS_FRETE_OC"
        Me.DS_FRETE_OC.Width = 150
        '
        'DataGridViewTextBoxColumn35
        '
        Me.DataGridViewTextBoxColumn35.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn35.DataPropertyName = "DS_ENTIDADE"
        Me.DataGridViewTextBoxColumn35.HeaderText = "Fornecedor"
        Me.DataGridViewTextBoxColumn35.MinimumWidth = 200
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        '
        'DS_OBS_ORDEM_COMPRA
        '
        Me.DS_OBS_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_ORDEM_COMPRA.DataPropertyName = "DS_OBS"
        Me.DS_OBS_ORDEM_COMPRA.HeaderText = "Observações"
        Me.DS_OBS_ORDEM_COMPRA.Name = "DS_OBS_ORDEM_COMPRA"
        Me.DS_OBS_ORDEM_COMPRA.Width = 200
        '
        'DS_MOEDA_ORDEM_COMPRA
        '
        Me.DS_MOEDA_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MOEDA_ORDEM_COMPRA.DataPropertyName = "DS_MOEDA"
        Me.DS_MOEDA_ORDEM_COMPRA.HeaderText = "Moeda"
        Me.DS_MOEDA_ORDEM_COMPRA.Name = "DS_MOEDA_ORDEM_COMPRA"
        Me.DS_MOEDA_ORDEM_COMPRA.Width = 65
        '
        'NR_FATOR_CONVERSAO_ORDEM_COMPRA
        '
        Me.NR_FATOR_CONVERSAO_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_FATOR_CONVERSAO_ORDEM_COMPRA.DataPropertyName = "NR_FATOR_CONVERSAO"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_FATOR_CONVERSAO_ORDEM_COMPRA.DefaultCellStyle = DataGridViewCellStyle48
        Me.NR_FATOR_CONVERSAO_ORDEM_COMPRA.HeaderText = "Fator. Conv."
        Me.NR_FATOR_CONVERSAO_ORDEM_COMPRA.Name = "NR_FATOR_CONVERSAO_ORDEM_COMPRA"
        '
        'DataGridViewTextBoxColumn38
        '
        Me.DataGridViewTextBoxColumn38.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn38.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn38.DefaultCellStyle = DataGridViewCellStyle49
        Me.DataGridViewTextBoxColumn38.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
        '
        'NR_QUANTIDADE_CONVERTIDA_ORDEM_COMPRA
        '
        Me.NR_QUANTIDADE_CONVERTIDA_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_CONVERTIDA_ORDEM_COMPRA.DataPropertyName = "NR_QUANTIDADE_CONVERTIDA"
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_CONVERTIDA_ORDEM_COMPRA.DefaultCellStyle = DataGridViewCellStyle50
        Me.NR_QUANTIDADE_CONVERTIDA_ORDEM_COMPRA.HeaderText = "Qtde. Conv."
        Me.NR_QUANTIDADE_CONVERTIDA_ORDEM_COMPRA.Name = "NR_QUANTIDADE_CONVERTIDA_ORDEM_COMPRA"
        '
        'VL_CUSTO_OC
        '
        Me.VL_CUSTO_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_OC.DataPropertyName = "VL_CUSTO"
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_OC.DefaultCellStyle = DataGridViewCellStyle51
        Me.VL_CUSTO_OC.HeaderText = "Valor Custo"
        Me.VL_CUSTO_OC.Name = "VL_CUSTO_OC"
        '
        'DataGridViewTextBoxColumn36
        '
        Me.DataGridViewTextBoxColumn36.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn36.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn36.DefaultCellStyle = DataGridViewCellStyle52
        Me.DataGridViewTextBoxColumn36.HeaderText = "Valor Unitário"
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        Me.DataGridViewTextBoxColumn36.Width = 125
        '
        'VL_UNITARIO_CONVERTIDO_ORDEM_COMPRA
        '
        Me.VL_UNITARIO_CONVERTIDO_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_CONVERTIDO_ORDEM_COMPRA.DataPropertyName = "VL_UNITARIO_CONVERTIDO"
        DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_CONVERTIDO_ORDEM_COMPRA.DefaultCellStyle = DataGridViewCellStyle53
        Me.VL_UNITARIO_CONVERTIDO_ORDEM_COMPRA.HeaderText = "Vl. Unitário. Conv."
        Me.VL_UNITARIO_CONVERTIDO_ORDEM_COMPRA.Name = "VL_UNITARIO_CONVERTIDO_ORDEM_COMPRA"
        Me.VL_UNITARIO_CONVERTIDO_ORDEM_COMPRA.Width = 130
        '
        'CD_STATUS_OC
        '
        Me.CD_STATUS_OC.DataPropertyName = "CD_STATUS"
        Me.CD_STATUS_OC.HeaderText = "CD_STATUS"
        Me.CD_STATUS_OC.Name = "CD_STATUS_OC"
        Me.CD_STATUS_OC.Visible = False
        '
        'DS_STATUS_OC
        '
        Me.DS_STATUS_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_OC.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_OC.HeaderText = "Status"
        Me.DS_STATUS_OC.Name = "DS_STATUS_OC"
        Me.DS_STATUS_OC.Width = 200
        '
        'tab_Orcamentos
        '
        Me.tab_Orcamentos.Controls.Add(Me.dgv_Orcamentos)
        Me.tab_Orcamentos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Orcamentos.Name = "tab_Orcamentos"
        Me.tab_Orcamentos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Orcamentos.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Orcamentos.TabIndex = 5
        Me.tab_Orcamentos.Text = "Orçamentos"
        Me.tab_Orcamentos.UseVisualStyleBackColor = True
        '
        'dgv_Orcamentos
        '
        Me.dgv_Orcamentos.AllowUserToAddRows = False
        Me.dgv_Orcamentos.AllowUserToDeleteRows = False
        DataGridViewCellStyle54.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Orcamentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle54
        Me.dgv_Orcamentos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Orcamentos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Orcamentos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Orcamentos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn39, Me.DataGridViewTextBoxColumn40, Me.CD_ORCAMENTO, Me.DT_EMISSAO_ORCAMENTOS, Me.DS_ENTIDADE_ORCAMENTOS, Me.NR_QUANTIDADE_ORCAMENTOS, Me.VL_UNITARIO_ORCAMENTOS, Me.VL_DESCONTO_ITENS_ORCAMENTO, Me.VL_TOTAL_LIQUIDO_ORCAMENTO, Me.CD_STATUS_ORCAMENTO, Me.DS_STATUS_ORCAMENTO})
        Me.dgv_Orcamentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Orcamentos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Orcamentos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Orcamentos.Name = "dgv_Orcamentos"
        DataGridViewCellStyle55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Orcamentos.RowsDefaultCellStyle = DataGridViewCellStyle55
        Me.dgv_Orcamentos.RowTemplate.Height = 16
        Me.dgv_Orcamentos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Orcamentos.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Orcamentos.TabIndex = 25
        '
        'DataGridViewTextBoxColumn39
        '
        Me.DataGridViewTextBoxColumn39.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn39.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle56.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn39.DefaultCellStyle = DataGridViewCellStyle56
        Me.DataGridViewTextBoxColumn39.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn39.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn39.Name = "DataGridViewTextBoxColumn39"
        Me.DataGridViewTextBoxColumn39.Width = 40
        '
        'DataGridViewTextBoxColumn40
        '
        Me.DataGridViewTextBoxColumn40.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn40.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle57.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn40.DefaultCellStyle = DataGridViewCellStyle57
        Me.DataGridViewTextBoxColumn40.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn40.Name = "DataGridViewTextBoxColumn40"
        Me.DataGridViewTextBoxColumn40.Width = 40
        '
        'CD_ORCAMENTO
        '
        Me.CD_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORCAMENTO.DataPropertyName = "CD_ORCAMENTO"
        DataGridViewCellStyle58.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle58
        Me.CD_ORCAMENTO.HeaderText = "Lanc."
        Me.CD_ORCAMENTO.Name = "CD_ORCAMENTO"
        Me.CD_ORCAMENTO.Width = 66
        '
        'DT_EMISSAO_ORCAMENTOS
        '
        Me.DT_EMISSAO_ORCAMENTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_ORCAMENTOS.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle59.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO_ORCAMENTOS.DefaultCellStyle = DataGridViewCellStyle59
        Me.DT_EMISSAO_ORCAMENTOS.HeaderText = "Emissão"
        Me.DT_EMISSAO_ORCAMENTOS.Name = "DT_EMISSAO_ORCAMENTOS"
        Me.DT_EMISSAO_ORCAMENTOS.Width = 85
        '
        'DS_ENTIDADE_ORCAMENTOS
        '
        Me.DS_ENTIDADE_ORCAMENTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE_ORCAMENTOS.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE_ORCAMENTOS.HeaderText = "Cliente"
        Me.DS_ENTIDADE_ORCAMENTOS.MinimumWidth = 100
        Me.DS_ENTIDADE_ORCAMENTOS.Name = "DS_ENTIDADE_ORCAMENTOS"
        '
        'NR_QUANTIDADE_ORCAMENTOS
        '
        Me.NR_QUANTIDADE_ORCAMENTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NR_QUANTIDADE_ORCAMENTOS.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle60.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORCAMENTOS.DefaultCellStyle = DataGridViewCellStyle60
        Me.NR_QUANTIDADE_ORCAMENTOS.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_ORCAMENTOS.MinimumWidth = 100
        Me.NR_QUANTIDADE_ORCAMENTOS.Name = "NR_QUANTIDADE_ORCAMENTOS"
        '
        'VL_UNITARIO_ORCAMENTOS
        '
        Me.VL_UNITARIO_ORCAMENTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_UNITARIO_ORCAMENTOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle61.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_ORCAMENTOS.DefaultCellStyle = DataGridViewCellStyle61
        Me.VL_UNITARIO_ORCAMENTOS.HeaderText = "Valor Unitário"
        Me.VL_UNITARIO_ORCAMENTOS.MinimumWidth = 100
        Me.VL_UNITARIO_ORCAMENTOS.Name = "VL_UNITARIO_ORCAMENTOS"
        '
        'VL_DESCONTO_ITENS_ORCAMENTO
        '
        Me.VL_DESCONTO_ITENS_ORCAMENTO.DataPropertyName = "VL_DESCONTO_ITENS"
        DataGridViewCellStyle62.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_DESCONTO_ITENS_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle62
        Me.VL_DESCONTO_ITENS_ORCAMENTO.HeaderText = "Valor Desconto"
        Me.VL_DESCONTO_ITENS_ORCAMENTO.Name = "VL_DESCONTO_ITENS_ORCAMENTO"
        '
        'VL_TOTAL_LIQUIDO_ORCAMENTO
        '
        Me.VL_TOTAL_LIQUIDO_ORCAMENTO.DataPropertyName = "VL_TOTAL_LIQUIDO"
        DataGridViewCellStyle63.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_LIQUIDO_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle63
        Me.VL_TOTAL_LIQUIDO_ORCAMENTO.HeaderText = "Total"
        Me.VL_TOTAL_LIQUIDO_ORCAMENTO.Name = "VL_TOTAL_LIQUIDO_ORCAMENTO"
        '
        'CD_STATUS_ORCAMENTO
        '
        Me.CD_STATUS_ORCAMENTO.HeaderText = "CD_STATUS"
        Me.CD_STATUS_ORCAMENTO.Name = "CD_STATUS_ORCAMENTO"
        Me.CD_STATUS_ORCAMENTO.Visible = False
        '
        'DS_STATUS_ORCAMENTO
        '
        Me.DS_STATUS_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_ORCAMENTO.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_ORCAMENTO.HeaderText = "Status"
        Me.DS_STATUS_ORCAMENTO.Name = "DS_STATUS_ORCAMENTO"
        Me.DS_STATUS_ORCAMENTO.Width = 200
        '
        'tab_Requisicao
        '
        Me.tab_Requisicao.Controls.Add(Me.dgv_Requisicoes)
        Me.tab_Requisicao.Location = New System.Drawing.Point(4, 22)
        Me.tab_Requisicao.Name = "tab_Requisicao"
        Me.tab_Requisicao.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Requisicao.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Requisicao.TabIndex = 9
        Me.tab_Requisicao.Text = "Requisições"
        Me.tab_Requisicao.UseVisualStyleBackColor = True
        '
        'dgv_Requisicoes
        '
        Me.dgv_Requisicoes.AllowUserToAddRows = False
        Me.dgv_Requisicoes.AllowUserToDeleteRows = False
        DataGridViewCellStyle64.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Requisicoes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle64
        Me.dgv_Requisicoes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Requisicoes.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Requisicoes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Requisicoes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column5, Me.CD_REQUISICAO, Me.Column6, Me.DS_ENTIDADE, Me.NR_FATOR_CONVERSAO_REQUISICAO, Me.DataGridViewTextBoxColumn52, Me.NR_QUANTIDADE_CONVERTIDA_REQUISICAO, Me.DataGridViewTextBoxColumn53, Me.VL_UNITARIO_CONVERTIDO_REQUISICAO})
        Me.dgv_Requisicoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Requisicoes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Requisicoes.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Requisicoes.Name = "dgv_Requisicoes"
        DataGridViewCellStyle65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Requisicoes.RowsDefaultCellStyle = DataGridViewCellStyle65
        Me.dgv_Requisicoes.RowTemplate.Height = 16
        Me.dgv_Requisicoes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Requisicoes.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Requisicoes.TabIndex = 27
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column4.DataPropertyName = "CD_EMPRESA"
        Me.Column4.HeaderText = "Emp."
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 40
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column5.DataPropertyName = "CD_FILIAL"
        Me.Column5.HeaderText = "Filial"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 40
        '
        'CD_REQUISICAO
        '
        Me.CD_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_REQUISICAO.DataPropertyName = "CD_REQUISICAO"
        Me.CD_REQUISICAO.HeaderText = "Lanc."
        Me.CD_REQUISICAO.Name = "CD_REQUISICAO"
        Me.CD_REQUISICAO.Width = 75
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column6.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle66.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle66
        Me.Column6.HeaderText = "Emissão"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 85
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.HeaderText = "Entidade"
        Me.DS_ENTIDADE.MinimumWidth = 150
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
    End Sub

End Class
