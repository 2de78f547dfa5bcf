Partial Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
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
        NR_FATOR_CONVERSAO_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_FATOR_CONVERSAO_REQUISICAO.DataPropertyName = "NR_FATOR_CONVERSAO"
        DataGridViewCellStyle89.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        NR_FATOR_CONVERSAO_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle89
        NR_FATOR_CONVERSAO_REQUISICAO.HeaderText = "Fator. Conv."
        NR_FATOR_CONVERSAO_REQUISICAO.Name = "NR_FATOR_CONVERSAO_REQUISICAO"
        DataGridViewTextBoxColumn52.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn52.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle90.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewTextBoxColumn52.DefaultCellStyle = DataGridViewCellStyle90
        DataGridViewTextBoxColumn52.HeaderText = "Quantidade"
        DataGridViewTextBoxColumn52.Name = "DataGridViewTextBoxColumn52"
        NR_QUANTIDADE_CONVERTIDA_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_QUANTIDADE_CONVERTIDA_REQUISICAO.DataPropertyName = "NR_QUANTIDADE_CONVERTIDA"
        DataGridViewCellStyle91.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        NR_QUANTIDADE_CONVERTIDA_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle91
        NR_QUANTIDADE_CONVERTIDA_REQUISICAO.HeaderText = "Qtde. Conv."
        NR_QUANTIDADE_CONVERTIDA_REQUISICAO.Name = "NR_QUANTIDADE_CONVERTIDA_REQUISICAO"
        DataGridViewTextBoxColumn53.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn53.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle92.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle92.Format = "N2"
        DataGridViewCellStyle92.NullValue = Nothing
        DataGridViewTextBoxColumn53.DefaultCellStyle = DataGridViewCellStyle92
        DataGridViewTextBoxColumn53.HeaderText = "Valor Unitário"
        DataGridViewTextBoxColumn53.Name = "DataGridViewTextBoxColumn53"
        DataGridViewTextBoxColumn53.Width = 200
        VL_UNITARIO_CONVERTIDO_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_UNITARIO_CONVERTIDO_REQUISICAO.DataPropertyName = "VL_UNITARIO_CONVERTIDO"
        DataGridViewCellStyle93.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_UNITARIO_CONVERTIDO_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle93
        VL_UNITARIO_CONVERTIDO_REQUISICAO.HeaderText = "Vl. Unitário Conv."
        VL_UNITARIO_CONVERTIDO_REQUISICAO.Name = "VL_UNITARIO_CONVERTIDO_REQUISICAO"
        VL_UNITARIO_CONVERTIDO_REQUISICAO.Width = 130
        '
        'tab_Pedidos
        '
        Me.tab_Pedidos.Controls.Add(Me.dgv_Pedidos)
        Me.tab_Pedidos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Pedidos.Name = "tab_Pedidos"
        Me.tab_Pedidos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Pedidos.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Pedidos.TabIndex = 11
        Me.tab_Pedidos.Text = "Pedidos"
        Me.tab_Pedidos.UseVisualStyleBackColor = True
        '
        'dgv_Pedidos
        '
        Me.dgv_Pedidos.AllowUserToAddRows = False
        Me.dgv_Pedidos.AllowUserToDeleteRows = False
        DataGridViewCellStyle94.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Pedidos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle94
        Me.dgv_Pedidos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pedidos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pedidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pedidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.CD_PEDIDO, Me.DS_STATUS_PEDIDO, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn28, Me.DataGridViewTextBoxColumn29, Me.CD_STATUS_PEDIDO})
        Me.dgv_Pedidos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pedidos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pedidos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pedidos.Name = "dgv_Pedidos"
        DataGridViewCellStyle95.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pedidos.RowsDefaultCellStyle = DataGridViewCellStyle95
        Me.dgv_Pedidos.RowTemplate.Height = 16
        Me.dgv_Pedidos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pedidos.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Pedidos.TabIndex = 28
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "CD_EMPRESA"
        Me.DataGridViewTextBoxColumn15.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.Width = 40
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "CD_FILIAL"
        Me.DataGridViewTextBoxColumn16.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.Width = 40
        '
        'CD_PEDIDO
        '
        Me.CD_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PEDIDO.DataPropertyName = "CD_PEDIDO"
        Me.CD_PEDIDO.HeaderText = "Lanc."
        Me.CD_PEDIDO.Name = "CD_PEDIDO"
        Me.CD_PEDIDO.Width = 75
        '
        'DS_STATUS_PEDIDO
        '
        Me.DS_STATUS_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_PEDIDO.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_PEDIDO.HeaderText = "Status"
        Me.DS_STATUS_PEDIDO.Name = "DS_STATUS_PEDIDO"
        Me.DS_STATUS_PEDIDO.Width = 200
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn22.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle96.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn22.DefaultCellStyle = DataGridViewCellStyle96
        Me.DataGridViewTextBoxColumn22.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.Width = 85
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn24.DataPropertyName = "DS_ENTIDADE"
        Me.DataGridViewTextBoxColumn24.HeaderText = "Entidade"
        Me.DataGridViewTextBoxColumn24.MinimumWidth = 200
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn28.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle97.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn28.DefaultCellStyle = DataGridViewCellStyle97
        Me.DataGridViewTextBoxColumn28.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        '
        'DataGridViewTextBoxColumn29
        '
        Me.DataGridViewTextBoxColumn29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn29.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle98.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle98.Format = "N2"
        DataGridViewCellStyle98.NullValue = Nothing
        Me.DataGridViewTextBoxColumn29.DefaultCellStyle = DataGridViewCellStyle98
        Me.DataGridViewTextBoxColumn29.HeaderText = "Valor Unitário"
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        Me.DataGridViewTextBoxColumn29.Width = 200
        '
        'CD_STATUS_PEDIDO
        '
        Me.CD_STATUS_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS_PEDIDO.DataPropertyName = "CD_STATUS"
        Me.CD_STATUS_PEDIDO.HeaderText = "CD_STATUS"
        Me.CD_STATUS_PEDIDO.Name = "CD_STATUS_PEDIDO"
        Me.CD_STATUS_PEDIDO.Visible = False
        '
        'tag_PreVenda
        '
        Me.tag_PreVenda.Controls.Add(Me.dgv_Pre_Venda)
        Me.tag_PreVenda.Location = New System.Drawing.Point(4, 22)
        Me.tag_PreVenda.Name = "tag_PreVenda"
        Me.tag_PreVenda.Padding = New System.Windows.Forms.Padding(3)
        Me.tag_PreVenda.Size = New System.Drawing.Size(1356, 379)
        Me.tag_PreVenda.TabIndex = 12
        Me.tag_PreVenda.Text = "Pré-Venda"
        Me.tag_PreVenda.UseVisualStyleBackColor = True
        '
        'dgv_Pre_Venda
        '
        Me.dgv_Pre_Venda.AllowUserToAddRows = False
        Me.dgv_Pre_Venda.AllowUserToDeleteRows = False
        DataGridViewCellStyle99.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Pre_Venda.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle99
        Me.dgv_Pre_Venda.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pre_Venda.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pre_Venda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pre_Venda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn30, Me.DataGridViewTextBoxColumn33, Me.CD_PRE_VENDA, Me.DataGridViewTextBoxColumn42, Me.DataGridViewTextBoxColumn44, Me.DataGridViewTextBoxColumn45, Me.DataGridViewTextBoxColumn47})
        Me.dgv_Pre_Venda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pre_Venda.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pre_Venda.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pre_Venda.Name = "dgv_Pre_Venda"
        DataGridViewCellStyle100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pre_Venda.RowsDefaultCellStyle = DataGridViewCellStyle100
        Me.dgv_Pre_Venda.RowTemplate.Height = 16
        Me.dgv_Pre_Venda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pre_Venda.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Pre_Venda.TabIndex = 29
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn30.DataPropertyName = "CD_EMPRESA"
        Me.DataGridViewTextBoxColumn30.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.Width = 40
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn33.DataPropertyName = "CD_FILIAL"
        Me.DataGridViewTextBoxColumn33.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.Width = 40
        '
        'CD_PRE_VENDA
        '
        Me.CD_PRE_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PRE_VENDA.DataPropertyName = "CD_PRE_VENDA"
        Me.CD_PRE_VENDA.HeaderText = "Lanc."
        Me.CD_PRE_VENDA.Name = "CD_PRE_VENDA"
        Me.CD_PRE_VENDA.Width = 75
        '
        'DataGridViewTextBoxColumn42
        '
        Me.DataGridViewTextBoxColumn42.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn42.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle101.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn42.DefaultCellStyle = DataGridViewCellStyle101
        Me.DataGridViewTextBoxColumn42.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn42.Name = "DataGridViewTextBoxColumn42"
        Me.DataGridViewTextBoxColumn42.Width = 85
        '
        'DataGridViewTextBoxColumn44
        '
        Me.DataGridViewTextBoxColumn44.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn44.DataPropertyName = "DS_ENTIDADE"
        Me.DataGridViewTextBoxColumn44.HeaderText = "Entidade"
        Me.DataGridViewTextBoxColumn44.MinimumWidth = 200
        Me.DataGridViewTextBoxColumn44.Name = "DataGridViewTextBoxColumn44"
        '
        'DataGridViewTextBoxColumn45
        '
        Me.DataGridViewTextBoxColumn45.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn45.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle102.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn45.DefaultCellStyle = DataGridViewCellStyle102
        Me.DataGridViewTextBoxColumn45.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn45.Name = "DataGridViewTextBoxColumn45"
        '
        'DataGridViewTextBoxColumn47
        '
        Me.DataGridViewTextBoxColumn47.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn47.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle103.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle103.Format = "N2"
        DataGridViewCellStyle103.NullValue = Nothing
        Me.DataGridViewTextBoxColumn47.DefaultCellStyle = DataGridViewCellStyle103
        Me.DataGridViewTextBoxColumn47.HeaderText = "Valor Unitário"
        Me.DataGridViewTextBoxColumn47.Name = "DataGridViewTextBoxColumn47"
        Me.DataGridViewTextBoxColumn47.Width = 200
        '
        'tab_PDV
        '
        Me.tab_PDV.Controls.Add(Me.dgv_PDV)
        Me.tab_PDV.Location = New System.Drawing.Point(4, 22)
        Me.tab_PDV.Name = "tab_PDV"
        Me.tab_PDV.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_PDV.Size = New System.Drawing.Size(1356, 379)
        Me.tab_PDV.TabIndex = 13
        Me.tab_PDV.Text = "PDV / Cupom Fiscal"
        Me.tab_PDV.UseVisualStyleBackColor = True
        '
        'dgv_PDV
        '
        Me.dgv_PDV.AllowUserToAddRows = False
        Me.dgv_PDV.AllowUserToDeleteRows = False
        DataGridViewCellStyle104.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_PDV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle104
        Me.dgv_PDV.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_PDV.BackgroundColor = System.Drawing.Color.White
        Me.dgv_PDV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_PDV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn48, Me.DataGridViewTextBoxColumn49, Me.CD_PDV, Me.DataGridViewTextBoxColumn54, Me.NR_CUPOM_FISCAL, Me.DS_STATUS, Me.NR_SERIE, Me.DataGridViewTextBoxColumn55, Me.DataGridViewTextBoxColumn56, Me.DataGridViewTextBoxColumn57})
        Me.dgv_PDV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_PDV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_PDV.Location = New System.Drawing.Point(3, 3)
        Me.dgv_PDV.Name = "dgv_PDV"
        DataGridViewCellStyle105.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_PDV.RowsDefaultCellStyle = DataGridViewCellStyle105
        Me.dgv_PDV.RowTemplate.Height = 16
        Me.dgv_PDV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_PDV.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_PDV.TabIndex = 30
        '
        'DataGridViewTextBoxColumn48
        '
        Me.DataGridViewTextBoxColumn48.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn48.DataPropertyName = "CD_EMPRESA"
        Me.DataGridViewTextBoxColumn48.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn48.Name = "DataGridViewTextBoxColumn48"
        Me.DataGridViewTextBoxColumn48.Width = 40
        '
        'DataGridViewTextBoxColumn49
        '
        Me.DataGridViewTextBoxColumn49.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn49.DataPropertyName = "CD_FILIAL"
        Me.DataGridViewTextBoxColumn49.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn49.Name = "DataGridViewTextBoxColumn49"
        Me.DataGridViewTextBoxColumn49.Width = 40
        '
        'CD_PDV
        '
        Me.CD_PDV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PDV.DataPropertyName = "CD_PDV"
        Me.CD_PDV.HeaderText = "Lanc."
        Me.CD_PDV.Name = "CD_PDV"
        Me.CD_PDV.Width = 75
        '
        'DataGridViewTextBoxColumn54
        '
        Me.DataGridViewTextBoxColumn54.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn54.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle106.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn54.DefaultCellStyle = DataGridViewCellStyle106
        Me.DataGridViewTextBoxColumn54.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn54.Name = "DataGridViewTextBoxColumn54"
        Me.DataGridViewTextBoxColumn54.Width = 85
        '
        'NR_CUPOM_FISCAL
        '
        Me.NR_CUPOM_FISCAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CUPOM_FISCAL.DataPropertyName = "NR_CUPOM_FISCAL"
        Me.NR_CUPOM_FISCAL.HeaderText = "Cupom Fiscal"
        Me.NR_CUPOM_FISCAL.Name = "NR_CUPOM_FISCAL"
        Me.NR_CUPOM_FISCAL.Width = 125
        '
        'DS_STATUS
        '
        Me.DS_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS.HeaderText = "Status"
        Me.DS_STATUS.Name = "DS_STATUS"
        Me.DS_STATUS.Width = 150
        '
        'NR_SERIE
        '
        Me.NR_SERIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_SERIE.DataPropertyName = "NR_SERIE"
        Me.NR_SERIE.HeaderText = "Impressora"
        Me.NR_SERIE.Name = "NR_SERIE"
        Me.NR_SERIE.Width = 200
        '
        'DataGridViewTextBoxColumn55
        '
        Me.DataGridViewTextBoxColumn55.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn55.DataPropertyName = "DS_ENTIDADE"
        Me.DataGridViewTextBoxColumn55.HeaderText = "Entidade"
        Me.DataGridViewTextBoxColumn55.MinimumWidth = 200
        Me.DataGridViewTextBoxColumn55.Name = "DataGridViewTextBoxColumn55"
        '
        'DataGridViewTextBoxColumn56
        '
        Me.DataGridViewTextBoxColumn56.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn56.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle107.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn56.DefaultCellStyle = DataGridViewCellStyle107
        Me.DataGridViewTextBoxColumn56.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn56.Name = "DataGridViewTextBoxColumn56"
        '
        'DataGridViewTextBoxColumn57
        '
        Me.DataGridViewTextBoxColumn57.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn57.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle108.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle108.Format = "N2"
        DataGridViewCellStyle108.NullValue = Nothing
        Me.DataGridViewTextBoxColumn57.DefaultCellStyle = DataGridViewCellStyle108
        Me.DataGridViewTextBoxColumn57.HeaderText = "Valor Unitário"
        Me.DataGridViewTextBoxColumn57.Name = "DataGridViewTextBoxColumn57"
        Me.DataGridViewTextBoxColumn57.Width = 200
        '
        'tab_Ordem_Producao_Produzidos
        '
        Me.tab_Ordem_Producao_Produzidos.Controls.Add(Me.dgv_Ordem_Producao_Produzido)
        Me.tab_Ordem_Producao_Produzidos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Ordem_Producao_Produzidos.Name = "tab_Ordem_Producao_Produzidos"
        Me.tab_Ordem_Producao_Produzidos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Ordem_Producao_Produzidos.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Ordem_Producao_Produzidos.TabIndex = 14
        Me.tab_Ordem_Producao_Produzidos.Text = "Ordem Prod. Produzidos"
        Me.tab_Ordem_Producao_Produzidos.UseVisualStyleBackColor = True
        '
        'dgv_Ordem_Producao_Produzido
        '
        Me.dgv_Ordem_Producao_Produzido.AllowUserToAddRows = False
        Me.dgv_Ordem_Producao_Produzido.AllowUserToDeleteRows = False
        DataGridViewCellStyle109.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Ordem_Producao_Produzido.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle109
        Me.dgv_Ordem_Producao_Produzido.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Ordem_Producao_Produzido.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Ordem_Producao_Produzido.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Ordem_Producao_Produzido.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_OP_PRODUCAO, Me.CD_FILIAL_OP_PRODUCAO, Me.CD_ENTRADA_OP_PRODUCAO, Me.DT_ENTRADA_OP_PRODUCAO, Me.DS_CLIENTE_OP_PRODUCAO, Me.NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO, Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO})
        Me.dgv_Ordem_Producao_Produzido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Ordem_Producao_Produzido.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Ordem_Producao_Produzido.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Ordem_Producao_Produzido.Name = "dgv_Ordem_Producao_Produzido"
        DataGridViewCellStyle110.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Ordem_Producao_Produzido.RowsDefaultCellStyle = DataGridViewCellStyle110
        Me.dgv_Ordem_Producao_Produzido.RowTemplate.Height = 16
        Me.dgv_Ordem_Producao_Produzido.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Ordem_Producao_Produzido.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Ordem_Producao_Produzido.TabIndex = 30
        '
        'CD_EMPRESA_OP_PRODUCAO
        '
        Me.CD_EMPRESA_OP_PRODUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_OP_PRODUCAO.DataPropertyName = "CD_EMPRESA"
        Me.CD_EMPRESA_OP_PRODUCAO.HeaderText = "Emp."
        Me.CD_EMPRESA_OP_PRODUCAO.Name = "CD_EMPRESA_OP_PRODUCAO"
        Me.CD_EMPRESA_OP_PRODUCAO.Width = 40
        '
        'CD_FILIAL_OP_PRODUCAO
        '
        Me.CD_FILIAL_OP_PRODUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_OP_PRODUCAO.DataPropertyName = "CD_FILIAL"
        Me.CD_FILIAL_OP_PRODUCAO.HeaderText = "Filial"
        Me.CD_FILIAL_OP_PRODUCAO.Name = "CD_FILIAL_OP_PRODUCAO"
        Me.CD_FILIAL_OP_PRODUCAO.Width = 40
        '
        'CD_ENTRADA_OP_PRODUCAO
        '
        Me.CD_ENTRADA_OP_PRODUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTRADA_OP_PRODUCAO.DataPropertyName = "CD_ENTRADA"
        Me.CD_ENTRADA_OP_PRODUCAO.HeaderText = "Lanc."
        Me.CD_ENTRADA_OP_PRODUCAO.Name = "CD_ENTRADA_OP_PRODUCAO"
        Me.CD_ENTRADA_OP_PRODUCAO.Width = 75
        '
        'DT_ENTRADA_OP_PRODUCAO
        '
        Me.DT_ENTRADA_OP_PRODUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ENTRADA_OP_PRODUCAO.DataPropertyName = "DT_ENTRADA"
        Me.DT_ENTRADA_OP_PRODUCAO.HeaderText = "Data Entrada"
        Me.DT_ENTRADA_OP_PRODUCAO.Name = "DT_ENTRADA_OP_PRODUCAO"
        Me.DT_ENTRADA_OP_PRODUCAO.Width = 110
        '
        'DS_CLIENTE_OP_PRODUCAO
        '
        Me.DS_CLIENTE_OP_PRODUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE_OP_PRODUCAO.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE_OP_PRODUCAO.HeaderText = "Entidade"
        Me.DS_CLIENTE_OP_PRODUCAO.MinimumWidth = 200
        Me.DS_CLIENTE_OP_PRODUCAO.Name = "DS_CLIENTE_OP_PRODUCAO"
        '
        'NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO
        '
        Me.NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO.DataPropertyName = "NR_QUANTIDADE_PRODUZIDA"
        DataGridViewCellStyle111.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle111.Format = "N2"
        DataGridViewCellStyle111.NullValue = Nothing
        Me.NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO.DefaultCellStyle = DataGridViewCellStyle111
        Me.NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO.Name = "NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO"
        '
        'VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO
        '
        Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO.DataPropertyName = "VL_UNITARIO_CUSTO_CONSUMO"
        DataGridViewCellStyle112.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle112.Format = "N2"
        DataGridViewCellStyle112.NullValue = Nothing
        Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO.DefaultCellStyle = DataGridViewCellStyle112
        Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO.HeaderText = "Valor Unitário"
        Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO.Name = "VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO"
        Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO.Width = 200
        '
        'tab_Ordem_Producao_Consumo
        '
        Me.tab_Ordem_Producao_Consumo.Controls.Add(Me.dgv_Ordem_Producao_Consumo)
        Me.tab_Ordem_Producao_Consumo.Location = New System.Drawing.Point(4, 22)
        Me.tab_Ordem_Producao_Consumo.Name = "tab_Ordem_Producao_Consumo"
        Me.tab_Ordem_Producao_Consumo.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Ordem_Producao_Consumo.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Ordem_Producao_Consumo.TabIndex = 15
        Me.tab_Ordem_Producao_Consumo.Text = "Ordem Prod. Consumo"
        Me.tab_Ordem_Producao_Consumo.UseVisualStyleBackColor = True
        '
        'dgv_Ordem_Producao_Consumo
        '
        Me.dgv_Ordem_Producao_Consumo.AllowUserToAddRows = False
        Me.dgv_Ordem_Producao_Consumo.AllowUserToDeleteRows = False
        DataGridViewCellStyle113.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Ordem_Producao_Consumo.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle113
        Me.dgv_Ordem_Producao_Consumo.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Ordem_Producao_Consumo.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Ordem_Producao_Consumo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Ordem_Producao_Consumo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_OP_CONSUMO, Me.CD_FILIAL_OP_CONSUMO, Me.CD_ENTRADA_OP_CONSUMO, Me.DT_ENTRADA_OP_CONSUMO, Me.DS_CLIENTE_OP_CONSUMO, Me.NR_QUANTIDADE_APONTADA_OP_CONSUMO, Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO})
        Me.dgv_Ordem_Producao_Consumo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Ordem_Producao_Consumo.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Ordem_Producao_Consumo.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Ordem_Producao_Consumo.Name = "dgv_Ordem_Producao_Consumo"
        DataGridViewCellStyle114.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Ordem_Producao_Consumo.RowsDefaultCellStyle = DataGridViewCellStyle114
        Me.dgv_Ordem_Producao_Consumo.RowTemplate.Height = 16
        Me.dgv_Ordem_Producao_Consumo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Ordem_Producao_Consumo.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Ordem_Producao_Consumo.TabIndex = 30
        '
        'CD_EMPRESA_OP_CONSUMO
        '
        Me.CD_EMPRESA_OP_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_OP_CONSUMO.DataPropertyName = "CD_EMPRESA"
        Me.CD_EMPRESA_OP_CONSUMO.HeaderText = "Emp."
        Me.CD_EMPRESA_OP_CONSUMO.Name = "CD_EMPRESA_OP_CONSUMO"
        Me.CD_EMPRESA_OP_CONSUMO.Width = 40
        '
        'CD_FILIAL_OP_CONSUMO
        '
        Me.CD_FILIAL_OP_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_OP_CONSUMO.DataPropertyName = "CD_FILIAL"
        Me.CD_FILIAL_OP_CONSUMO.HeaderText = "Filial"
        Me.CD_FILIAL_OP_CONSUMO.Name = "CD_FILIAL_OP_CONSUMO"
        Me.CD_FILIAL_OP_CONSUMO.Width = 40
        '
        'CD_ENTRADA_OP_CONSUMO
        '
        Me.CD_ENTRADA_OP_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTRADA_OP_CONSUMO.DataPropertyName = "CD_ENTRADA"
        Me.CD_ENTRADA_OP_CONSUMO.HeaderText = "Lanc."
        Me.CD_ENTRADA_OP_CONSUMO.Name = "CD_ENTRADA_OP_CONSUMO"
        Me.CD_ENTRADA_OP_CONSUMO.Width = 75
        '
        'DT_ENTRADA_OP_CONSUMO
        '
        Me.DT_ENTRADA_OP_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ENTRADA_OP_CONSUMO.DataPropertyName = "DT_ENTRADA"
        Me.DT_ENTRADA_OP_CONSUMO.HeaderText = "Data Entrada"
        Me.DT_ENTRADA_OP_CONSUMO.Name = "DT_ENTRADA_OP_CONSUMO"
        Me.DT_ENTRADA_OP_CONSUMO.Width = 110
        '
        'DS_CLIENTE_OP_CONSUMO
        '
        Me.DS_CLIENTE_OP_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE_OP_CONSUMO.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE_OP_CONSUMO.HeaderText = "Entidade"
        Me.DS_CLIENTE_OP_CONSUMO.MinimumWidth = 200
        Me.DS_CLIENTE_OP_CONSUMO.Name = "DS_CLIENTE_OP_CONSUMO"
        '
        'NR_QUANTIDADE_APONTADA_OP_CONSUMO
        '
        Me.NR_QUANTIDADE_APONTADA_OP_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_APONTADA_OP_CONSUMO.DataPropertyName = "NR_QUANTIDADE_APONTADA"
        DataGridViewCellStyle115.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle115.Format = "N2"
        DataGridViewCellStyle115.NullValue = Nothing
        Me.NR_QUANTIDADE_APONTADA_OP_CONSUMO.DefaultCellStyle = DataGridViewCellStyle115
        Me.NR_QUANTIDADE_APONTADA_OP_CONSUMO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_APONTADA_OP_CONSUMO.Name = "NR_QUANTIDADE_APONTADA_OP_CONSUMO"
        '
        'VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO
        '
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO.DataPropertyName = "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA"
        DataGridViewCellStyle116.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle116.Format = "N2"
        DataGridViewCellStyle116.NullValue = Nothing
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO.DefaultCellStyle = DataGridViewCellStyle116
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO.HeaderText = "Valor Unitário"
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO.Name = "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO"
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO.Width = 200
        '
        'tab_Ordem_Servico
        '
        Me.tab_Ordem_Servico.Controls.Add(Me.dgv_Ordem_Servico)
        Me.tab_Ordem_Servico.Location = New System.Drawing.Point(4, 22)
        Me.tab_Ordem_Servico.Name = "tab_Ordem_Servico"
        Me.tab_Ordem_Servico.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Ordem_Servico.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Ordem_Servico.TabIndex = 16
        Me.tab_Ordem_Servico.Text = "Ordem de Serviço"
        Me.tab_Ordem_Servico.UseVisualStyleBackColor = True
        '
        'dgv_Ordem_Servico
        '
        Me.dgv_Ordem_Servico.AllowUserToAddRows = False
        Me.dgv_Ordem_Servico.AllowUserToDeleteRows = False
        DataGridViewCellStyle117.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Ordem_Servico.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle117
        Me.dgv_Ordem_Servico.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Ordem_Servico.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Ordem_Servico.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Ordem_Servico.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_REQUISICAO, Me.CD_FILIAL_REQUISICAO, Me.CD_ORDEM, Me.DT_EMISSAO_REQUISICAO, Me.DS_CLIENTE_REQUISICAO, Me.DS_TERCEIRO_OS, Me.NR_QUANTIDADE_REQUISICAO, Me.VL_UNITARIO_REQUISICAO, Me.CD_STATUS_OS, Me.DS_STATUS_OS, Me.CD_STATUS_SITUACAO, Me.DS_SITUACAO})
        Me.dgv_Ordem_Servico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Ordem_Servico.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Ordem_Servico.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Ordem_Servico.Name = "dgv_Ordem_Servico"
        DataGridViewCellStyle118.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Ordem_Servico.RowsDefaultCellStyle = DataGridViewCellStyle118
        Me.dgv_Ordem_Servico.RowTemplate.Height = 16
        Me.dgv_Ordem_Servico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Ordem_Servico.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Ordem_Servico.TabIndex = 31
        '
        'CD_EMPRESA_REQUISICAO
        '
        Me.CD_EMPRESA_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_REQUISICAO.DataPropertyName = "CD_EMPRESA"
        Me.CD_EMPRESA_REQUISICAO.HeaderText = "Emp."
        Me.CD_EMPRESA_REQUISICAO.Name = "CD_EMPRESA_REQUISICAO"
        Me.CD_EMPRESA_REQUISICAO.Width = 40
        '
        'CD_FILIAL_REQUISICAO
        '
        Me.CD_FILIAL_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_REQUISICAO.DataPropertyName = "CD_FILIAL"
        Me.CD_FILIAL_REQUISICAO.HeaderText = "Filial"
        Me.CD_FILIAL_REQUISICAO.Name = "CD_FILIAL_REQUISICAO"
        Me.CD_FILIAL_REQUISICAO.Width = 40
        '
        'CD_ORDEM
        '
        Me.CD_ORDEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM.DataPropertyName = "CD_ORDEM"
        Me.CD_ORDEM.HeaderText = "Lanc."
        Me.CD_ORDEM.Name = "CD_ORDEM"
        Me.CD_ORDEM.Width = 75
        '
        'DT_EMISSAO_REQUISICAO
        '
        Me.DT_EMISSAO_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_REQUISICAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle119.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle119
        Me.DT_EMISSAO_REQUISICAO.HeaderText = "Emissão"
        Me.DT_EMISSAO_REQUISICAO.Name = "DT_EMISSAO_REQUISICAO"
        Me.DT_EMISSAO_REQUISICAO.Width = 85
        '
        'DS_CLIENTE_REQUISICAO
        '
        Me.DS_CLIENTE_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE_REQUISICAO.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE_REQUISICAO.HeaderText = "Cliente"
        Me.DS_CLIENTE_REQUISICAO.MinimumWidth = 200
        Me.DS_CLIENTE_REQUISICAO.Name = "DS_CLIENTE_REQUISICAO"
        '
        'DS_TERCEIRO_OS
        '
        Me.DS_TERCEIRO_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TERCEIRO_OS.DataPropertyName = "DS_TERCEIRO"
        Me.DS_TERCEIRO_OS.HeaderText = "Terceiro"
        Me.DS_TERCEIRO_OS.Name = "DS_TERCEIRO_OS"
        Me.DS_TERCEIRO_OS.Width = 150
        '
        'NR_QUANTIDADE_REQUISICAO
        '
        Me.NR_QUANTIDADE_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_REQUISICAO.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle120.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle120.Format = "N2"
        DataGridViewCellStyle120.NullValue = Nothing
        Me.NR_QUANTIDADE_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle120
        Me.NR_QUANTIDADE_REQUISICAO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_REQUISICAO.Name = "NR_QUANTIDADE_REQUISICAO"
        '
        'VL_UNITARIO_REQUISICAO
        '
        Me.VL_UNITARIO_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_REQUISICAO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle121.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle121.Format = "N2"
        DataGridViewCellStyle121.NullValue = Nothing
        Me.VL_UNITARIO_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle121
        Me.VL_UNITARIO_REQUISICAO.HeaderText = "Valor Unitário"
        Me.VL_UNITARIO_REQUISICAO.Name = "VL_UNITARIO_REQUISICAO"
        Me.VL_UNITARIO_REQUISICAO.Width = 200
        '
        'CD_STATUS_OS
        '
        Me.CD_STATUS_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS_OS.HeaderText = "CD_STATUS"
        Me.CD_STATUS_OS.Name = "CD_STATUS_OS"
        Me.CD_STATUS_OS.Visible = False
        '
        'DS_STATUS_OS
        '
        Me.DS_STATUS_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_OS.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_OS.HeaderText = "Status"
        Me.DS_STATUS_OS.Name = "DS_STATUS_OS"
        Me.DS_STATUS_OS.Width = 200
        '
        'CD_STATUS_SITUACAO
        '
        Me.CD_STATUS_SITUACAO.HeaderText = "CD_STATUS_SITUACAO"
        Me.CD_STATUS_SITUACAO.Name = "CD_STATUS_SITUACAO"
        Me.CD_STATUS_SITUACAO.Visible = False
        '
        'DS_SITUACAO
        '
        Me.DS_SITUACAO.DataPropertyName = "DS_SITUACAO"
        Me.DS_SITUACAO.HeaderText = "Situação"
        Me.DS_SITUACAO.Name = "DS_SITUACAO"
        '
        'tab_Historico_Vl_Venda
        '
        Me.tab_Historico_Vl_Venda.Controls.Add(Me.dgv_Historico_Vl_Venda)
        Me.tab_Historico_Vl_Venda.Location = New System.Drawing.Point(4, 22)
        Me.tab_Historico_Vl_Venda.Name = "tab_Historico_Vl_Venda"
        Me.tab_Historico_Vl_Venda.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Historico_Vl_Venda.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Historico_Vl_Venda.TabIndex = 17
        Me.tab_Historico_Vl_Venda.Text = "Histórico Vl. Venda"
        Me.tab_Historico_Vl_Venda.UseVisualStyleBackColor = True
        '
        'dgv_Historico_Vl_Venda
        '
        Me.dgv_Historico_Vl_Venda.AllowUserToAddRows = False
        Me.dgv_Historico_Vl_Venda.AllowUserToDeleteRows = False
        DataGridViewCellStyle122.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Historico_Vl_Venda.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle122
        Me.dgv_Historico_Vl_Venda.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Historico_Vl_Venda.ColumnHeadersHeight = 25
        Me.dgv_Historico_Vl_Venda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DT_ATUALIZACAO, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn, Me.VL_ANTERIOR, Me.VL_ATUALIZADO, Me.VL_ULTIMA_COMPRA, Me.VL_ICMS, Me.VL_PIS, Me.VL_COFINS, Me.VL_FRETE, Me.VL_OUTRAS, Me.NR_PR_LUCRO, Me.NR_PR_DESPESAS_FIXAS})
        Me.dgv_Historico_Vl_Venda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Historico_Vl_Venda.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Historico_Vl_Venda.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Historico_Vl_Venda.Name = "dgv_Historico_Vl_Venda"
        DataGridViewCellStyle123.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Historico_Vl_Venda.RowsDefaultCellStyle = DataGridViewCellStyle123
        Me.dgv_Historico_Vl_Venda.RowTemplate.Height = 16
        Me.dgv_Historico_Vl_Venda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Historico_Vl_Venda.Size = New System.Drawing.Size(1350, 373)
        Me.dgv_Historico_Vl_Venda.TabIndex = 20
        '
        'DT_ATUALIZACAO
        '
        Me.DT_ATUALIZACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ATUALIZACAO.DataPropertyName = "DT_ATUALIZACAO"
        DataGridViewCellStyle124.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_ATUALIZACAO.DefaultCellStyle = DataGridViewCellStyle124
        Me.DT_ATUALIZACAO.FillWeight = 10.15228!
        Me.DT_ATUALIZACAO.HeaderText = "Dt. Alteração"
        Me.DT_ATUALIZACAO.Name = "DT_ATUALIZACAO"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "NR_DOCUMENTO"
        Me.DataGridViewTextBoxColumn4.FillWeight = 189.8477!
        Me.DataGridViewTextBoxColumn4.HeaderText = "Documento"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 80
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "DS_ENTIDADE"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Fornecedor"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'DataGridViewTextBoxColumn
        '
        Me.DataGridViewTextBoxColumn.DataPropertyName = "DS_ORIGEM_MARKUP"
        Me.DataGridViewTextBoxColumn.HeaderText = "Origem"
        Me.DataGridViewTextBoxColumn.Name = "DataGridViewTextBoxColumn"
        '
        'VL_ANTERIOR
        '
        Me.VL_ANTERIOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ANTERIOR.DataPropertyName = "VL_ANTERIOR"
        DataGridViewCellStyle125.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle125.Format = "N2"
        DataGridViewCellStyle125.NullValue = "0"
        Me.VL_ANTERIOR.DefaultCellStyle = DataGridViewCellStyle125
        Me.VL_ANTERIOR.HeaderText = "Vl. Anterior"
        Me.VL_ANTERIOR.Name = "VL_ANTERIOR"
        Me.VL_ANTERIOR.Width = 95
        '
        'VL_ATUALIZADO
        '
        Me.VL_ATUALIZADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ATUALIZADO.DataPropertyName = "VL_ATUALIZADO"
        DataGridViewCellStyle126.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle126.Format = "N2"
        DataGridViewCellStyle126.NullValue = "0"
        Me.VL_ATUALIZADO.DefaultCellStyle = DataGridViewCellStyle126
        Me.VL_ATUALIZADO.HeaderText = "Vl. Atualizado"
        Me.VL_ATUALIZADO.Name = "VL_ATUALIZADO"
        Me.VL_ATUALIZADO.Width = 90
        '
        'VL_ULTIMA_COMPRA
        '
        Me.VL_ULTIMA_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ULTIMA_COMPRA.DataPropertyName = "VL_ULTIMA_COMPRA"
        DataGridViewCellStyle127.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle127.Format = "N2"
        DataGridViewCellStyle127.NullValue = "0"
        Me.VL_ULTIMA_COMPRA.DefaultCellStyle = DataGridViewCellStyle127
        Me.VL_ULTIMA_COMPRA.HeaderText = "Vl. Última Compra"
        Me.VL_ULTIMA_COMPRA.Name = "VL_ULTIMA_COMPRA"
        Me.VL_ULTIMA_COMPRA.Width = 135
        '
        'VL_ICMS
        '
        Me.VL_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ICMS.DataPropertyName = "VL_ICMS"
        DataGridViewCellStyle128.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle128.Format = "N2"
        DataGridViewCellStyle128.NullValue = "0"
        Me.VL_ICMS.DefaultCellStyle = DataGridViewCellStyle128
        Me.VL_ICMS.HeaderText = "Vl. Icms"
        Me.VL_ICMS.Name = "VL_ICMS"
        Me.VL_ICMS.Width = 82
        '
        'VL_PIS
        '
        Me.VL_PIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PIS.DataPropertyName = "VL_PIS"
        DataGridViewCellStyle129.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle129.Format = "N2"
        DataGridViewCellStyle129.NullValue = "0"
        Me.VL_PIS.DefaultCellStyle = DataGridViewCellStyle129
        Me.VL_PIS.HeaderText = "Vl. Pis"
        Me.VL_PIS.Name = "VL_PIS"
        Me.VL_PIS.Width = 82
        '
        'VL_COFINS
        '
        Me.VL_COFINS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_COFINS.DataPropertyName = "VL_COFINS"
        DataGridViewCellStyle130.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle130.Format = "N2"
        DataGridViewCellStyle130.NullValue = "0"
        Me.VL_COFINS.DefaultCellStyle = DataGridViewCellStyle130
        Me.VL_COFINS.HeaderText = "Vl. Cofins"
        Me.VL_COFINS.Name = "VL_COFINS"
        Me.VL_COFINS.Width = 82
        '
        'VL_FRETE
        '
        Me.VL_FRETE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_FRETE.DataPropertyName = "VL_FRETE"
        DataGridViewCellStyle131.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle131.Format = "N2"
        DataGridViewCellStyle131.NullValue = "0"
        Me.VL_FRETE.DefaultCellStyle = DataGridViewCellStyle131
        Me.VL_FRETE.HeaderText = "Vl. Frete"
        Me.VL_FRETE.Name = "VL_FRETE"
        Me.VL_FRETE.Width = 82
        '
        'VL_OUTRAS
        '
        Me.VL_OUTRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OUTRAS.DataPropertyName = "VL_OUTRAS"
        DataGridViewCellStyle132.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle132.Format = "N2"
        DataGridViewCellStyle132.NullValue = "0"
        Me.VL_OUTRAS.DefaultCellStyle = DataGridViewCellStyle132
        Me.VL_OUTRAS.HeaderText = "Vl. Outras"
        Me.VL_OUTRAS.Name = "VL_OUTRAS"
        Me.VL_OUTRAS.Width = 90
        '
        'NR_PR_LUCRO
        '
        Me.NR_PR_LUCRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PR_LUCRO.DataPropertyName = "NR_PR_LUCRO"
        DataGridViewCellStyle133.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle133.Format = "N2"
        DataGridViewCellStyle133.NullValue = "0"
        Me.NR_PR_LUCRO.DefaultCellStyle = DataGridViewCellStyle133
        Me.NR_PR_LUCRO.HeaderText = "% Lucro"
        Me.NR_PR_LUCRO.Name = "NR_PR_LUCRO"
        Me.NR_PR_LUCRO.Width = 82
        '
        'NR_PR_DESPESAS_FIXAS
        '
        Me.NR_PR_DESPESAS_FIXAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PR_DESPESAS_FIXAS.DataPropertyName = "NR_PR_DESPESAS_FIXAS"
        DataGridViewCellStyle134.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle134.Format = "N2"
        DataGridViewCellStyle134.NullValue = "0"
        Me.NR_PR_DESPESAS_FIXAS.DefaultCellStyle = DataGridViewCellStyle134
        Me.NR_PR_DESPESAS_FIXAS.HeaderText = "% Desp. Fixas"
        Me.NR_PR_DESPESAS_FIXAS.Name = "NR_PR_DESPESAS_FIXAS"
        '
        'tab_Contagem_Estoque
        '
        Me.tab_Contagem_Estoque.Controls.Add(Me.dgvContagemEstoque)
        Me.tab_Contagem_Estoque.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contagem_Estoque.Name = "tab_Contagem_Estoque"
        Me.tab_Contagem_Estoque.Size = New System.Drawing.Size(1356, 379)
        Me.tab_Contagem_Estoque.TabIndex = 18
        Me.tab_Contagem_Estoque.Text = "Contagem de Estoque"
        Me.tab_Contagem_Estoque.UseVisualStyleBackColor = True
        '
        'dgvContagemEstoque
        '
        Me.dgvContagemEstoque.AllowUserToAddRows = False
        Me.dgvContagemEstoque.AllowUserToDeleteRows = False
        DataGridViewCellStyle135.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgvContagemEstoque.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle135
        Me.dgvContagemEstoque.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvContagemEstoque.BackgroundColor = System.Drawing.Color.White
        Me.dgvContagemEstoque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvContagemEstoque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO_CONTAGEM, Me.CD_FILIAL_CONTAGEM, Me.DT_LANCAMENTO_CONTAGEM, Me.DS_OBS_CONTAGEM})
        Me.dgvContagemEstoque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvContagemEstoque.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvContagemEstoque.Location = New System.Drawing.Point(0, 0)
        Me.dgvContagemEstoque.Name = "dgvContagemEstoque"
        DataGridViewCellStyle136.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvContagemEstoque.RowsDefaultCellStyle = DataGridViewCellStyle136
        Me.dgvContagemEstoque.RowTemplate.Height = 16
        Me.dgvContagemEstoque.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvContagemEstoque.Size = New System.Drawing.Size(1356, 379)
        Me.dgvContagemEstoque.TabIndex = 31
        '
        'CD_LANCAMENTO_CONTAGEM
        '
        Me.CD_LANCAMENTO_CONTAGEM.DataPropertyName = "CD_LANCAMENTO_CONTAGEM"
        Me.CD_LANCAMENTO_CONTAGEM.FillWeight = 20.0!
        Me.CD_LANCAMENTO_CONTAGEM.HeaderText = "Cód."
        Me.CD_LANCAMENTO_CONTAGEM.Name = "CD_LANCAMENTO_CONTAGEM"
        '
        'CD_FILIAL_CONTAGEM
        '
        Me.CD_FILIAL_CONTAGEM.DataPropertyName = "CD_FILIAL_CONTAGEM"
        Me.CD_FILIAL_CONTAGEM.FillWeight = 20.0!
        Me.CD_FILIAL_CONTAGEM.HeaderText = "Filial"
        Me.CD_FILIAL_CONTAGEM.Name = "CD_FILIAL_CONTAGEM"
        '
        'DT_LANCAMENTO_CONTAGEM
        '
        Me.DT_LANCAMENTO_CONTAGEM.DataPropertyName = "DT_LANCAMENTO_CONTAGEM"
        Me.DT_LANCAMENTO_CONTAGEM.FillWeight = 30.0!
        Me.DT_LANCAMENTO_CONTAGEM.HeaderText = "Emissão"
        Me.DT_LANCAMENTO_CONTAGEM.Name = "DT_LANCAMENTO_CONTAGEM"
        '
        'DS_OBS_CONTAGEM
        '
        Me.DS_OBS_CONTAGEM.DataPropertyName = "DS_OBS_CONTAGEM"
        Me.DS_OBS_CONTAGEM.FillWeight = 369.5431!
        Me.DS_OBS_CONTAGEM.HeaderText = "Observação"
        Me.DS_OBS_CONTAGEM.Name = "DS_OBS_CONTAGEM"
        '
        'tabLote
        '
        Me.tabLote.Controls.Add(Me.dgv_Lotes)
        Me.tabLote.Location = New System.Drawing.Point(4, 22)
        Me.tabLote.Name = "tabLote"
        Me.tabLote.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLote.Size = New System.Drawing.Size(1356, 379)
        Me.tabLote.TabIndex = 19
        Me.tabLote.Text = "Lotes"
        Me.tabLote.UseVisualStyleBackColor = True
        '
        'dgv_Lotes
        '
        Me.dgv_Lotes.AllowUserToAddRows = False
        Me.dgv_Lotes.AllowUserToDeleteRows = False
        DataGridViewCellStyle137.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Lotes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle137
        Me.dgv_Lotes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Lotes.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Lotes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Lotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LOTE, Me.DS_LOTE, Me.DT_FABRICACAO, Me.DT_VENCIMENTO, Me.VL_MINIMO_VENDA_LOTE, Me.NR_LOTE_ORIGINAL, Me.DataGridViewTextBoxColumn9, Me.VL_VENDA_LOTE, Me.NR_ESTOQUE_LOTE, Me.NR_QUANTIDADE_REQUISICAO_LOTE, Me.NR_QUANTIDADE_PEDIDOS_LOTE, Me.NR_QUANTIDADE_ORCAMENTOS_LOTE, Me.NR_ESTOQUE_TOTAL_LOTE, Me.CD_SAFRA, Me.DS_SAFRA, Me.DS_ESPECIE, Me.DS_PENEIRA, Me.DS_CERTIFICADO})
        Me.dgv_Lotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Lotes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Lotes.Location = New System.Drawing.Point(3, 3)
    End Sub

End Class
