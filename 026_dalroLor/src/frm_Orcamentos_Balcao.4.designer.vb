Partial Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        Dim DataGridViewCellStyle150 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle147 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle148 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle149 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle89 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle90 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle151 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle152 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle153 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle154 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle155 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle91 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle92 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle93 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle121 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle122 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle123 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle124 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle125 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle156 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle159 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle80 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle81 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle82 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle83 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle157 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle160 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle67 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle126 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle127 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle128 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle129 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle130 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lbl_Tipo_Autorizacao.Location = New System.Drawing.Point(41, 6)
        Me.lbl_Tipo_Autorizacao.Name = "lbl_Tipo_Autorizacao"
        Me.lbl_Tipo_Autorizacao.Size = New System.Drawing.Size(194, 13)
        Me.lbl_Tipo_Autorizacao.TabIndex = 269
        Me.lbl_Tipo_Autorizacao.Text = "TIPO DE AUTORIZACAO"
        Me.lbl_Tipo_Autorizacao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Transportador
        '
        Me.pnl_Transportador.Controls.Add(Me.lkb_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.lbl_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.txt_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.btn_Transportador)
        Me.pnl_Transportador.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_Transportador.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Transportador.Name = "pnl_Transportador"
        Me.pnl_Transportador.Size = New System.Drawing.Size(425, 24)
        Me.pnl_Transportador.TabIndex = 13
        Me.pnl_Transportador.Tag = "tag_Transportador"
        '
        'lkb_Transportador
        '
        Me.lkb_Transportador.AutoSize = True
        Me.lkb_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Transportador.LinkColor = System.Drawing.Color.Black
        Me.lkb_Transportador.Location = New System.Drawing.Point(7, 6)
        Me.lkb_Transportador.Name = "lkb_Transportador"
        Me.lkb_Transportador.Size = New System.Drawing.Size(96, 13)
        Me.lkb_Transportador.TabIndex = 298
        Me.lkb_Transportador.TabStop = True
        Me.lkb_Transportador.Tag = "tag_Transportador"
        Me.lkb_Transportador.Text = "TRANSPORTADOR"
        '
        'lbl_Transportador
        '
        Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador.Location = New System.Drawing.Point(200, 6)
        Me.lbl_Transportador.Name = "lbl_Transportador"
        Me.lbl_Transportador.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Transportador.TabIndex = 297
        Me.lbl_Transportador.Text = "TRANSPORTADOR"
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(110, 2)
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 295
        Me.txt_Transportador.Tag = "tag_Transportador"
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(172, 1)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 296
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Tag = "tag_Transportador"
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'pnl_Situacao_Vencimento
        '
        Me.pnl_Situacao_Vencimento.Controls.Add(Me.pnl_Vencimento)
        Me.pnl_Situacao_Vencimento.Controls.Add(Me.pnl_Situacao)
        Me.pnl_Situacao_Vencimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Situacao_Vencimento.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Situacao_Vencimento.Name = "pnl_Situacao_Vencimento"
        Me.pnl_Situacao_Vencimento.Size = New System.Drawing.Size(537, 24)
        Me.pnl_Situacao_Vencimento.TabIndex = 10
        '
        'pnl_Vencimento
        '
        Me.pnl_Vencimento.Controls.Add(Me.lbl_Pessoa_Compradora)
        Me.pnl_Vencimento.Controls.Add(Me.txt_DtVencimento)
        Me.pnl_Vencimento.Controls.Add(Me.lab_Vencimento)
        Me.pnl_Vencimento.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_Vencimento.Location = New System.Drawing.Point(312, 0)
        Me.pnl_Vencimento.Name = "pnl_Vencimento"
        Me.pnl_Vencimento.Size = New System.Drawing.Size(425, 24)
        Me.pnl_Vencimento.TabIndex = 12
        Me.pnl_Vencimento.Tag = "tag_DtVencimento"
        '
        'lbl_Pessoa_Compradora
        '
        Me.lbl_Pessoa_Compradora.AutoSize = True
        Me.lbl_Pessoa_Compradora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_Pessoa_Compradora.ForeColor = System.Drawing.Color.Black
        Me.lbl_Pessoa_Compradora.Location = New System.Drawing.Point(187, 6)
        Me.lbl_Pessoa_Compradora.Name = "lbl_Pessoa_Compradora"
        Me.lbl_Pessoa_Compradora.Size = New System.Drawing.Size(133, 13)
        Me.lbl_Pessoa_Compradora.TabIndex = 277
        Me.lbl_Pessoa_Compradora.Text = "PESSOA COMPRADORA"
        Me.lbl_Pessoa_Compradora.Visible = False
        '
        'txt_DtVencimento
        '
        Me.txt_DtVencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtVencimento.Location = New System.Drawing.Point(96, 2)
        Me.txt_DtVencimento.Name = "txt_DtVencimento"
        Me.txt_DtVencimento.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtVencimento.TabIndex = 275
        Me.txt_DtVencimento.Tag = "tag_DtVencimento"
        Me.txt_DtVencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Vencimento
        '
        Me.lab_Vencimento.AutoSize = True
        Me.lab_Vencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vencimento.Location = New System.Drawing.Point(9, 6)
        Me.lab_Vencimento.Name = "lab_Vencimento"
        Me.lab_Vencimento.Size = New System.Drawing.Size(72, 13)
        Me.lab_Vencimento.TabIndex = 276
        Me.lab_Vencimento.Tag = "tag_DtVencimento"
        Me.lab_Vencimento.Text = "VENCIMENTO"
        '
        'pnl_Situacao
        '
        Me.pnl_Situacao.Controls.Add(Me.txt_Status_Situacao)
        Me.pnl_Situacao.Controls.Add(Me.lab_Status_Situacao)
        Me.pnl_Situacao.Controls.Add(Me.lbl_Status_Situacao)
        Me.pnl_Situacao.Controls.Add(Me.btn_Status_Situacao)
        Me.pnl_Situacao.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_Situacao.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Situacao.Name = "pnl_Situacao"
        Me.pnl_Situacao.Size = New System.Drawing.Size(312, 24)
        Me.pnl_Situacao.TabIndex = 11
        Me.pnl_Situacao.Tag = "tag_Situacao"
        '
        'txt_Status_Situacao
        '
        Me.txt_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status_Situacao.Location = New System.Drawing.Point(110, 2)
        Me.txt_Status_Situacao.MaxLength = 9
        Me.txt_Status_Situacao.Name = "txt_Status_Situacao"
        Me.txt_Status_Situacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status_Situacao.TabIndex = 254
        Me.txt_Status_Situacao.Tag = "tag_Situacao"
        Me.txt_Status_Situacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Status_Situacao
        '
        Me.lab_Status_Situacao.AutoSize = True
        Me.lab_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Status_Situacao.Location = New System.Drawing.Point(44, 6)
        Me.lab_Status_Situacao.Name = "lab_Status_Situacao"
        Me.lab_Status_Situacao.Size = New System.Drawing.Size(59, 13)
        Me.lab_Status_Situacao.TabIndex = 257
        Me.lab_Status_Situacao.Tag = "tag_Situacao"
        Me.lab_Status_Situacao.Text = "SITUAÇÃO"
        '
        'lbl_Status_Situacao
        '
        Me.lbl_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status_Situacao.Location = New System.Drawing.Point(200, 6)
        Me.lbl_Status_Situacao.Name = "lbl_Status_Situacao"
        Me.lbl_Status_Situacao.Size = New System.Drawing.Size(105, 13)
        Me.lbl_Status_Situacao.TabIndex = 256
        Me.lbl_Status_Situacao.Tag = "tag_Situacao"
        Me.lbl_Status_Situacao.Text = "SITUACAO"
        '
        'btn_Status_Situacao
        '
        Me.btn_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status_Situacao.Location = New System.Drawing.Point(172, 1)
        Me.btn_Status_Situacao.Name = "btn_Status_Situacao"
        Me.btn_Status_Situacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status_Situacao.TabIndex = 255
        Me.btn_Status_Situacao.TabStop = False
        Me.btn_Status_Situacao.Tag = "tag_Situacao"
        Me.btn_Status_Situacao.Text = "..."
        Me.btn_Status_Situacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status_Situacao.UseVisualStyleBackColor = True
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_UltimosPedidos)
        Me.tab_Principal.Controls.Add(Me.tb_ContasReceber)
        Me.tab_Principal.Controls.Add(Me.tab_Credito)
        Me.tab_Principal.Controls.Add(Me.tab_Observacoes)
        Me.tab_Principal.Controls.Add(Me.tab_Pedidos_Cliente)
        Me.tab_Principal.Controls.Add(Me.tab_Ultimas_NF)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Right
        Me.tab_Principal.Location = New System.Drawing.Point(972, 22)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(470, 239)
        Me.tab_Principal.TabIndex = 285
        '
        'tab_UltimosPedidos
        '
        Me.tab_UltimosPedidos.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tab_UltimosPedidos.Controls.Add(Me.dgv_Ultimos_Orcamentos)
        Me.tab_UltimosPedidos.Location = New System.Drawing.Point(4, 22)
        Me.tab_UltimosPedidos.Name = "tab_UltimosPedidos"
        Me.tab_UltimosPedidos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_UltimosPedidos.Size = New System.Drawing.Size(462, 213)
        Me.tab_UltimosPedidos.TabIndex = 0
        Me.tab_UltimosPedidos.Text = "Últimos Orçamentos"
        '
        'dgv_Ultimos_Orcamentos
        '
        Me.dgv_Ultimos_Orcamentos.AllowUserToAddRows = False
        Me.dgv_Ultimos_Orcamentos.AllowUserToDeleteRows = False
        Me.dgv_Ultimos_Orcamentos.AllowUserToOrderColumns = True
        DataGridViewCellStyle150.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Ultimos_Orcamentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle150
        Me.dgv_Ultimos_Orcamentos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Ultimos_Orcamentos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Ultimos_Orcamentos.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Ultimos_Orcamentos.ColumnHeadersHeight = 29
        Me.dgv_Ultimos_Orcamentos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_MATERIAL_ULTIMOS_ORCAMENTOS, Me.DT_EMISSAO_ULTIMOS_ORCAMENTOS, Me.NR_QUANTIDADE_ULTIMOS_ORCAMENTOS, Me.VL_UNITARIO_ULTIMOS_ORCAMENTOS})
        Me.dgv_Ultimos_Orcamentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Ultimos_Orcamentos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Ultimos_Orcamentos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Ultimos_Orcamentos.Name = "dgv_Ultimos_Orcamentos"
        Me.dgv_Ultimos_Orcamentos.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Ultimos_Orcamentos.RowHeadersWidth = 51
        Me.dgv_Ultimos_Orcamentos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle147.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Ultimos_Orcamentos.RowsDefaultCellStyle = DataGridViewCellStyle147
        Me.dgv_Ultimos_Orcamentos.RowTemplate.Height = 16
        Me.dgv_Ultimos_Orcamentos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Ultimos_Orcamentos.Size = New System.Drawing.Size(456, 207)
        Me.dgv_Ultimos_Orcamentos.TabIndex = 226
        '
        'DS_MATERIAL_ULTIMOS_ORCAMENTOS
        '
        Me.DS_MATERIAL_ULTIMOS_ORCAMENTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ULTIMOS_ORCAMENTOS.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle148.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_MATERIAL_ULTIMOS_ORCAMENTOS.DefaultCellStyle = DataGridViewCellStyle148
        Me.DS_MATERIAL_ULTIMOS_ORCAMENTOS.FillWeight = 141.0!
        Me.DS_MATERIAL_ULTIMOS_ORCAMENTOS.HeaderText = "Produto"
        Me.DS_MATERIAL_ULTIMOS_ORCAMENTOS.MinimumWidth = 141
        Me.DS_MATERIAL_ULTIMOS_ORCAMENTOS.Name = "DS_MATERIAL_ULTIMOS_ORCAMENTOS"
        '
        'DT_EMISSAO_ULTIMOS_ORCAMENTOS
        '
        Me.DT_EMISSAO_ULTIMOS_ORCAMENTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_ULTIMOS_ORCAMENTOS.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle149.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle149.Format = "d"
        DataGridViewCellStyle149.NullValue = Nothing
        Me.DT_EMISSAO_ULTIMOS_ORCAMENTOS.DefaultCellStyle = DataGridViewCellStyle149
        Me.DT_EMISSAO_ULTIMOS_ORCAMENTOS.FillWeight = 129.813!
        Me.DT_EMISSAO_ULTIMOS_ORCAMENTOS.HeaderText = "Dt. Venda"
        Me.DT_EMISSAO_ULTIMOS_ORCAMENTOS.MinimumWidth = 6
        Me.DT_EMISSAO_ULTIMOS_ORCAMENTOS.Name = "DT_EMISSAO_ULTIMOS_ORCAMENTOS"
        Me.DT_EMISSAO_ULTIMOS_ORCAMENTOS.Width = 70
        '
        'NR_QUANTIDADE_ULTIMOS_ORCAMENTOS
        '
        Me.NR_QUANTIDADE_ULTIMOS_ORCAMENTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ULTIMOS_ORCAMENTOS.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle89.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle89.Format = "N2"
        DataGridViewCellStyle89.NullValue = Nothing
        Me.NR_QUANTIDADE_ULTIMOS_ORCAMENTOS.DefaultCellStyle = DataGridViewCellStyle89
        Me.NR_QUANTIDADE_ULTIMOS_ORCAMENTOS.FillWeight = 77.7769!
        Me.NR_QUANTIDADE_ULTIMOS_ORCAMENTOS.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_ULTIMOS_ORCAMENTOS.MinimumWidth = 6
        Me.NR_QUANTIDADE_ULTIMOS_ORCAMENTOS.Name = "NR_QUANTIDADE_ULTIMOS_ORCAMENTOS"
        Me.NR_QUANTIDADE_ULTIMOS_ORCAMENTOS.Width = 75
        '
        'VL_UNITARIO_ULTIMOS_ORCAMENTOS
        '
        Me.VL_UNITARIO_ULTIMOS_ORCAMENTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_ULTIMOS_ORCAMENTOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle90.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_ULTIMOS_ORCAMENTOS.DefaultCellStyle = DataGridViewCellStyle90
        Me.VL_UNITARIO_ULTIMOS_ORCAMENTOS.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_ULTIMOS_ORCAMENTOS.MinimumWidth = 6
        Me.VL_UNITARIO_ULTIMOS_ORCAMENTOS.Name = "VL_UNITARIO_ULTIMOS_ORCAMENTOS"
        Me.VL_UNITARIO_ULTIMOS_ORCAMENTOS.Width = 75
        '
        'tb_ContasReceber
        '
        Me.tb_ContasReceber.Controls.Add(Me.dgv_Contas_AReceber)
        Me.tb_ContasReceber.Location = New System.Drawing.Point(4, 22)
        Me.tb_ContasReceber.Name = "tb_ContasReceber"
        Me.tb_ContasReceber.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_ContasReceber.Size = New System.Drawing.Size(462, 213)
        Me.tb_ContasReceber.TabIndex = 1
        Me.tb_ContasReceber.Text = "Contas Receber"
        Me.tb_ContasReceber.UseVisualStyleBackColor = True
        '
        'dgv_Contas_AReceber
        '
        Me.dgv_Contas_AReceber.AllowUserToAddRows = False
        Me.dgv_Contas_AReceber.AllowUserToDeleteRows = False
        Me.dgv_Contas_AReceber.AllowUserToOrderColumns = True
        DataGridViewCellStyle151.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Contas_AReceber.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle151
        Me.dgv_Contas_AReceber.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Contas_AReceber.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Contas_AReceber.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Contas_AReceber.ColumnHeadersHeight = 29
        Me.dgv_Contas_AReceber.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me.NR_PARCELA, Me.NR_DOCUMENTO, Me.VL_PARCELA, Me.VL_SALDO, Me.CD_NOTA_FATURAMENTO})
        Me.dgv_Contas_AReceber.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Contas_AReceber.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Contas_AReceber.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Contas_AReceber.Name = "dgv_Contas_AReceber"
        Me.dgv_Contas_AReceber.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Contas_AReceber.RowHeadersWidth = 51
        Me.dgv_Contas_AReceber.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle152.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Contas_AReceber.RowsDefaultCellStyle = DataGridViewCellStyle152
        Me.dgv_Contas_AReceber.RowTemplate.Height = 16
        Me.dgv_Contas_AReceber.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Contas_AReceber.Size = New System.Drawing.Size(456, 207)
        Me.dgv_Contas_AReceber.TabIndex = 107
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle153.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle153
        Me.CD_LANCAMENTO.HeaderText = "Cód."
        Me.CD_LANCAMENTO.MinimumWidth = 6
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Visible = False
        Me.CD_LANCAMENTO.Width = 56
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle154.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle154.Format = "d"
        DataGridViewCellStyle154.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle154
        Me.DT_EMISSAO.FillWeight = 129.813!
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.MinimumWidth = 6
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.Width = 75
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle155.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle155.Format = "d"
        DataGridViewCellStyle155.NullValue = Nothing
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle155
        Me.DT_VENCIMENTO.FillWeight = 121.0039!
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.MinimumWidth = 6
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.Width = 85
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle91.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle91
        Me.NR_PARCELA.FillWeight = 47.70442!
        Me.NR_PARCELA.HeaderText = "PR"
        Me.NR_PARCELA.MinimumWidth = 6
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.Width = 30
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.FillWeight = 133.8891!
        Me.NR_DOCUMENTO.HeaderText = "Doc."
        Me.NR_DOCUMENTO.MinimumWidth = 6
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.Width = 50
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle92.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle92.Format = "N2"
        DataGridViewCellStyle92.NullValue = Nothing
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle92
        Me.VL_PARCELA.FillWeight = 150.7209!
        Me.VL_PARCELA.HeaderText = "Parcela"
        Me.VL_PARCELA.MinimumWidth = 6
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.Width = 80
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle93.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle93.Format = "N2"
        DataGridViewCellStyle93.NullValue = Nothing
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle93
        Me.VL_SALDO.FillWeight = 72.69415!
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.MinimumWidth = 50
        Me.VL_SALDO.Name = "VL_SALDO"
        '
        'CD_NOTA_FATURAMENTO
        '
        Me.CD_NOTA_FATURAMENTO.DataPropertyName = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.HeaderText = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.MinimumWidth = 6
        Me.CD_NOTA_FATURAMENTO.Name = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.Visible = False
        Me.CD_NOTA_FATURAMENTO.Width = 171
        '
        'tab_Credito
        '
        Me.tab_Credito.Controls.Add(Me.ed_VlSaldo_Limite_Credito)
        Me.tab_Credito.Controls.Add(Me.Label7)
        Me.tab_Credito.Controls.Add(Me.ed_VlLimite_Credito)
        Me.tab_Credito.Controls.Add(Me.Label75)
        Me.tab_Credito.Controls.Add(Me.dgv_Historico_Alteracoes)
        Me.tab_Credito.Location = New System.Drawing.Point(4, 22)
        Me.tab_Credito.Name = "tab_Credito"
        Me.tab_Credito.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Credito.Size = New System.Drawing.Size(462, 213)
        Me.tab_Credito.TabIndex = 2
        Me.tab_Credito.Text = "Limite Crédito"
        Me.tab_Credito.UseVisualStyleBackColor = True
        '
        'ed_VlSaldo_Limite_Credito
        '
        Me.ed_VlSaldo_Limite_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlSaldo_Limite_Credito.Location = New System.Drawing.Point(135, 259)
        Me.ed_VlSaldo_Limite_Credito.Name = "ed_VlSaldo_Limite_Credito"
        Me.ed_VlSaldo_Limite_Credito.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlSaldo_Limite_Credito.TabIndex = 217
        Me.ed_VlSaldo_Limite_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 263)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(101, 13)
        Me.Label7.TabIndex = 218
        Me.Label7.Text = "Saldo Limite Crédito"
        '
        'ed_VlLimite_Credito
        '
        Me.ed_VlLimite_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlLimite_Credito.Location = New System.Drawing.Point(135, 235)
        Me.ed_VlLimite_Credito.Name = "ed_VlLimite_Credito"
        Me.ed_VlLimite_Credito.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlLimite_Credito.TabIndex = 215
        Me.ed_VlLimite_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(11, 239)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(99, 13)
        Me.Label75.TabIndex = 216
        Me.Label75.Text = "Valor Limite Crédito"
        '
        'dgv_Historico_Alteracoes
        '
        Me.dgv_Historico_Alteracoes.AllowUserToAddRows = False
        Me.dgv_Historico_Alteracoes.AllowUserToDeleteRows = False
        Me.dgv_Historico_Alteracoes.AllowUserToOrderColumns = True
        DataGridViewCellStyle121.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Historico_Alteracoes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle121
        Me.dgv_Historico_Alteracoes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Historico_Alteracoes.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Historico_Alteracoes.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Historico_Alteracoes.ColumnHeadersHeight = 29
        Me.dgv_Historico_Alteracoes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DT_CADASTRO, Me.DS_LOGIN, Me.VL_LIMITE_ANTERIOR, Me.VL_LIMITE_ATUAL})
        Me.dgv_Historico_Alteracoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgv_Historico_Alteracoes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Historico_Alteracoes.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Historico_Alteracoes.Name = "dgv_Historico_Alteracoes"
        Me.dgv_Historico_Alteracoes.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Historico_Alteracoes.RowHeadersWidth = 51
        Me.dgv_Historico_Alteracoes.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle122.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Historico_Alteracoes.RowsDefaultCellStyle = DataGridViewCellStyle122
        Me.dgv_Historico_Alteracoes.RowTemplate.Height = 16
        Me.dgv_Historico_Alteracoes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Historico_Alteracoes.Size = New System.Drawing.Size(456, 218)
        Me.dgv_Historico_Alteracoes.TabIndex = 10
        '
        'DT_CADASTRO
        '
        Me.DT_CADASTRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_CADASTRO.DataPropertyName = "DT_CADASTRO"
        DataGridViewCellStyle123.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle123.NullValue = Nothing
        Me.DT_CADASTRO.DefaultCellStyle = DataGridViewCellStyle123
        Me.DT_CADASTRO.FillWeight = 77.7769!
        Me.DT_CADASTRO.HeaderText = "Dt. Alteração"
        Me.DT_CADASTRO.MinimumWidth = 6
        Me.DT_CADASTRO.Name = "DT_CADASTRO"
        Me.DT_CADASTRO.Width = 125
        '
        'DS_LOGIN
        '
        Me.DS_LOGIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_LOGIN.DataPropertyName = "DS_LOGIN"
        Me.DS_LOGIN.HeaderText = "Usuário"
        Me.DS_LOGIN.MinimumWidth = 6
        Me.DS_LOGIN.Name = "DS_LOGIN"
        '
        'VL_LIMITE_ANTERIOR
        '
        Me.VL_LIMITE_ANTERIOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIMITE_ANTERIOR.DataPropertyName = "VL_LIMITE_ANTERIOR"
        DataGridViewCellStyle124.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_LIMITE_ANTERIOR.DefaultCellStyle = DataGridViewCellStyle124
        Me.VL_LIMITE_ANTERIOR.HeaderText = "Vl. Limite Anterior"
        Me.VL_LIMITE_ANTERIOR.MinimumWidth = 6
        Me.VL_LIMITE_ANTERIOR.Name = "VL_LIMITE_ANTERIOR"
        Me.VL_LIMITE_ANTERIOR.Width = 125
        '
        'VL_LIMITE_ATUAL
        '
        Me.VL_LIMITE_ATUAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIMITE_ATUAL.DataPropertyName = "VL_LIMITE_ATUAL"
        DataGridViewCellStyle125.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_LIMITE_ATUAL.DefaultCellStyle = DataGridViewCellStyle125
        Me.VL_LIMITE_ATUAL.HeaderText = "Vl. Limite Atual"
        Me.VL_LIMITE_ATUAL.MinimumWidth = 6
        Me.VL_LIMITE_ATUAL.Name = "VL_LIMITE_ATUAL"
        Me.VL_LIMITE_ATUAL.Width = 125
        '
        'tab_Observacoes
        '
        Me.tab_Observacoes.Controls.Add(Me.ed_Comentarios)
        Me.tab_Observacoes.Controls.Add(Me.Label62)
        Me.tab_Observacoes.Controls.Add(Me.Label29)
        Me.tab_Observacoes.Controls.Add(Me.ed_OBSCliente)
        Me.tab_Observacoes.Location = New System.Drawing.Point(4, 22)
        Me.tab_Observacoes.Name = "tab_Observacoes"
        Me.tab_Observacoes.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Observacoes.Size = New System.Drawing.Size(462, 213)
        Me.tab_Observacoes.TabIndex = 3
        Me.tab_Observacoes.Text = "Observações"
        Me.tab_Observacoes.UseVisualStyleBackColor = True
        '
        'ed_Comentarios
        '
        Me.ed_Comentarios.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Comentarios.Location = New System.Drawing.Point(6, 103)
        Me.ed_Comentarios.MaxLength = 5000
        Me.ed_Comentarios.Multiline = True
        Me.ed_Comentarios.Name = "ed_Comentarios"
        Me.ed_Comentarios.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ed_Comentarios.Size = New System.Drawing.Size(458, 89)
        Me.ed_Comentarios.TabIndex = 179
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(3, 87)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(143, 13)
        Me.Label62.TabIndex = 181
        Me.Label62.Text = "Comentários Sobre o Cliente"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(3, 5)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(145, 13)
        Me.Label29.TabIndex = 180
        Me.Label29.Text = "Observações sobre o Cliente"
        '
        'ed_OBSCliente
        '
        Me.ed_OBSCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_OBSCliente.Location = New System.Drawing.Point(6, 21)
        Me.ed_OBSCliente.MaxLength = 500
        Me.ed_OBSCliente.Multiline = True
        Me.ed_OBSCliente.Name = "ed_OBSCliente"
        Me.ed_OBSCliente.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ed_OBSCliente.Size = New System.Drawing.Size(458, 50)
        Me.ed_OBSCliente.TabIndex = 178
        '
        'tab_Pedidos_Cliente
        '
        Me.tab_Pedidos_Cliente.Controls.Add(Me.dgv_Orcamentos_Clientes)
        Me.tab_Pedidos_Cliente.Controls.Add(Me.dgv_Pedidos_Itens)
        Me.tab_Pedidos_Cliente.Location = New System.Drawing.Point(4, 22)
        Me.tab_Pedidos_Cliente.Name = "tab_Pedidos_Cliente"
        Me.tab_Pedidos_Cliente.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Pedidos_Cliente.Size = New System.Drawing.Size(462, 213)
        Me.tab_Pedidos_Cliente.TabIndex = 4
        Me.tab_Pedidos_Cliente.Text = "Últimos Orç. do Cliente"
        Me.tab_Pedidos_Cliente.UseVisualStyleBackColor = True
        '
        'dgv_Orcamentos_Clientes
        '
        Me.dgv_Orcamentos_Clientes.AllowUserToAddRows = False
        Me.dgv_Orcamentos_Clientes.AllowUserToDeleteRows = False
        DataGridViewCellStyle156.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Orcamentos_Clientes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle156
        Me.dgv_Orcamentos_Clientes.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Orcamentos_Clientes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Orcamentos_Clientes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORCAMENTO, Me.DT_EMISSAO_ORCAMENTO, Me.DS_STATUS_ORCAMENTO, Me.VL_TOTAL_ORCAMENTO})
        Me.dgv_Orcamentos_Clientes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Orcamentos_Clientes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Orcamentos_Clientes.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Orcamentos_Clientes.MultiSelect = False
        Me.dgv_Orcamentos_Clientes.Name = "dgv_Orcamentos_Clientes"
        Me.dgv_Orcamentos_Clientes.RowHeadersWidth = 51
        DataGridViewCellStyle159.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Orcamentos_Clientes.RowsDefaultCellStyle = DataGridViewCellStyle159
        Me.dgv_Orcamentos_Clientes.RowTemplate.Height = 16
        Me.dgv_Orcamentos_Clientes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Orcamentos_Clientes.Size = New System.Drawing.Size(456, 85)
        Me.dgv_Orcamentos_Clientes.TabIndex = 107
        '
        'CD_ORCAMENTO
        '
        Me.CD_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORCAMENTO.DataPropertyName = "CD_ORCAMENTO"
        DataGridViewCellStyle80.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle80
        Me.CD_ORCAMENTO.FillWeight = 10.15228!
        Me.CD_ORCAMENTO.HeaderText = "Cód."
        Me.CD_ORCAMENTO.MinimumWidth = 6
        Me.CD_ORCAMENTO.Name = "CD_ORCAMENTO"
        Me.CD_ORCAMENTO.Width = 75
        '
        'DT_EMISSAO_ORCAMENTO
        '
        Me.DT_EMISSAO_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_ORCAMENTO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle81.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle81.Format = "d"
        DataGridViewCellStyle81.NullValue = Nothing
        Me.DT_EMISSAO_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle81
        Me.DT_EMISSAO_ORCAMENTO.HeaderText = "Emissão"
        Me.DT_EMISSAO_ORCAMENTO.MinimumWidth = 6
        Me.DT_EMISSAO_ORCAMENTO.Name = "DT_EMISSAO_ORCAMENTO"
        Me.DT_EMISSAO_ORCAMENTO.Width = 125
        '
        'DS_STATUS_ORCAMENTO
        '
        Me.DS_STATUS_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_STATUS_ORCAMENTO.DataPropertyName = "DS_STATUS"
        DataGridViewCellStyle82.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_STATUS_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle82
        Me.DS_STATUS_ORCAMENTO.HeaderText = "Status"
        Me.DS_STATUS_ORCAMENTO.MinimumWidth = 6
        Me.DS_STATUS_ORCAMENTO.Name = "DS_STATUS_ORCAMENTO"
        '
        'VL_TOTAL_ORCAMENTO
        '
        Me.VL_TOTAL_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_ORCAMENTO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle83.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle83
        Me.VL_TOTAL_ORCAMENTO.HeaderText = "Vl. Total"
        Me.VL_TOTAL_ORCAMENTO.MinimumWidth = 6
        Me.VL_TOTAL_ORCAMENTO.Name = "VL_TOTAL_ORCAMENTO"
        Me.VL_TOTAL_ORCAMENTO.Width = 125
        '
        'dgv_Pedidos_Itens
        '
        Me.dgv_Pedidos_Itens.AllowUserToAddRows = False
        Me.dgv_Pedidos_Itens.AllowUserToDeleteRows = False
        Me.dgv_Pedidos_Itens.AllowUserToOrderColumns = True
        DataGridViewCellStyle157.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Pedidos_Itens.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle157
        Me.dgv_Pedidos_Itens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pedidos_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pedidos_Itens.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pedidos_Itens.ColumnHeadersHeight = 29
        Me.dgv_Pedidos_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM_ORCAMENTO, Me.CD_MATERIAL_ITEM_ORCAMENTO, Me.DS_MATERIAL_ITEM_ORCAMENTO, Me.NR_QUANTIDADE_ITEM_ORCAMENTO, Me.VL_UNITARIO_ITEM_ORCAMENTO, Me.VL_TOTAL_ITEM_ORCAMENTO})
        Me.dgv_Pedidos_Itens.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Pedidos_Itens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pedidos_Itens.Location = New System.Drawing.Point(3, 88)
        Me.dgv_Pedidos_Itens.MultiSelect = False
        Me.dgv_Pedidos_Itens.Name = "dgv_Pedidos_Itens"
        Me.dgv_Pedidos_Itens.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pedidos_Itens.RowHeadersWidth = 51
        Me.dgv_Pedidos_Itens.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle160.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pedidos_Itens.RowsDefaultCellStyle = DataGridViewCellStyle160
        Me.dgv_Pedidos_Itens.RowTemplate.Height = 16
        Me.dgv_Pedidos_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pedidos_Itens.Size = New System.Drawing.Size(456, 122)
        Me.dgv_Pedidos_Itens.TabIndex = 106
        '
        'CD_ITEM_ORCAMENTO
        '
        Me.CD_ITEM_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_ORCAMENTO.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle46
        Me.CD_ITEM_ORCAMENTO.FillWeight = 47.70442!
        Me.CD_ITEM_ORCAMENTO.HeaderText = "Item"
        Me.CD_ITEM_ORCAMENTO.MinimumWidth = 6
        Me.CD_ITEM_ORCAMENTO.Name = "CD_ITEM_ORCAMENTO"
        Me.CD_ITEM_ORCAMENTO.Width = 40
        '
        'CD_MATERIAL_ITEM_ORCAMENTO
        '
        Me.CD_MATERIAL_ITEM_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_ITEM_ORCAMENTO.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_ITEM_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle47
        Me.CD_MATERIAL_ITEM_ORCAMENTO.HeaderText = "Cód."
        Me.CD_MATERIAL_ITEM_ORCAMENTO.MinimumWidth = 6
        Me.CD_MATERIAL_ITEM_ORCAMENTO.Name = "CD_MATERIAL_ITEM_ORCAMENTO"
        Me.CD_MATERIAL_ITEM_ORCAMENTO.Width = 40
        '
        'DS_MATERIAL_ITEM_ORCAMENTO
        '
        Me.DS_MATERIAL_ITEM_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ITEM_ORCAMENTO.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle48.Format = "d"
        DataGridViewCellStyle48.NullValue = Nothing
        Me.DS_MATERIAL_ITEM_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle48
        Me.DS_MATERIAL_ITEM_ORCAMENTO.FillWeight = 129.813!
        Me.DS_MATERIAL_ITEM_ORCAMENTO.HeaderText = "Produto"
        Me.DS_MATERIAL_ITEM_ORCAMENTO.MinimumWidth = 6
        Me.DS_MATERIAL_ITEM_ORCAMENTO.Name = "DS_MATERIAL_ITEM_ORCAMENTO"
        '
        'NR_QUANTIDADE_ITEM_ORCAMENTO
        '
        Me.NR_QUANTIDADE_ITEM_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ITEM_ORCAMENTO.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle49.Format = "N2"
        DataGridViewCellStyle49.NullValue = Nothing
        Me.NR_QUANTIDADE_ITEM_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle49
        Me.NR_QUANTIDADE_ITEM_ORCAMENTO.FillWeight = 77.7769!
        Me.NR_QUANTIDADE_ITEM_ORCAMENTO.HeaderText = "Quant."
        Me.NR_QUANTIDADE_ITEM_ORCAMENTO.MinimumWidth = 6
        Me.NR_QUANTIDADE_ITEM_ORCAMENTO.Name = "NR_QUANTIDADE_ITEM_ORCAMENTO"
        Me.NR_QUANTIDADE_ITEM_ORCAMENTO.Width = 80
        '
        'VL_UNITARIO_ITEM_ORCAMENTO
        '
        Me.VL_UNITARIO_ITEM_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_ITEM_ORCAMENTO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_ITEM_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle50
        Me.VL_UNITARIO_ITEM_ORCAMENTO.HeaderText = "Vl. Unit."
        Me.VL_UNITARIO_ITEM_ORCAMENTO.MinimumWidth = 6
        Me.VL_UNITARIO_ITEM_ORCAMENTO.Name = "VL_UNITARIO_ITEM_ORCAMENTO"
        Me.VL_UNITARIO_ITEM_ORCAMENTO.Width = 80
        '
        'VL_TOTAL_ITEM_ORCAMENTO
        '
        Me.VL_TOTAL_ITEM_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_ITEM_ORCAMENTO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_ITEM_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle51
        Me.VL_TOTAL_ITEM_ORCAMENTO.HeaderText = "Vl. Total"
        Me.VL_TOTAL_ITEM_ORCAMENTO.MinimumWidth = 6
        Me.VL_TOTAL_ITEM_ORCAMENTO.Name = "VL_TOTAL_ITEM_ORCAMENTO"
        Me.VL_TOTAL_ITEM_ORCAMENTO.Width = 125
        '
        'tab_Ultimas_NF
        '
        Me.tab_Ultimas_NF.Controls.Add(Me.dgv_UltimaVenda)
        Me.tab_Ultimas_NF.Location = New System.Drawing.Point(4, 22)
        Me.tab_Ultimas_NF.Name = "tab_Ultimas_NF"
        Me.tab_Ultimas_NF.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Ultimas_NF.Size = New System.Drawing.Size(462, 213)
        Me.tab_Ultimas_NF.TabIndex = 5
        Me.tab_Ultimas_NF.Text = "Últimas NF"
        Me.tab_Ultimas_NF.UseVisualStyleBackColor = True
        '
        'dgv_UltimaVenda
        '
        Me.dgv_UltimaVenda.AllowUserToAddRows = False
        Me.dgv_UltimaVenda.AllowUserToDeleteRows = False
        DataGridViewCellStyle67.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_UltimaVenda.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle67
        Me.dgv_UltimaVenda.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_UltimaVenda.BackgroundColor = System.Drawing.Color.White
        Me.dgv_UltimaVenda.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_UltimaVenda.ColumnHeadersHeight = 29
        Me.dgv_UltimaVenda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_MATERIAL_ULTIMA_NF, Me.DT_EMISSAO_ULTIMA_NF, Me.NR_QUANTIDADE_ULTIMA_NF, Me.VL_UNITARIO_ULTIMA_NF})
        Me.dgv_UltimaVenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_UltimaVenda.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_UltimaVenda.Location = New System.Drawing.Point(3, 3)
        Me.dgv_UltimaVenda.Name = "dgv_UltimaVenda"
        Me.dgv_UltimaVenda.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_UltimaVenda.RowHeadersWidth = 51
        Me.dgv_UltimaVenda.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle126.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_UltimaVenda.RowsDefaultCellStyle = DataGridViewCellStyle126
        Me.dgv_UltimaVenda.RowTemplate.Height = 16
        Me.dgv_UltimaVenda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_UltimaVenda.Size = New System.Drawing.Size(456, 207)
        Me.dgv_UltimaVenda.TabIndex = 6
        '
        'DS_MATERIAL_ULTIMA_NF
        '
        Me.DS_MATERIAL_ULTIMA_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ULTIMA_NF.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle127.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_MATERIAL_ULTIMA_NF.DefaultCellStyle = DataGridViewCellStyle127
        Me.DS_MATERIAL_ULTIMA_NF.HeaderText = "Produto"
        Me.DS_MATERIAL_ULTIMA_NF.MinimumWidth = 160
        Me.DS_MATERIAL_ULTIMA_NF.Name = "DS_MATERIAL_ULTIMA_NF"
        '
        'DT_EMISSAO_ULTIMA_NF
        '
        Me.DT_EMISSAO_ULTIMA_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_ULTIMA_NF.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle128.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle128.Format = "d"
        DataGridViewCellStyle128.NullValue = Nothing
        Me.DT_EMISSAO_ULTIMA_NF.DefaultCellStyle = DataGridViewCellStyle128
        Me.DT_EMISSAO_ULTIMA_NF.FillWeight = 129.813!
        Me.DT_EMISSAO_ULTIMA_NF.HeaderText = "Dt. Venda"
        Me.DT_EMISSAO_ULTIMA_NF.MinimumWidth = 6
        Me.DT_EMISSAO_ULTIMA_NF.Name = "DT_EMISSAO_ULTIMA_NF"
        Me.DT_EMISSAO_ULTIMA_NF.Width = 70
        '
        'NR_QUANTIDADE_ULTIMA_NF
        '
        Me.NR_QUANTIDADE_ULTIMA_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ULTIMA_NF.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle129.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle129.Format = "N2"
        DataGridViewCellStyle129.NullValue = Nothing
        Me.NR_QUANTIDADE_ULTIMA_NF.DefaultCellStyle = DataGridViewCellStyle129
        Me.NR_QUANTIDADE_ULTIMA_NF.FillWeight = 77.7769!
        Me.NR_QUANTIDADE_ULTIMA_NF.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_ULTIMA_NF.MinimumWidth = 6
        Me.NR_QUANTIDADE_ULTIMA_NF.Name = "NR_QUANTIDADE_ULTIMA_NF"
        Me.NR_QUANTIDADE_ULTIMA_NF.Width = 75
        '
        'VL_UNITARIO_ULTIMA_NF
        '
        Me.VL_UNITARIO_ULTIMA_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_ULTIMA_NF.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle130.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle130.Format = "N2"
        Me.VL_UNITARIO_ULTIMA_NF.DefaultCellStyle = DataGridViewCellStyle130
        Me.VL_UNITARIO_ULTIMA_NF.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_ULTIMA_NF.MinimumWidth = 75
        Me.VL_UNITARIO_ULTIMA_NF.Name = "VL_UNITARIO_ULTIMA_NF"
        Me.VL_UNITARIO_ULTIMA_NF.Width = 75
        '
        'pnl_Dados_Esquerda
        '
        Me.pnl_Dados_Esquerda.Controls.Add(Me.pnl_DtEntrega)
        Me.pnl_Dados_Esquerda.Controls.Add(Me.pnlEnderecoEntrega)
        Me.pnl_Dados_Esquerda.Controls.Add(Me.pnl_Frete)
        Me.pnl_Dados_Esquerda.Controls.Add(Me.pnl_Carteira)
        Me.pnl_Dados_Esquerda.Controls.Add(Me.pnl_Forma_Pagamento)
        Me.pnl_Dados_Esquerda.Controls.Add(Me.pnl_Vendedor)
        Me.pnl_Dados_Esquerda.Controls.Add(Me.pnl_Tipo_Orcamento)
        Me.pnl_Dados_Esquerda.Controls.Add(Me.pnl_Cliente)
        Me.pnl_Dados_Esquerda.Controls.Add(Me.pnl_Status)
        Me.pnl_Dados_Esquerda.Controls.Add(Me.pnl_Lancamento_DtEmissao)
        Me.pnl_Dados_Esquerda.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_Dados_Esquerda.Location = New System.Drawing.Point(0, 22)
        Me.pnl_Dados_Esquerda.Name = "pnl_Dados_Esquerda"
        Me.pnl_Dados_Esquerda.Size = New System.Drawing.Size(435, 239)
        Me.pnl_Dados_Esquerda.TabIndex = 4
        '
        'pnl_DtEntrega
        '
        Me.pnl_DtEntrega.Controls.Add(Me.lbl_Dav_Impresso_PDV)
        Me.pnl_DtEntrega.Controls.Add(Me.txt_DtEntrega)
        Me.pnl_DtEntrega.Controls.Add(Me.Label14)
        Me.pnl_DtEntrega.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_DtEntrega.Location = New System.Drawing.Point(0, 216)
        Me.pnl_DtEntrega.Name = "pnl_DtEntrega"
        Me.pnl_DtEntrega.Size = New System.Drawing.Size(435, 23)
        Me.pnl_DtEntrega.TabIndex = 9
        '
        'lbl_Dav_Impresso_PDV
        '
        Me.lbl_Dav_Impresso_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dav_Impresso_PDV.Location = New System.Drawing.Point(212, 6)
        Me.lbl_Dav_Impresso_PDV.Name = "lbl_Dav_Impresso_PDV"
        Me.lbl_Dav_Impresso_PDV.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Dav_Impresso_PDV.TabIndex = 46
        Me.lbl_Dav_Impresso_PDV.Text = "DAV IMPRESSO PDV"
        '
        'txt_DtEntrega
        '
        Me.txt_DtEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEntrega.Location = New System.Drawing.Point(123, 2)
        Me.txt_DtEntrega.Name = "txt_DtEntrega"
        Me.txt_DtEntrega.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEntrega.TabIndex = 45
        Me.txt_DtEntrega.Tag = ""
        Me.txt_DtEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(25, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(91, 13)
        Me.Label14.TabIndex = 47
        Me.Label14.Tag = ""
        Me.Label14.Text = "DATA ENTREGA"
        '
        'pnlEnderecoEntrega
        '
        Me.pnlEnderecoEntrega.Controls.Add(Me.txtEnderecoEntrega)
        Me.pnlEnderecoEntrega.Controls.Add(Me.btnEnderecoEntrega)
        Me.pnlEnderecoEntrega.Controls.Add(Me.lblEnderecoEntrega)
        Me.pnlEnderecoEntrega.Controls.Add(Me.Label50)
        Me.pnlEnderecoEntrega.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEnderecoEntrega.Location = New System.Drawing.Point(0, 192)
        Me.pnlEnderecoEntrega.Name = "pnlEnderecoEntrega"
        Me.pnlEnderecoEntrega.Size = New System.Drawing.Size(435, 24)
        Me.pnlEnderecoEntrega.TabIndex = 35
        '
        'txtEnderecoEntrega
        '
        Me.txtEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEnderecoEntrega.Location = New System.Drawing.Point(123, 2)
        Me.txtEnderecoEntrega.Name = "txtEnderecoEntrega"
        Me.txtEnderecoEntrega.Size = New System.Drawing.Size(60, 21)
        Me.txtEnderecoEntrega.TabIndex = 252
        Me.txtEnderecoEntrega.Tag = ""
        Me.txtEnderecoEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnEnderecoEntrega
        '
        Me.btnEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnderecoEntrega.Location = New System.Drawing.Point(183, 1)
        Me.btnEnderecoEntrega.Name = "btnEnderecoEntrega"
        Me.btnEnderecoEntrega.Size = New System.Drawing.Size(25, 23)
        Me.btnEnderecoEntrega.TabIndex = 253
        Me.btnEnderecoEntrega.TabStop = False
        Me.btnEnderecoEntrega.Tag = ""
        Me.btnEnderecoEntrega.Text = "..."
        Me.btnEnderecoEntrega.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnderecoEntrega.UseVisualStyleBackColor = True
        '
        'lblEnderecoEntrega
        '
        Me.lblEnderecoEntrega.AutoSize = True
        Me.lblEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnderecoEntrega.Location = New System.Drawing.Point(212, 6)
        Me.lblEnderecoEntrega.Name = "lblEnderecoEntrega"
        Me.lblEnderecoEntrega.Size = New System.Drawing.Size(133, 13)
        Me.lblEnderecoEntrega.TabIndex = 254
        Me.lblEnderecoEntrega.Text = "ENDEREÇO DE ENTREGA"
    End Sub

End Class
