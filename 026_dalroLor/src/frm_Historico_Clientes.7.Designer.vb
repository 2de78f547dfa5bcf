Partial Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim DataGridViewCellStyle156 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle157 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle158 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle159 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle160 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle161 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle162 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle163 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle164 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle165 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle166 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle167 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle168 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle169 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle170 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle171 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle172 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle173 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle174 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle175 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle176 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle177 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle178 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle179 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle180 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle181 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle182 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle183 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle184 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle185 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle186 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.DataGridViewTextBoxColumn157.Width = 40
        Me.DataGridViewTextBoxColumn158.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn158.DataPropertyName = "CD_PEDIDO"
        DataGridViewCellStyle156.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn158.DefaultCellStyle = DataGridViewCellStyle156
        Me.DataGridViewTextBoxColumn158.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn158.Name = "DataGridViewTextBoxColumn158"
        Me.DataGridViewTextBoxColumn158.Width = 66
        Me.DataGridViewTextBoxColumn159.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn159.DataPropertyName = "DT_EMISSAO"
        Me.DataGridViewTextBoxColumn159.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn159.Name = "DataGridViewTextBoxColumn159"
        Me.DataGridViewTextBoxColumn159.Width = 75
        Me.DataGridViewTextBoxColumn160.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn160.DataPropertyName = "DS_STATUS"
        Me.DataGridViewTextBoxColumn160.HeaderText = "Status"
        Me.DataGridViewTextBoxColumn160.Name = "DataGridViewTextBoxColumn160"
        Me.DataGridViewTextBoxColumn160.Width = 200
        Me.DataGridViewTextBoxColumn161.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn161.DataPropertyName = "DS_CLIENTE"
        Me.DataGridViewTextBoxColumn161.HeaderText = "Cliente"
        Me.DataGridViewTextBoxColumn161.Name = "DataGridViewTextBoxColumn161"
        Me.DataGridViewTextBoxColumn161.Width = 150
        Me.DataGridViewTextBoxColumn162.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn162.DataPropertyName = "DS_VENDEDOR"
        Me.DataGridViewTextBoxColumn162.HeaderText = "Vendedor"
        Me.DataGridViewTextBoxColumn162.Name = "DataGridViewTextBoxColumn162"
        Me.DataGridViewTextBoxColumn162.Width = 200
        Me.DataGridViewTextBoxColumn163.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn163.DataPropertyName = "DS_CARTEIRA"
        Me.DataGridViewTextBoxColumn163.HeaderText = "Carteira"
        Me.DataGridViewTextBoxColumn163.Name = "DataGridViewTextBoxColumn163"
        Me.DataGridViewTextBoxColumn163.Width = 82
        Me.DataGridViewTextBoxColumn164.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn164.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DataGridViewTextBoxColumn164.HeaderText = "Fr. Pgto."
        Me.DataGridViewTextBoxColumn164.Name = "DataGridViewTextBoxColumn164"
        Me.DataGridViewTextBoxColumn164.Width = 82
        Me.DataGridViewTextBoxColumn165.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn165.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle157.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn165.DefaultCellStyle = DataGridViewCellStyle157
        Me.DataGridViewTextBoxColumn165.HeaderText = "Vl. Total"
        Me.DataGridViewTextBoxColumn165.Name = "DataGridViewTextBoxColumn165"
        Me.DataGridViewTextBoxColumn165.Width = 125
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Panel7)
        Me.TabPage8.Controls.Add(Me.dgv_Requisicao)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(1436, 449)
        Me.TabPage8.TabIndex = 10
        Me.TabPage8.Text = "Requisições"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.dgv_Total_Requisicao)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel7.Location = New System.Drawing.Point(3, 409)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1430, 37)
        Me.Panel7.TabIndex = 112
        '
        'dgv_Total_Requisicao
        '
        Me.dgv_Total_Requisicao.AllowUserToAddRows = False
        Me.dgv_Total_Requisicao.AllowUserToDeleteRows = False
        Me.dgv_Total_Requisicao.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Total_Requisicao.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Total_Requisicao.ColumnHeadersVisible = False
        Me.dgv_Total_Requisicao.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn166, Me.DataGridViewTextBoxColumn167, Me.DataGridViewTextBoxColumn168, Me.DataGridViewTextBoxColumn169, Me.DataGridViewTextBoxColumn170, Me.DataGridViewTextBoxColumn171})
        Me.dgv_Total_Requisicao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Total_Requisicao.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Total_Requisicao.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Total_Requisicao.Name = "dgv_Total_Requisicao"
        DataGridViewCellStyle158.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Total_Requisicao.RowsDefaultCellStyle = DataGridViewCellStyle158
        Me.dgv_Total_Requisicao.RowTemplate.Height = 16
        Me.dgv_Total_Requisicao.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgv_Total_Requisicao.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Total_Requisicao.Size = New System.Drawing.Size(1430, 37)
        Me.dgv_Total_Requisicao.TabIndex = 28
        '
        'DataGridViewTextBoxColumn166
        '
        Me.DataGridViewTextBoxColumn166.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn166.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle159.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn166.DefaultCellStyle = DataGridViewCellStyle159
        Me.DataGridViewTextBoxColumn166.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn166.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn166.Name = "DataGridViewTextBoxColumn166"
        Me.DataGridViewTextBoxColumn166.Width = 40
        '
        'DataGridViewTextBoxColumn167
        '
        Me.DataGridViewTextBoxColumn167.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn167.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle160.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn167.DefaultCellStyle = DataGridViewCellStyle160
        Me.DataGridViewTextBoxColumn167.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn167.Name = "DataGridViewTextBoxColumn167"
        Me.DataGridViewTextBoxColumn167.Width = 40
        '
        'DataGridViewTextBoxColumn168
        '
        Me.DataGridViewTextBoxColumn168.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn168.DataPropertyName = "CD_REQUISICAO"
        DataGridViewCellStyle161.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn168.DefaultCellStyle = DataGridViewCellStyle161
        Me.DataGridViewTextBoxColumn168.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn168.Name = "DataGridViewTextBoxColumn168"
        Me.DataGridViewTextBoxColumn168.Width = 66
        '
        'DataGridViewTextBoxColumn169
        '
        Me.DataGridViewTextBoxColumn169.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn169.DataPropertyName = "DT_EMISSAO"
        Me.DataGridViewTextBoxColumn169.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn169.Name = "DataGridViewTextBoxColumn169"
        Me.DataGridViewTextBoxColumn169.Width = 75
        '
        'DataGridViewTextBoxColumn170
        '
        Me.DataGridViewTextBoxColumn170.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn170.DataPropertyName = "DS_ENTIDADE"
        Me.DataGridViewTextBoxColumn170.HeaderText = "Entidade"
        Me.DataGridViewTextBoxColumn170.Name = "DataGridViewTextBoxColumn170"
        '
        'DataGridViewTextBoxColumn171
        '
        Me.DataGridViewTextBoxColumn171.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn171.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle162.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn171.DefaultCellStyle = DataGridViewCellStyle162
        Me.DataGridViewTextBoxColumn171.HeaderText = "Vl. Total"
        Me.DataGridViewTextBoxColumn171.Name = "DataGridViewTextBoxColumn171"
        Me.DataGridViewTextBoxColumn171.Width = 125
        '
        'dgv_Requisicao
        '
        Me.dgv_Requisicao.AllowUserToAddRows = False
        Me.dgv_Requisicao.AllowUserToDeleteRows = False
        Me.dgv_Requisicao.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Requisicao.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Requisicao.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Requisicao.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_REQUISICAO, Me.CD_FILIAL_REQUISICAO, Me.CD_REQUISICAO, Me.DT_EMISSAO_REQUISICAO, Me.DS_ENTIDADE_REQUISICAO, Me.VL_TOTAL_REQUISICAO})
        Me.dgv_Requisicao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Requisicao.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Requisicao.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Requisicao.Name = "dgv_Requisicao"
        DataGridViewCellStyle163.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Requisicao.RowsDefaultCellStyle = DataGridViewCellStyle163
        Me.dgv_Requisicao.RowTemplate.Height = 16
        Me.dgv_Requisicao.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Requisicao.Size = New System.Drawing.Size(1430, 443)
        Me.dgv_Requisicao.TabIndex = 27
        '
        'CD_EMPRESA_REQUISICAO
        '
        Me.CD_EMPRESA_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_REQUISICAO.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle164.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle164
        Me.CD_EMPRESA_REQUISICAO.FillWeight = 10.15228!
        Me.CD_EMPRESA_REQUISICAO.HeaderText = "Emp."
        Me.CD_EMPRESA_REQUISICAO.Name = "CD_EMPRESA_REQUISICAO"
        Me.CD_EMPRESA_REQUISICAO.Width = 40
        '
        'CD_FILIAL_REQUISICAO
        '
        Me.CD_FILIAL_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_REQUISICAO.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle165.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle165
        Me.CD_FILIAL_REQUISICAO.HeaderText = "Filial"
        Me.CD_FILIAL_REQUISICAO.Name = "CD_FILIAL_REQUISICAO"
        Me.CD_FILIAL_REQUISICAO.Width = 40
        '
        'CD_REQUISICAO
        '
        Me.CD_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_REQUISICAO.DataPropertyName = "CD_REQUISICAO"
        DataGridViewCellStyle166.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle166
        Me.CD_REQUISICAO.HeaderText = "Lanc."
        Me.CD_REQUISICAO.Name = "CD_REQUISICAO"
        Me.CD_REQUISICAO.Width = 66
        '
        'DT_EMISSAO_REQUISICAO
        '
        Me.DT_EMISSAO_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_REQUISICAO.DataPropertyName = "DT_EMISSAO"
        Me.DT_EMISSAO_REQUISICAO.HeaderText = "Emissão"
        Me.DT_EMISSAO_REQUISICAO.Name = "DT_EMISSAO_REQUISICAO"
        Me.DT_EMISSAO_REQUISICAO.Width = 75
        '
        'DS_ENTIDADE_REQUISICAO
        '
        Me.DS_ENTIDADE_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE_REQUISICAO.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE_REQUISICAO.HeaderText = "Entidade"
        Me.DS_ENTIDADE_REQUISICAO.Name = "DS_ENTIDADE_REQUISICAO"
        '
        'VL_TOTAL_REQUISICAO
        '
        Me.VL_TOTAL_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_REQUISICAO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle167.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle167
        Me.VL_TOTAL_REQUISICAO.HeaderText = "Vl. Total"
        Me.VL_TOTAL_REQUISICAO.Name = "VL_TOTAL_REQUISICAO"
        Me.VL_TOTAL_REQUISICAO.Width = 125
        '
        'tab_Ordem_Servico
        '
        Me.tab_Ordem_Servico.Controls.Add(Me.dgv_Ordem_Servico)
        Me.tab_Ordem_Servico.Controls.Add(Me.Panel8)
        Me.tab_Ordem_Servico.Location = New System.Drawing.Point(4, 22)
        Me.tab_Ordem_Servico.Name = "tab_Ordem_Servico"
        Me.tab_Ordem_Servico.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Ordem_Servico.Size = New System.Drawing.Size(1436, 449)
        Me.tab_Ordem_Servico.TabIndex = 11
        Me.tab_Ordem_Servico.Text = "Ordens de Serviços"
        Me.tab_Ordem_Servico.UseVisualStyleBackColor = True
        '
        'dgv_Ordem_Servico
        '
        Me.dgv_Ordem_Servico.AllowUserToAddRows = False
        Me.dgv_Ordem_Servico.AllowUserToDeleteRows = False
        Me.dgv_Ordem_Servico.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Ordem_Servico.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Ordem_Servico.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Ordem_Servico.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_OS, Me.CD_FILIAL_OS, Me.CD_ORDEM_OS, Me.DT_EMISSAO_OS, Me.DS_CLIENTE_OS, Me.DS_STATUS_OS, Me.DS_SITUACAO_OS, Me.DS_CARTEIRA_OS, Me.DS_FORMA_PAGAMENTO_OS, Me.DS_EQUIPAMENTO_OS, Me.DS_TERCEIRO_OS, Me.VL_TOTAL_OS})
        Me.dgv_Ordem_Servico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Ordem_Servico.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Ordem_Servico.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Ordem_Servico.Name = "dgv_Ordem_Servico"
        DataGridViewCellStyle168.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Ordem_Servico.RowsDefaultCellStyle = DataGridViewCellStyle168
        Me.dgv_Ordem_Servico.RowTemplate.Height = 16
        Me.dgv_Ordem_Servico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Ordem_Servico.Size = New System.Drawing.Size(1430, 406)
        Me.dgv_Ordem_Servico.TabIndex = 113
        '
        'CD_EMPRESA_OS
        '
        Me.CD_EMPRESA_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_OS.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle169.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA_OS.DefaultCellStyle = DataGridViewCellStyle169
        Me.CD_EMPRESA_OS.FillWeight = 10.15228!
        Me.CD_EMPRESA_OS.HeaderText = "Emp."
        Me.CD_EMPRESA_OS.Name = "CD_EMPRESA_OS"
        Me.CD_EMPRESA_OS.Width = 40
        '
        'CD_FILIAL_OS
        '
        Me.CD_FILIAL_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_OS.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle170.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_OS.DefaultCellStyle = DataGridViewCellStyle170
        Me.CD_FILIAL_OS.HeaderText = "Filial"
        Me.CD_FILIAL_OS.Name = "CD_FILIAL_OS"
        Me.CD_FILIAL_OS.Width = 40
        '
        'CD_ORDEM_OS
        '
        Me.CD_ORDEM_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM_OS.DataPropertyName = "CD_ORDEM"
        DataGridViewCellStyle171.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORDEM_OS.DefaultCellStyle = DataGridViewCellStyle171
        Me.CD_ORDEM_OS.HeaderText = "Lanc."
        Me.CD_ORDEM_OS.Name = "CD_ORDEM_OS"
        Me.CD_ORDEM_OS.Width = 66
        '
        'DT_EMISSAO_OS
        '
        Me.DT_EMISSAO_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_OS.DataPropertyName = "DT_EMISSAO"
        Me.DT_EMISSAO_OS.HeaderText = "Emissão"
        Me.DT_EMISSAO_OS.Name = "DT_EMISSAO_OS"
        Me.DT_EMISSAO_OS.Width = 75
        '
        'DS_CLIENTE_OS
        '
        Me.DS_CLIENTE_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE_OS.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE_OS.HeaderText = "Cliente"
        Me.DS_CLIENTE_OS.Name = "DS_CLIENTE_OS"
        '
        'DS_STATUS_OS
        '
        Me.DS_STATUS_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_OS.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_OS.HeaderText = "Status"
        Me.DS_STATUS_OS.Name = "DS_STATUS_OS"
        Me.DS_STATUS_OS.Width = 120
        '
        'DS_SITUACAO_OS
        '
        Me.DS_SITUACAO_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_SITUACAO_OS.DataPropertyName = "DS_STATUS_SITUACAO"
        Me.DS_SITUACAO_OS.HeaderText = "Situação"
        Me.DS_SITUACAO_OS.Name = "DS_SITUACAO_OS"
        Me.DS_SITUACAO_OS.Width = 120
        '
        'DS_CARTEIRA_OS
        '
        Me.DS_CARTEIRA_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_OS.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA_OS.HeaderText = "Carteira"
        Me.DS_CARTEIRA_OS.Name = "DS_CARTEIRA_OS"
        Me.DS_CARTEIRA_OS.Width = 107
        '
        'DS_FORMA_PAGAMENTO_OS
        '
        Me.DS_FORMA_PAGAMENTO_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO_OS.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO_OS.HeaderText = "Fr. Pgto."
        Me.DS_FORMA_PAGAMENTO_OS.Name = "DS_FORMA_PAGAMENTO_OS"
        Me.DS_FORMA_PAGAMENTO_OS.Width = 107
        '
        'DS_EQUIPAMENTO_OS
        '
        Me.DS_EQUIPAMENTO_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_EQUIPAMENTO_OS.DataPropertyName = "DS_EQUIPAMENTO"
        Me.DS_EQUIPAMENTO_OS.HeaderText = "Equipamento"
        Me.DS_EQUIPAMENTO_OS.Name = "DS_EQUIPAMENTO_OS"
        Me.DS_EQUIPAMENTO_OS.Width = 150
        '
        'DS_TERCEIRO_OS
        '
        Me.DS_TERCEIRO_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TERCEIRO_OS.DataPropertyName = "DS_TERCEIRO"
        Me.DS_TERCEIRO_OS.HeaderText = "Terceiro"
        Me.DS_TERCEIRO_OS.Name = "DS_TERCEIRO_OS"
        Me.DS_TERCEIRO_OS.Width = 150
        '
        'VL_TOTAL_OS
        '
        Me.VL_TOTAL_OS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_OS.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle172.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_OS.DefaultCellStyle = DataGridViewCellStyle172
        Me.VL_TOTAL_OS.HeaderText = "Vl. Total"
        Me.VL_TOTAL_OS.Name = "VL_TOTAL_OS"
        Me.VL_TOTAL_OS.Width = 107
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.dgv_Total_Ordem_Servico)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(3, 409)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1430, 37)
        Me.Panel8.TabIndex = 112
        '
        'dgv_Total_Ordem_Servico
        '
        Me.dgv_Total_Ordem_Servico.AllowUserToAddRows = False
        Me.dgv_Total_Ordem_Servico.AllowUserToDeleteRows = False
        Me.dgv_Total_Ordem_Servico.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Total_Ordem_Servico.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Total_Ordem_Servico.ColumnHeadersVisible = False
        Me.dgv_Total_Ordem_Servico.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn172, Me.DataGridViewTextBoxColumn173, Me.DataGridViewTextBoxColumn174, Me.DataGridViewTextBoxColumn175, Me.DataGridViewTextBoxColumn176, Me.DataGridViewTextBoxColumn177, Me.DataGridViewTextBoxColumn178, Me.DataGridViewTextBoxColumn179, Me.DataGridViewTextBoxColumn180, Me.DataGridViewTextBoxColumn181})
        Me.dgv_Total_Ordem_Servico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Total_Ordem_Servico.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Total_Ordem_Servico.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Total_Ordem_Servico.Name = "dgv_Total_Ordem_Servico"
        DataGridViewCellStyle173.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Total_Ordem_Servico.RowsDefaultCellStyle = DataGridViewCellStyle173
        Me.dgv_Total_Ordem_Servico.RowTemplate.Height = 16
        Me.dgv_Total_Ordem_Servico.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgv_Total_Ordem_Servico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Total_Ordem_Servico.Size = New System.Drawing.Size(1430, 37)
        Me.dgv_Total_Ordem_Servico.TabIndex = 114
        '
        'DataGridViewTextBoxColumn172
        '
        Me.DataGridViewTextBoxColumn172.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn172.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle174.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn172.DefaultCellStyle = DataGridViewCellStyle174
        Me.DataGridViewTextBoxColumn172.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn172.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn172.Name = "DataGridViewTextBoxColumn172"
        Me.DataGridViewTextBoxColumn172.Width = 40
        '
        'DataGridViewTextBoxColumn173
        '
        Me.DataGridViewTextBoxColumn173.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn173.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle175.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn173.DefaultCellStyle = DataGridViewCellStyle175
        Me.DataGridViewTextBoxColumn173.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn173.Name = "DataGridViewTextBoxColumn173"
        Me.DataGridViewTextBoxColumn173.Width = 40
        '
        'DataGridViewTextBoxColumn174
        '
        Me.DataGridViewTextBoxColumn174.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn174.DataPropertyName = "CD_ORDEM"
        DataGridViewCellStyle176.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn174.DefaultCellStyle = DataGridViewCellStyle176
        Me.DataGridViewTextBoxColumn174.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn174.Name = "DataGridViewTextBoxColumn174"
        Me.DataGridViewTextBoxColumn174.Width = 66
        '
        'DataGridViewTextBoxColumn175
        '
        Me.DataGridViewTextBoxColumn175.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn175.DataPropertyName = "DT_EMISSAO"
        Me.DataGridViewTextBoxColumn175.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn175.Name = "DataGridViewTextBoxColumn175"
        Me.DataGridViewTextBoxColumn175.Width = 75
        '
        'DataGridViewTextBoxColumn176
        '
        Me.DataGridViewTextBoxColumn176.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn176.DataPropertyName = "DS_TIPO_SERVICO"
        Me.DataGridViewTextBoxColumn176.HeaderText = "Tipo de Serviço"
        Me.DataGridViewTextBoxColumn176.Name = "DataGridViewTextBoxColumn176"
        Me.DataGridViewTextBoxColumn176.Width = 150
        '
        'DataGridViewTextBoxColumn177
        '
        Me.DataGridViewTextBoxColumn177.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn177.DataPropertyName = "DS_CLIENTE"
        Me.DataGridViewTextBoxColumn177.HeaderText = "Cliente"
        Me.DataGridViewTextBoxColumn177.Name = "DataGridViewTextBoxColumn177"
        Me.DataGridViewTextBoxColumn177.Width = 150
        '
        'DataGridViewTextBoxColumn178
        '
        Me.DataGridViewTextBoxColumn178.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn178.DataPropertyName = "DS_TECNICO"
        Me.DataGridViewTextBoxColumn178.HeaderText = "Técnico"
        Me.DataGridViewTextBoxColumn178.Name = "DataGridViewTextBoxColumn178"
        Me.DataGridViewTextBoxColumn178.Width = 150
        '
        'DataGridViewTextBoxColumn179
        '
        Me.DataGridViewTextBoxColumn179.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn179.DataPropertyName = "DS_CARTEIRA"
        Me.DataGridViewTextBoxColumn179.HeaderText = "Carteira"
        Me.DataGridViewTextBoxColumn179.Name = "DataGridViewTextBoxColumn179"
        Me.DataGridViewTextBoxColumn179.Width = 107
        '
        'DataGridViewTextBoxColumn180
        '
        Me.DataGridViewTextBoxColumn180.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn180.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DataGridViewTextBoxColumn180.HeaderText = "Fr. Pgto."
        Me.DataGridViewTextBoxColumn180.Name = "DataGridViewTextBoxColumn180"
        Me.DataGridViewTextBoxColumn180.Width = 107
        '
        'DataGridViewTextBoxColumn181
        '
        Me.DataGridViewTextBoxColumn181.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn181.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle177.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn181.DefaultCellStyle = DataGridViewCellStyle177
        Me.DataGridViewTextBoxColumn181.HeaderText = "Vl. Total"
        Me.DataGridViewTextBoxColumn181.Name = "DataGridViewTextBoxColumn181"
        Me.DataGridViewTextBoxColumn181.Width = 107
        '
        'tab_PDV
        '
        Me.tab_PDV.Controls.Add(Me.dgv_PDV)
        Me.tab_PDV.Controls.Add(Me.Tab_PDV_Cupom)
        Me.tab_PDV.Location = New System.Drawing.Point(4, 22)
        Me.tab_PDV.Name = "tab_PDV"
        Me.tab_PDV.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_PDV.Size = New System.Drawing.Size(1436, 449)
        Me.tab_PDV.TabIndex = 12
        Me.tab_PDV.Text = "PDV / Cupom Fiscal"
        Me.tab_PDV.UseVisualStyleBackColor = True
        '
        'dgv_PDV
        '
        Me.dgv_PDV.AllowUserToAddRows = False
        Me.dgv_PDV.AllowUserToDeleteRows = False
        Me.dgv_PDV.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_PDV.BackgroundColor = System.Drawing.Color.White
        Me.dgv_PDV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_PDV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_PDV, Me.CD_FILIAL_PDV, Me.CD_PDV, Me.DT_EMISSAO_PDV, Me.NR_CUPOM_FISCAL, Me.DS_STATUS, Me.NR_SERIE_PDV, Me.DS_FORMA_PAGAMENTO_PDV, Me.DS_CARTEIRA_PDV, Me.VL_TOTAL_CUPOM_PDV})
        Me.dgv_PDV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_PDV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_PDV.Location = New System.Drawing.Point(3, 3)
        Me.dgv_PDV.Name = "dgv_PDV"
        DataGridViewCellStyle178.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_PDV.RowsDefaultCellStyle = DataGridViewCellStyle178
        Me.dgv_PDV.RowTemplate.Height = 16
        Me.dgv_PDV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_PDV.Size = New System.Drawing.Size(1430, 217)
        Me.dgv_PDV.TabIndex = 31
        '
        'CD_EMPRESA_PDV
        '
        Me.CD_EMPRESA_PDV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_PDV.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle179.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA_PDV.DefaultCellStyle = DataGridViewCellStyle179
        Me.CD_EMPRESA_PDV.HeaderText = "Emp."
        Me.CD_EMPRESA_PDV.Name = "CD_EMPRESA_PDV"
        Me.CD_EMPRESA_PDV.Width = 40
        '
        'CD_FILIAL_PDV
        '
        Me.CD_FILIAL_PDV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_PDV.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle180.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_PDV.DefaultCellStyle = DataGridViewCellStyle180
        Me.CD_FILIAL_PDV.HeaderText = "Filial"
        Me.CD_FILIAL_PDV.Name = "CD_FILIAL_PDV"
        Me.CD_FILIAL_PDV.Width = 40
        '
        'CD_PDV
        '
        Me.CD_PDV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PDV.DataPropertyName = "CD_PDV"
        DataGridViewCellStyle181.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_PDV.DefaultCellStyle = DataGridViewCellStyle181
        Me.CD_PDV.HeaderText = "Lanc."
        Me.CD_PDV.Name = "CD_PDV"
        Me.CD_PDV.Width = 75
        '
        'DT_EMISSAO_PDV
        '
        Me.DT_EMISSAO_PDV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_PDV.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle182.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO_PDV.DefaultCellStyle = DataGridViewCellStyle182
        Me.DT_EMISSAO_PDV.HeaderText = "Data Emissão"
        Me.DT_EMISSAO_PDV.Name = "DT_EMISSAO_PDV"
        Me.DT_EMISSAO_PDV.Width = 110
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
        'NR_SERIE_PDV
        '
        Me.NR_SERIE_PDV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_SERIE_PDV.DataPropertyName = "NR_SERIE"
        Me.NR_SERIE_PDV.HeaderText = "Impressora"
        Me.NR_SERIE_PDV.Name = "NR_SERIE_PDV"
        Me.NR_SERIE_PDV.Width = 200
        '
        'DS_FORMA_PAGAMENTO_PDV
        '
        Me.DS_FORMA_PAGAMENTO_PDV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FORMA_PAGAMENTO_PDV.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO_PDV.HeaderText = "Forma de Pagamento"
        Me.DS_FORMA_PAGAMENTO_PDV.Name = "DS_FORMA_PAGAMENTO_PDV"
        '
        'DS_CARTEIRA_PDV
        '
        Me.DS_CARTEIRA_PDV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_PDV.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA_PDV.HeaderText = "Carteira"
        Me.DS_CARTEIRA_PDV.Name = "DS_CARTEIRA_PDV"
        '
        'VL_TOTAL_CUPOM_PDV
        '
        Me.VL_TOTAL_CUPOM_PDV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_CUPOM_PDV.DataPropertyName = "VL_TOTAL_CUPOM"
        DataGridViewCellStyle183.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle183.Format = "N2"
        DataGridViewCellStyle183.NullValue = Nothing
        Me.VL_TOTAL_CUPOM_PDV.DefaultCellStyle = DataGridViewCellStyle183
        Me.VL_TOTAL_CUPOM_PDV.HeaderText = "Valor Total"
        Me.VL_TOTAL_CUPOM_PDV.Name = "VL_TOTAL_CUPOM_PDV"
        Me.VL_TOTAL_CUPOM_PDV.Width = 200
        '
        'Tab_PDV_Cupom
        '
        Me.Tab_PDV_Cupom.Controls.Add(Me.Produtos)
        Me.Tab_PDV_Cupom.Controls.Add(Me.Pagamentos)
        Me.Tab_PDV_Cupom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tab_PDV_Cupom.Location = New System.Drawing.Point(3, 220)
        Me.Tab_PDV_Cupom.Name = "Tab_PDV_Cupom"
        Me.Tab_PDV_Cupom.SelectedIndex = 0
        Me.Tab_PDV_Cupom.Size = New System.Drawing.Size(1430, 226)
        Me.Tab_PDV_Cupom.TabIndex = 112
        '
        'Produtos
        '
        Me.Produtos.Controls.Add(Me.dgv_PDV_Cupom_Produtos)
        Me.Produtos.Location = New System.Drawing.Point(4, 22)
        Me.Produtos.Name = "Produtos"
        Me.Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.Produtos.Size = New System.Drawing.Size(1422, 200)
        Me.Produtos.TabIndex = 1
        Me.Produtos.Text = "Produtos"
        Me.Produtos.UseVisualStyleBackColor = True
        '
        'dgv_PDV_Cupom_Produtos
        '
        Me.dgv_PDV_Cupom_Produtos.AllowUserToAddRows = False
        Me.dgv_PDV_Cupom_Produtos.AllowUserToDeleteRows = False
        Me.dgv_PDV_Cupom_Produtos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_PDV_Cupom_Produtos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_PDV_Cupom_Produtos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_PDV_Cupom_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10})
        Me.dgv_PDV_Cupom_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_PDV_Cupom_Produtos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_PDV_Cupom_Produtos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_PDV_Cupom_Produtos.Name = "dgv_PDV_Cupom_Produtos"
        DataGridViewCellStyle184.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_PDV_Cupom_Produtos.RowsDefaultCellStyle = DataGridViewCellStyle184
        Me.dgv_PDV_Cupom_Produtos.RowTemplate.Height = 16
        Me.dgv_PDV_Cupom_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_PDV_Cupom_Produtos.Size = New System.Drawing.Size(1416, 194)
        Me.dgv_PDV_Cupom_Produtos.TabIndex = 33
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "CD_PDV"
        DataGridViewCellStyle185.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle185
        Me.DataGridViewTextBoxColumn2.HeaderText = "Lanc."
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle186.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle186
        Me.DataGridViewTextBoxColumn4.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "DS_MATERIAL"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Material"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "DT_LANCAMENTO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn6.HeaderText = "Dt. Emissão"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn7.HeaderText = "UN"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 40
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn8.HeaderText = "Vl. Unitário"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 110
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn9.HeaderText = "Nr. Quantidade"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Width = 125
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn10.HeaderText = "Valor Total"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Width = 125
        '
        'Pagamentos
        '
        Me.Pagamentos.Controls.Add(Me.dgv_PDV_Cupom_Parcelas)
        Me.Pagamentos.Location = New System.Drawing.Point(4, 22)
        Me.Pagamentos.Name = "Pagamentos"
        Me.Pagamentos.Padding = New System.Windows.Forms.Padding(3)
        Me.Pagamentos.Size = New System.Drawing.Size(1422, 200)
        Me.Pagamentos.TabIndex = 3
        Me.Pagamentos.Text = "Pagamentos"
        Me.Pagamentos.UseVisualStyleBackColor = True
        '
        'dgv_PDV_Cupom_Parcelas
        '
        Me.dgv_PDV_Cupom_Parcelas.AllowUserToAddRows = False
        Me.dgv_PDV_Cupom_Parcelas.AllowUserToDeleteRows = False
        Me.dgv_PDV_Cupom_Parcelas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_PDV_Cupom_Parcelas.BackgroundColor = System.Drawing.Color.White
        Me.dgv_PDV_Cupom_Parcelas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_PDV_Cupom_Parcelas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn20, Me.CD_CARTEIRA, Me.CD_FORMA_PAGAMENTO, Me.VL_PAGAMENTO})
        Me.dgv_PDV_Cupom_Parcelas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_PDV_Cupom_Parcelas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_PDV_Cupom_Parcelas.Location = New System.Drawing.Point(3, 3)
        Me.dgv_PDV_Cupom_Parcelas.Name = "dgv_PDV_Cupom_Parcelas"
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_PDV_Cupom_Parcelas.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgv_PDV_Cupom_Parcelas.RowTemplate.Height = 16
        Me.dgv_PDV_Cupom_Parcelas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_PDV_Cupom_Parcelas.Size = New System.Drawing.Size(1416, 194)
        Me.dgv_PDV_Cupom_Parcelas.TabIndex = 30
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "CD_LANCAMENTO"
        Me.DataGridViewTextBoxColumn20.HeaderText = "Lanc."
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.Width = 80
        '
        'CD_CARTEIRA
        '
        Me.CD_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CARTEIRA.DataPropertyName = "CD_CARTEIRA"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CARTEIRA.DefaultCellStyle = DataGridViewCellStyle8
        Me.CD_CARTEIRA.HeaderText = "Carteira"
        Me.CD_CARTEIRA.Name = "CD_CARTEIRA"
        Me.CD_CARTEIRA.Width = 65
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FORMA_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_FORMA_PAGAMENTO.HeaderText = "Fr. Pagto"
        Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.Width = 80
        '
        'VL_PAGAMENTO
        '
        Me.VL_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAGAMENTO.DataPropertyName = "VL_PAGAMENTO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.VL_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_PAGAMENTO.HeaderText = "Vl. do Pagamento"
        Me.VL_PAGAMENTO.Name = "VL_PAGAMENTO"
        Me.VL_PAGAMENTO.Width = 120
        '
        'tab_Ordem_Producao
        '
        Me.tab_Ordem_Producao.Controls.Add(Me.dgv_Ordem_Producao)
        Me.tab_Ordem_Producao.Location = New System.Drawing.Point(4, 22)
        Me.tab_Ordem_Producao.Name = "tab_Ordem_Producao"
        Me.tab_Ordem_Producao.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Ordem_Producao.Size = New System.Drawing.Size(1436, 449)
        Me.tab_Ordem_Producao.TabIndex = 13
        Me.tab_Ordem_Producao.Text = "Ordens de Produção"
        Me.tab_Ordem_Producao.UseVisualStyleBackColor = True
        '
        'dgv_Ordem_Producao
        '
        Me.dgv_Ordem_Producao.AllowUserToAddRows = False
        Me.dgv_Ordem_Producao.AllowUserToDeleteRows = False
        Me.dgv_Ordem_Producao.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Ordem_Producao.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Ordem_Producao.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Ordem_Producao.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_OP, Me.CD_FILIAL_OP, Me.CD_ENTRADA_OP, Me.DS_ENTIDADE_OP, Me.DS_STATUS_OP, Me.DT_ENTRADA_OP, Me.DT_ENTREGA_OP, Me.DT_FINALIZACAO_OP})
        Me.dgv_Ordem_Producao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Ordem_Producao.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Ordem_Producao.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Ordem_Producao.Name = "dgv_Ordem_Producao"
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Ordem_Producao.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgv_Ordem_Producao.RowTemplate.Height = 16
        Me.dgv_Ordem_Producao.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Ordem_Producao.Size = New System.Drawing.Size(1430, 443)
        Me.dgv_Ordem_Producao.TabIndex = 28
        '
        'CD_EMPRESA_OP
        '
        Me.CD_EMPRESA_OP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_OP.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA_OP.DefaultCellStyle = DataGridViewCellStyle12
        Me.CD_EMPRESA_OP.FillWeight = 10.15228!
        Me.CD_EMPRESA_OP.HeaderText = "Emp."
        Me.CD_EMPRESA_OP.Name = "CD_EMPRESA_OP"
        Me.CD_EMPRESA_OP.Width = 40
        '
        'CD_FILIAL_OP
        '
        Me.CD_FILIAL_OP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_OP.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_OP.DefaultCellStyle = DataGridViewCellStyle13
        Me.CD_FILIAL_OP.HeaderText = "Filial"
        Me.CD_FILIAL_OP.Name = "CD_FILIAL_OP"
        Me.CD_FILIAL_OP.Width = 40
        '
        'CD_ENTRADA_OP
        '
        Me.CD_ENTRADA_OP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTRADA_OP.DataPropertyName = "CD_ENTRADA"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ENTRADA_OP.DefaultCellStyle = DataGridViewCellStyle14
        Me.CD_ENTRADA_OP.HeaderText = "Lanc."
        Me.CD_ENTRADA_OP.Name = "CD_ENTRADA_OP"
        Me.CD_ENTRADA_OP.Width = 66
        '
        'DS_ENTIDADE_OP
        '
        Me.DS_ENTIDADE_OP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE_OP.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE_OP.HeaderText = "Entidade"
        Me.DS_ENTIDADE_OP.Name = "DS_ENTIDADE_OP"
        '
        'DS_STATUS_OP
        '
        Me.DS_STATUS_OP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_OP.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_OP.HeaderText = "Status"
        Me.DS_STATUS_OP.Name = "DS_STATUS_OP"
        Me.DS_STATUS_OP.Width = 150
        '
        'DT_ENTRADA_OP
        '
        Me.DT_ENTRADA_OP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ENTRADA_OP.DataPropertyName = "DT_ENTRADA"
        Me.DT_ENTRADA_OP.HeaderText = "Dt. Entrada"
        Me.DT_ENTRADA_OP.Name = "DT_ENTRADA_OP"
        '
        'DT_ENTREGA_OP
        '
        Me.DT_ENTREGA_OP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ENTREGA_OP.DataPropertyName = "DT_ENTREGA"
        Me.DT_ENTREGA_OP.HeaderText = "Dt. Entrega"
        Me.DT_ENTREGA_OP.Name = "DT_ENTREGA_OP"
        '
        'DT_FINALIZACAO_OP
        '
        Me.DT_FINALIZACAO_OP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_FINALIZACAO_OP.DataPropertyName = "DT_FINALIZACAO"
        Me.DT_FINALIZACAO_OP.HeaderText = "Dt. Finalização"
        Me.DT_FINALIZACAO_OP.Name = "DT_FINALIZACAO_OP"
        Me.DT_FINALIZACAO_OP.Width = 115
        '
        'tab_Contratos
        '
        Me.tab_Contratos.Controls.Add(Me.dgv_Contratos)
        Me.tab_Contratos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contratos.Name = "tab_Contratos"
        Me.tab_Contratos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contratos.Size = New System.Drawing.Size(1436, 449)
        Me.tab_Contratos.TabIndex = 14
        Me.tab_Contratos.Text = "Contratos"
        Me.tab_Contratos.UseVisualStyleBackColor = True
        '
        'dgv_Contratos
        '
        Me.dgv_Contratos.AllowUserToAddRows = False
        Me.dgv_Contratos.AllowUserToDeleteRows = False
        Me.dgv_Contratos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Contratos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Contratos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Contratos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_CONTRATO, Me.DS_ENTIDADE_CONTRATO, Me.DT_INICIO_CONTRATO, Me.DT_FIM_CONTRATO, Me.DS_SERVICO_CONTRATO, Me.DS_INDICE_CONTRATO, Me.DS_OBS_CONTRATO})
        Me.dgv_Contratos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Contratos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Contratos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Contratos.Name = "dgv_Contratos"
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Contratos.RowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dgv_Contratos.RowTemplate.Height = 16
        Me.dgv_Contratos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Contratos.Size = New System.Drawing.Size(1430, 443)
        Me.dgv_Contratos.TabIndex = 29
        '
        'CD_CONTRATO
        '
        Me.CD_CONTRATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTRATO.DataPropertyName = "CD_CONTRATO"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONTRATO.DefaultCellStyle = DataGridViewCellStyle16
        Me.CD_CONTRATO.HeaderText = "Cód."
        Me.CD_CONTRATO.Name = "CD_CONTRATO"
        Me.CD_CONTRATO.Width = 66
        '
        'DS_ENTIDADE_CONTRATO
        '
        Me.DS_ENTIDADE_CONTRATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ENTIDADE_CONTRATO.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE_CONTRATO.HeaderText = "Entidade"
    End Sub
End Class
