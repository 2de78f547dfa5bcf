Partial Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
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
        DataGridViewTextBoxColumn28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn28.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle63.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewTextBoxColumn28.DefaultCellStyle = DataGridViewCellStyle63
        DataGridViewTextBoxColumn28.HeaderText = "Quantidade"
        DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        DataGridViewTextBoxColumn29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn29.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle64.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle64.Format = "N2"
        DataGridViewCellStyle64.NullValue = Nothing
        DataGridViewTextBoxColumn29.DefaultCellStyle = DataGridViewCellStyle64
        DataGridViewTextBoxColumn29.HeaderText = "Valor Unitário"
        DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        DataGridViewTextBoxColumn29.Width = 200
        CD_STATUS_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        CD_STATUS_PEDIDO.DataPropertyName = "CD_STATUS"
        CD_STATUS_PEDIDO.HeaderText = "CD_STATUS"
        CD_STATUS_PEDIDO.Name = "CD_STATUS_PEDIDO"
        CD_STATUS_PEDIDO.Visible = False
        '
        'tag_PreVenda
        '
        Me.tag_PreVenda.Controls.Add(Me.dgv_Pre_Venda)
        Me.tag_PreVenda.Location = New System.Drawing.Point(4, 22)
        Me.tag_PreVenda.Name = "tag_PreVenda"
        Me.tag_PreVenda.Padding = New System.Windows.Forms.Padding(3)
        Me.tag_PreVenda.Size = New System.Drawing.Size(594, 296)
        Me.tag_PreVenda.TabIndex = 12
        Me.tag_PreVenda.Text = "Pré-Venda"
        Me.tag_PreVenda.UseVisualStyleBackColor = True
        '
        'dgv_Pre_Venda
        '
        Me.dgv_Pre_Venda.AllowUserToAddRows = False
        Me.dgv_Pre_Venda.AllowUserToDeleteRows = False
        DataGridViewCellStyle65.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Pre_Venda.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle65
        Me.dgv_Pre_Venda.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pre_Venda.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pre_Venda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pre_Venda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {DataGridViewTextBoxColumn30, DataGridViewTextBoxColumn33, Me.CD_PRE_VENDA, DataGridViewTextBoxColumn42, DataGridViewTextBoxColumn44, DataGridViewTextBoxColumn45, DataGridViewTextBoxColumn47})
        Me.dgv_Pre_Venda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pre_Venda.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pre_Venda.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pre_Venda.Name = "dgv_Pre_Venda"
        DataGridViewCellStyle66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pre_Venda.RowsDefaultCellStyle = DataGridViewCellStyle66
        Me.dgv_Pre_Venda.RowTemplate.Height = 16
        Me.dgv_Pre_Venda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pre_Venda.Size = New System.Drawing.Size(588, 290)
        Me.dgv_Pre_Venda.TabIndex = 29
        '
        'DataGridViewTextBoxColumn30
        '
        DataGridViewTextBoxColumn30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn30.DataPropertyName = "CD_EMPRESA"
        DataGridViewTextBoxColumn30.HeaderText = "Emp."
        DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        DataGridViewTextBoxColumn30.Width = 40
        '
        'DataGridViewTextBoxColumn33
        '
        DataGridViewTextBoxColumn33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn33.DataPropertyName = "CD_FILIAL"
        DataGridViewTextBoxColumn33.HeaderText = "Filial"
        DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        DataGridViewTextBoxColumn33.Width = 40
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
        DataGridViewTextBoxColumn42.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn42.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle67.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewTextBoxColumn42.DefaultCellStyle = DataGridViewCellStyle67
        DataGridViewTextBoxColumn42.HeaderText = "Emissão"
        DataGridViewTextBoxColumn42.Name = "DataGridViewTextBoxColumn42"
        DataGridViewTextBoxColumn42.Width = 85
        '
        'DataGridViewTextBoxColumn44
        '
        DataGridViewTextBoxColumn44.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewTextBoxColumn44.DataPropertyName = "DS_ENTIDADE"
        DataGridViewTextBoxColumn44.HeaderText = "Entidade"
        DataGridViewTextBoxColumn44.MinimumWidth = 200
        DataGridViewTextBoxColumn44.Name = "DataGridViewTextBoxColumn44"
        '
        'DataGridViewTextBoxColumn45
        '
        DataGridViewTextBoxColumn45.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn45.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle68.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewTextBoxColumn45.DefaultCellStyle = DataGridViewCellStyle68
        DataGridViewTextBoxColumn45.HeaderText = "Quantidade"
        DataGridViewTextBoxColumn45.Name = "DataGridViewTextBoxColumn45"
        '
        'DataGridViewTextBoxColumn47
        '
        DataGridViewTextBoxColumn47.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn47.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle69.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle69.Format = "N2"
        DataGridViewCellStyle69.NullValue = Nothing
        DataGridViewTextBoxColumn47.DefaultCellStyle = DataGridViewCellStyle69
        DataGridViewTextBoxColumn47.HeaderText = "Valor Unitário"
        DataGridViewTextBoxColumn47.Name = "DataGridViewTextBoxColumn47"
        DataGridViewTextBoxColumn47.Width = 200
        '
        'tab_PDV
        '
        Me.tab_PDV.Controls.Add(Me.dgv_PDV)
        Me.tab_PDV.Location = New System.Drawing.Point(4, 22)
        Me.tab_PDV.Name = "tab_PDV"
        Me.tab_PDV.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_PDV.Size = New System.Drawing.Size(594, 296)
        Me.tab_PDV.TabIndex = 13
        Me.tab_PDV.Text = "PDV / Cupom Fiscal"
        Me.tab_PDV.UseVisualStyleBackColor = True
        '
        'dgv_PDV
        '
        Me.dgv_PDV.AllowUserToAddRows = False
        Me.dgv_PDV.AllowUserToDeleteRows = False
        DataGridViewCellStyle70.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_PDV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle70
        Me.dgv_PDV.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_PDV.BackgroundColor = System.Drawing.Color.White
        Me.dgv_PDV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_PDV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {DataGridViewTextBoxColumn48, DataGridViewTextBoxColumn49, Me.CD_PDV, DataGridViewTextBoxColumn54, Me.NR_CUPOM_FISCAL, Me.DS_STATUS, Me.NR_SERIE, DataGridViewTextBoxColumn55, DataGridViewTextBoxColumn56, DataGridViewTextBoxColumn57})
        Me.dgv_PDV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_PDV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_PDV.Location = New System.Drawing.Point(3, 3)
        Me.dgv_PDV.Name = "dgv_PDV"
        DataGridViewCellStyle71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_PDV.RowsDefaultCellStyle = DataGridViewCellStyle71
        Me.dgv_PDV.RowTemplate.Height = 16
        Me.dgv_PDV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_PDV.Size = New System.Drawing.Size(588, 290)
        Me.dgv_PDV.TabIndex = 30
        '
        'DataGridViewTextBoxColumn48
        '
        DataGridViewTextBoxColumn48.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn48.DataPropertyName = "CD_EMPRESA"
        DataGridViewTextBoxColumn48.HeaderText = "Emp."
        DataGridViewTextBoxColumn48.Name = "DataGridViewTextBoxColumn48"
        DataGridViewTextBoxColumn48.Width = 40
        '
        'DataGridViewTextBoxColumn49
        '
        DataGridViewTextBoxColumn49.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn49.DataPropertyName = "CD_FILIAL"
        DataGridViewTextBoxColumn49.HeaderText = "Filial"
        DataGridViewTextBoxColumn49.Name = "DataGridViewTextBoxColumn49"
        DataGridViewTextBoxColumn49.Width = 40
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
        DataGridViewTextBoxColumn54.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn54.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle72.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewTextBoxColumn54.DefaultCellStyle = DataGridViewCellStyle72
        DataGridViewTextBoxColumn54.HeaderText = "Emissão"
        DataGridViewTextBoxColumn54.Name = "DataGridViewTextBoxColumn54"
        DataGridViewTextBoxColumn54.Width = 85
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
        DataGridViewTextBoxColumn55.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewTextBoxColumn55.DataPropertyName = "DS_ENTIDADE"
        DataGridViewTextBoxColumn55.HeaderText = "Entidade"
        DataGridViewTextBoxColumn55.MinimumWidth = 200
        DataGridViewTextBoxColumn55.Name = "DataGridViewTextBoxColumn55"
        '
        'DataGridViewTextBoxColumn56
        '
        DataGridViewTextBoxColumn56.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn56.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle73.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewTextBoxColumn56.DefaultCellStyle = DataGridViewCellStyle73
        DataGridViewTextBoxColumn56.HeaderText = "Quantidade"
        DataGridViewTextBoxColumn56.Name = "DataGridViewTextBoxColumn56"
        '
        'DataGridViewTextBoxColumn57
        '
        DataGridViewTextBoxColumn57.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn57.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle74.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle74.Format = "N2"
        DataGridViewCellStyle74.NullValue = Nothing
        DataGridViewTextBoxColumn57.DefaultCellStyle = DataGridViewCellStyle74
        DataGridViewTextBoxColumn57.HeaderText = "Valor Unitário"
        DataGridViewTextBoxColumn57.Name = "DataGridViewTextBoxColumn57"
        DataGridViewTextBoxColumn57.Width = 200
        '
        'tab_Ordem_Producao_Produzidos
        '
        Me.tab_Ordem_Producao_Produzidos.Controls.Add(Me.dgv_Ordem_Producao_Produzido)
        Me.tab_Ordem_Producao_Produzidos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Ordem_Producao_Produzidos.Name = "tab_Ordem_Producao_Produzidos"
        Me.tab_Ordem_Producao_Produzidos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Ordem_Producao_Produzidos.Size = New System.Drawing.Size(594, 296)
        Me.tab_Ordem_Producao_Produzidos.TabIndex = 14
        Me.tab_Ordem_Producao_Produzidos.Text = "Ordem Prod. Produzidos"
        Me.tab_Ordem_Producao_Produzidos.UseVisualStyleBackColor = True
        '
        'dgv_Ordem_Producao_Produzido
        '
        Me.dgv_Ordem_Producao_Produzido.AllowUserToAddRows = False
        Me.dgv_Ordem_Producao_Produzido.AllowUserToDeleteRows = False
        DataGridViewCellStyle75.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Ordem_Producao_Produzido.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle75
        Me.dgv_Ordem_Producao_Produzido.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Ordem_Producao_Produzido.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Ordem_Producao_Produzido.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Ordem_Producao_Produzido.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_OP_PRODUCAO, Me.CD_FILIAL_OP_PRODUCAO, Me.CD_ENTRADA_OP_PRODUCAO, Me.DT_ENTRADA_OP_PRODUCAO, Me.DS_CLIENTE_OP_PRODUCAO, Me.NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO, Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO})
        Me.dgv_Ordem_Producao_Produzido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Ordem_Producao_Produzido.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Ordem_Producao_Produzido.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Ordem_Producao_Produzido.Name = "dgv_Ordem_Producao_Produzido"
        DataGridViewCellStyle76.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Ordem_Producao_Produzido.RowsDefaultCellStyle = DataGridViewCellStyle76
        Me.dgv_Ordem_Producao_Produzido.RowTemplate.Height = 16
        Me.dgv_Ordem_Producao_Produzido.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Ordem_Producao_Produzido.Size = New System.Drawing.Size(588, 290)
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
        DataGridViewCellStyle77.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle77.Format = "N2"
        DataGridViewCellStyle77.NullValue = Nothing
        Me.NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO.DefaultCellStyle = DataGridViewCellStyle77
        Me.NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO.Name = "NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO"
        '
        'VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO
        '
        Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO.DataPropertyName = "VL_UNITARIO_CUSTO_CONSUMO"
        DataGridViewCellStyle78.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle78.Format = "N2"
        DataGridViewCellStyle78.NullValue = Nothing
        Me.VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO.DefaultCellStyle = DataGridViewCellStyle78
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
        Me.tab_Ordem_Producao_Consumo.Size = New System.Drawing.Size(594, 296)
        Me.tab_Ordem_Producao_Consumo.TabIndex = 15
        Me.tab_Ordem_Producao_Consumo.Text = "Ordem Prod. Consumo"
        Me.tab_Ordem_Producao_Consumo.UseVisualStyleBackColor = True
        '
        'dgv_Ordem_Producao_Consumo
        '
        Me.dgv_Ordem_Producao_Consumo.AllowUserToAddRows = False
        Me.dgv_Ordem_Producao_Consumo.AllowUserToDeleteRows = False
        DataGridViewCellStyle79.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Ordem_Producao_Consumo.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle79
        Me.dgv_Ordem_Producao_Consumo.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Ordem_Producao_Consumo.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Ordem_Producao_Consumo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Ordem_Producao_Consumo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_OP_CONSUMO, Me.CD_FILIAL_OP_CONSUMO, Me.CD_ENTRADA_OP_CONSUMO, Me.DT_ENTRADA_OP_CONSUMO, Me.DS_CLIENTE_OP_CONSUMO, Me.NR_QUANTIDADE_APONTADA_OP_CONSUMO, Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO})
        Me.dgv_Ordem_Producao_Consumo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Ordem_Producao_Consumo.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Ordem_Producao_Consumo.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Ordem_Producao_Consumo.Name = "dgv_Ordem_Producao_Consumo"
        DataGridViewCellStyle80.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Ordem_Producao_Consumo.RowsDefaultCellStyle = DataGridViewCellStyle80
        Me.dgv_Ordem_Producao_Consumo.RowTemplate.Height = 16
        Me.dgv_Ordem_Producao_Consumo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Ordem_Producao_Consumo.Size = New System.Drawing.Size(588, 290)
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
        DataGridViewCellStyle81.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle81.Format = "N2"
        DataGridViewCellStyle81.NullValue = Nothing
        Me.NR_QUANTIDADE_APONTADA_OP_CONSUMO.DefaultCellStyle = DataGridViewCellStyle81
        Me.NR_QUANTIDADE_APONTADA_OP_CONSUMO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_APONTADA_OP_CONSUMO.Name = "NR_QUANTIDADE_APONTADA_OP_CONSUMO"
        '
        'VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO
        '
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO.DataPropertyName = "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA"
        DataGridViewCellStyle82.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle82.Format = "N2"
        DataGridViewCellStyle82.NullValue = Nothing
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO.DefaultCellStyle = DataGridViewCellStyle82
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
        Me.tab_Ordem_Servico.Size = New System.Drawing.Size(594, 296)
        Me.tab_Ordem_Servico.TabIndex = 16
        Me.tab_Ordem_Servico.Text = "Ordem de Serviço"
        Me.tab_Ordem_Servico.UseVisualStyleBackColor = True
        '
        'dgv_Ordem_Servico
        '
        Me.dgv_Ordem_Servico.AllowUserToAddRows = False
        Me.dgv_Ordem_Servico.AllowUserToDeleteRows = False
        DataGridViewCellStyle83.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Ordem_Servico.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle83
        Me.dgv_Ordem_Servico.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Ordem_Servico.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Ordem_Servico.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Ordem_Servico.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_REQUISICAO, Me.CD_FILIAL_REQUISICAO, Me.CD_ORDEM, Me.DT_EMISSAO_REQUISICAO, Me.DS_CLIENTE_REQUISICAO, Me.DS_TERCEIRO_OS, Me.NR_QUANTIDADE_REQUISICAO, Me.VL_UNITARIO_REQUISICAO, Me.CD_STATUS_OS, Me.DS_STATUS_OS, Me.CD_STATUS_SITUACAO, Me.DS_SITUACAO})
        Me.dgv_Ordem_Servico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Ordem_Servico.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Ordem_Servico.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Ordem_Servico.Name = "dgv_Ordem_Servico"
        DataGridViewCellStyle84.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Ordem_Servico.RowsDefaultCellStyle = DataGridViewCellStyle84
        Me.dgv_Ordem_Servico.RowTemplate.Height = 16
        Me.dgv_Ordem_Servico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Ordem_Servico.Size = New System.Drawing.Size(588, 290)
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
        DataGridViewCellStyle85.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle85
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
        DataGridViewCellStyle86.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle86.Format = "N2"
        DataGridViewCellStyle86.NullValue = Nothing
        Me.NR_QUANTIDADE_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle86
        Me.NR_QUANTIDADE_REQUISICAO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_REQUISICAO.Name = "NR_QUANTIDADE_REQUISICAO"
        '
        'VL_UNITARIO_REQUISICAO
        '
        Me.VL_UNITARIO_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_REQUISICAO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle87.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle87.Format = "N2"
        DataGridViewCellStyle87.NullValue = Nothing
        Me.VL_UNITARIO_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle87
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
        Me.tab_Historico_Vl_Venda.Size = New System.Drawing.Size(594, 296)
        Me.tab_Historico_Vl_Venda.TabIndex = 17
        Me.tab_Historico_Vl_Venda.Text = "Histórico Vl. Venda"
        Me.tab_Historico_Vl_Venda.UseVisualStyleBackColor = True
        '
        'dgv_Historico_Vl_Venda
        '
        Me.dgv_Historico_Vl_Venda.AllowUserToAddRows = False
        Me.dgv_Historico_Vl_Venda.AllowUserToDeleteRows = False
        DataGridViewCellStyle88.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Historico_Vl_Venda.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle88
        Me.dgv_Historico_Vl_Venda.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Historico_Vl_Venda.ColumnHeadersHeight = 25
        Me.dgv_Historico_Vl_Venda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DT_ATUALIZACAO, DataGridViewTextBoxColumn7, DataGridViewTextBoxColumn9, DataGridViewTextBoxColumn, Me.VL_ANTERIOR, Me.VL_ATUALIZADO, DataGridViewTextBoxColumn19, Me.VL_ICMS, Me.VL_PIS, Me.VL_COFINS, Me.VL_FRETE, Me.VL_OUTRAS, Me.NR_PR_LUCRO, Me.NR_PR_DESPESAS_FIXAS})
        Me.dgv_Historico_Vl_Venda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Historico_Vl_Venda.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Historico_Vl_Venda.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Historico_Vl_Venda.Name = "dgv_Historico_Vl_Venda"
        DataGridViewCellStyle89.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Historico_Vl_Venda.RowsDefaultCellStyle = DataGridViewCellStyle89
        Me.dgv_Historico_Vl_Venda.RowTemplate.Height = 16
        Me.dgv_Historico_Vl_Venda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Historico_Vl_Venda.Size = New System.Drawing.Size(588, 290)
        Me.dgv_Historico_Vl_Venda.TabIndex = 20
        '
        'DT_ATUALIZACAO
        '
        Me.DT_ATUALIZACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ATUALIZACAO.DataPropertyName = "DT_ATUALIZACAO"
        DataGridViewCellStyle90.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_ATUALIZACAO.DefaultCellStyle = DataGridViewCellStyle90
        Me.DT_ATUALIZACAO.FillWeight = 10.15228!
        Me.DT_ATUALIZACAO.HeaderText = "Dt. Alteração"
        Me.DT_ATUALIZACAO.Name = "DT_ATUALIZACAO"
        '
        'DataGridViewTextBoxColumn7
        '
        DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn7.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewTextBoxColumn7.FillWeight = 189.8477!
        DataGridViewTextBoxColumn7.HeaderText = "Documento"
        DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        DataGridViewTextBoxColumn7.Width = 80
        '
        'DataGridViewTextBoxColumn9
        '
        DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewTextBoxColumn9.DataPropertyName = "DS_ENTIDADE"
        DataGridViewTextBoxColumn9.HeaderText = "Fornecedor"
        DataGridViewTextBoxColumn9.MinimumWidth = 100
        DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        '
        'DataGridViewTextBoxColumn
        '
        DataGridViewTextBoxColumn.DataPropertyName = "DS_ORIGEM_MARKUP"
        DataGridViewTextBoxColumn.HeaderText = "Origem"
        DataGridViewTextBoxColumn.Name = "DataGridViewTextBoxColumn"
        '
        'VL_ANTERIOR
        '
        Me.VL_ANTERIOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ANTERIOR.DataPropertyName = "VL_ANTERIOR"
        DataGridViewCellStyle91.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle91.Format = "N2"
        DataGridViewCellStyle91.NullValue = "0"
        Me.VL_ANTERIOR.DefaultCellStyle = DataGridViewCellStyle91
        Me.VL_ANTERIOR.HeaderText = "Vl. Anterior"
        Me.VL_ANTERIOR.Name = "VL_ANTERIOR"
        Me.VL_ANTERIOR.Width = 95
        '
        'VL_ATUALIZADO
        '
        Me.VL_ATUALIZADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ATUALIZADO.DataPropertyName = "VL_ATUALIZADO"
        DataGridViewCellStyle92.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle92.Format = "N2"
        DataGridViewCellStyle92.NullValue = "0"
        Me.VL_ATUALIZADO.DefaultCellStyle = DataGridViewCellStyle92
        Me.VL_ATUALIZADO.HeaderText = "Vl. Atualizado"
        Me.VL_ATUALIZADO.Name = "VL_ATUALIZADO"
        Me.VL_ATUALIZADO.Width = 90
        '
        'DataGridViewTextBoxColumn19
        '
        DataGridViewTextBoxColumn19.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn19.DataPropertyName = "VL_ULTIMA_COMPRA"
        DataGridViewCellStyle93.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle93.Format = "N2"
        DataGridViewCellStyle93.NullValue = "0"
        DataGridViewTextBoxColumn19.DefaultCellStyle = DataGridViewCellStyle93
        DataGridViewTextBoxColumn19.HeaderText = "Vl. Última Compra"
        DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        DataGridViewTextBoxColumn19.Width = 135
        '
        'VL_ICMS
        '
        Me.VL_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ICMS.DataPropertyName = "VL_ICMS"
        DataGridViewCellStyle94.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle94.Format = "N2"
        DataGridViewCellStyle94.NullValue = "0"
        Me.VL_ICMS.DefaultCellStyle = DataGridViewCellStyle94
        Me.VL_ICMS.HeaderText = "Vl. Icms"
        Me.VL_ICMS.Name = "VL_ICMS"
        Me.VL_ICMS.Width = 82
        '
        'VL_PIS
        '
        Me.VL_PIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PIS.DataPropertyName = "VL_PIS"
        DataGridViewCellStyle95.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle95.Format = "N2"
        DataGridViewCellStyle95.NullValue = "0"
        Me.VL_PIS.DefaultCellStyle = DataGridViewCellStyle95
        Me.VL_PIS.HeaderText = "Vl. Pis"
        Me.VL_PIS.Name = "VL_PIS"
        Me.VL_PIS.Width = 82
        '
        'VL_COFINS
        '
        Me.VL_COFINS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_COFINS.DataPropertyName = "VL_COFINS"
        DataGridViewCellStyle96.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle96.Format = "N2"
        DataGridViewCellStyle96.NullValue = "0"
        Me.VL_COFINS.DefaultCellStyle = DataGridViewCellStyle96
        Me.VL_COFINS.HeaderText = "Vl. Cofins"
        Me.VL_COFINS.Name = "VL_COFINS"
        Me.VL_COFINS.Width = 82
        '
        'VL_FRETE
        '
        Me.VL_FRETE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_FRETE.DataPropertyName = "VL_FRETE"
        DataGridViewCellStyle97.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle97.Format = "N2"
        DataGridViewCellStyle97.NullValue = "0"
        Me.VL_FRETE.DefaultCellStyle = DataGridViewCellStyle97
        Me.VL_FRETE.HeaderText = "Vl. Frete"
        Me.VL_FRETE.Name = "VL_FRETE"
        Me.VL_FRETE.Width = 82
        '
        'VL_OUTRAS
        '
        Me.VL_OUTRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OUTRAS.DataPropertyName = "VL_OUTRAS"
        DataGridViewCellStyle98.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle98.Format = "N2"
        DataGridViewCellStyle98.NullValue = "0"
        Me.VL_OUTRAS.DefaultCellStyle = DataGridViewCellStyle98
        Me.VL_OUTRAS.HeaderText = "Vl. Outras"
        Me.VL_OUTRAS.Name = "VL_OUTRAS"
        Me.VL_OUTRAS.Width = 90
        '
        'NR_PR_LUCRO
        '
        Me.NR_PR_LUCRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PR_LUCRO.DataPropertyName = "NR_PR_LUCRO"
        DataGridViewCellStyle99.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle99.Format = "N2"
        DataGridViewCellStyle99.NullValue = "0"
        Me.NR_PR_LUCRO.DefaultCellStyle = DataGridViewCellStyle99
        Me.NR_PR_LUCRO.HeaderText = "% Lucro"
        Me.NR_PR_LUCRO.Name = "NR_PR_LUCRO"
        Me.NR_PR_LUCRO.Width = 82
        '
        'NR_PR_DESPESAS_FIXAS
        '
        Me.NR_PR_DESPESAS_FIXAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PR_DESPESAS_FIXAS.DataPropertyName = "NR_PR_DESPESAS_FIXAS"
        DataGridViewCellStyle100.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle100.Format = "N2"
        DataGridViewCellStyle100.NullValue = "0"
        Me.NR_PR_DESPESAS_FIXAS.DefaultCellStyle = DataGridViewCellStyle100
        Me.NR_PR_DESPESAS_FIXAS.HeaderText = "% Desp. Fixas"
        Me.NR_PR_DESPESAS_FIXAS.Name = "NR_PR_DESPESAS_FIXAS"
        '
        'tab_Contagem_Estoque
        '
        Me.tab_Contagem_Estoque.Controls.Add(Me.dgvContagemEstoque)
        Me.tab_Contagem_Estoque.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contagem_Estoque.Name = "tab_Contagem_Estoque"
        Me.tab_Contagem_Estoque.Size = New System.Drawing.Size(594, 296)
        Me.tab_Contagem_Estoque.TabIndex = 18
        Me.tab_Contagem_Estoque.Text = "Contagem de Estoque"
        Me.tab_Contagem_Estoque.UseVisualStyleBackColor = True
        '
        'dgvContagemEstoque
        '
        Me.dgvContagemEstoque.AllowUserToAddRows = False
        Me.dgvContagemEstoque.AllowUserToDeleteRows = False
        DataGridViewCellStyle101.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgvContagemEstoque.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle101
        Me.dgvContagemEstoque.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvContagemEstoque.BackgroundColor = System.Drawing.Color.White
        Me.dgvContagemEstoque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvContagemEstoque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO_CONTAGEM, Me.CD_FILIAL_CONTAGEM, Me.DT_LANCAMENTO_CONTAGEM, Me.DS_OBS_CONTAGEM})
        Me.dgvContagemEstoque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvContagemEstoque.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvContagemEstoque.Location = New System.Drawing.Point(0, 0)
        Me.dgvContagemEstoque.Name = "dgvContagemEstoque"
        DataGridViewCellStyle102.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvContagemEstoque.RowsDefaultCellStyle = DataGridViewCellStyle102
        Me.dgvContagemEstoque.RowTemplate.Height = 16
        Me.dgvContagemEstoque.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvContagemEstoque.Size = New System.Drawing.Size(594, 296)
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
        Me.tabLote.Size = New System.Drawing.Size(594, 296)
        Me.tabLote.TabIndex = 19
        Me.tabLote.Text = "Lotes"
        Me.tabLote.UseVisualStyleBackColor = True
        '
        'dgv_Lotes
        '
        Me.dgv_Lotes.AllowUserToAddRows = False
    End Sub
End Class
