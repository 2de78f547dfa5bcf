Partial Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle67 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle68 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle69 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle70 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Dim DataGridViewCellStyle91 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle92 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle93 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle94 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle95 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle96 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tab_Detalhes.Controls.Add(Me.tab_Credito)
        Me.tab_Detalhes.Controls.Add(Me.tab_Observacoes)
        Me.tab_Detalhes.Controls.Add(Me.TabPage1)
        Me.tab_Detalhes.Dock = System.Windows.Forms.DockStyle.Right
        Me.tab_Detalhes.Location = New System.Drawing.Point(876, 3)
        Me.tab_Detalhes.Multiline = True
        Me.tab_Detalhes.Name = "tab_Detalhes"
        Me.tab_Detalhes.SelectedIndex = 0
        Me.tab_Detalhes.Size = New System.Drawing.Size(612, 408)
        Me.tab_Detalhes.TabIndex = 33
        '
        'tab_UltimosPedidos
        '
        Me.tab_UltimosPedidos.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tab_UltimosPedidos.Controls.Add(Me.dgv_UltimaVenda)
        Me.tab_UltimosPedidos.Location = New System.Drawing.Point(4, 22)
        Me.tab_UltimosPedidos.Name = "tab_UltimosPedidos"
        Me.tab_UltimosPedidos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_UltimosPedidos.Size = New System.Drawing.Size(604, 382)
        Me.tab_UltimosPedidos.TabIndex = 0
        Me.tab_UltimosPedidos.Text = "Últimos Pedidos Produto"
        '
        'dgv_UltimaVenda
        '
        Me.dgv_UltimaVenda.AllowUserToAddRows = False
        Me.dgv_UltimaVenda.AllowUserToDeleteRows = False
        Me.dgv_UltimaVenda.AllowUserToOrderColumns = True
        Me.dgv_UltimaVenda.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_UltimaVenda.BackgroundColor = System.Drawing.Color.White
        Me.dgv_UltimaVenda.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_UltimaVenda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL_PEDIDO, Me.DS_MATERIAL_ULTIMOS_PEDIDOS, Me.DT_EMISSAO_ULTIMOS_PEDIDOS, Me.NR_QUANTIDADE_ULTIMOS_PEDIDOS, Me.VL_UNITARIO_ULTIMOS_PEDIDOS})
        Me.dgv_UltimaVenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_UltimaVenda.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_UltimaVenda.Location = New System.Drawing.Point(3, 3)
        Me.dgv_UltimaVenda.Name = "dgv_UltimaVenda"
        Me.dgv_UltimaVenda.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_UltimaVenda.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_UltimaVenda.RowsDefaultCellStyle = DataGridViewCellStyle39
        Me.dgv_UltimaVenda.RowTemplate.Height = 16
        Me.dgv_UltimaVenda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_UltimaVenda.Size = New System.Drawing.Size(598, 376)
        Me.dgv_UltimaVenda.TabIndex = 0
        '
        'CD_MATERIAL_PEDIDO
        '
        Me.CD_MATERIAL_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_PEDIDO.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL_PEDIDO.HeaderText = "Cód."
        Me.CD_MATERIAL_PEDIDO.Name = "CD_MATERIAL_PEDIDO"
        Me.CD_MATERIAL_PEDIDO.Width = 50
        '
        'DS_MATERIAL_ULTIMOS_PEDIDOS
        '
        Me.DS_MATERIAL_ULTIMOS_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ULTIMOS_PEDIDOS.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_MATERIAL_ULTIMOS_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle40
        Me.DS_MATERIAL_ULTIMOS_PEDIDOS.HeaderText = "Produto"
        Me.DS_MATERIAL_ULTIMOS_PEDIDOS.Name = "DS_MATERIAL_ULTIMOS_PEDIDOS"
        '
        'DT_EMISSAO_ULTIMOS_PEDIDOS
        '
        Me.DT_EMISSAO_ULTIMOS_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_ULTIMOS_PEDIDOS.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle41.Format = "d"
        DataGridViewCellStyle41.NullValue = Nothing
        Me.DT_EMISSAO_ULTIMOS_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle41
        Me.DT_EMISSAO_ULTIMOS_PEDIDOS.FillWeight = 129.813!
        Me.DT_EMISSAO_ULTIMOS_PEDIDOS.HeaderText = "Dt. Venda"
        Me.DT_EMISSAO_ULTIMOS_PEDIDOS.Name = "DT_EMISSAO_ULTIMOS_PEDIDOS"
        Me.DT_EMISSAO_ULTIMOS_PEDIDOS.Width = 70
        '
        'NR_QUANTIDADE_ULTIMOS_PEDIDOS
        '
        Me.NR_QUANTIDADE_ULTIMOS_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ULTIMOS_PEDIDOS.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle42.Format = "N2"
        DataGridViewCellStyle42.NullValue = Nothing
        Me.NR_QUANTIDADE_ULTIMOS_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle42
        Me.NR_QUANTIDADE_ULTIMOS_PEDIDOS.FillWeight = 77.7769!
        Me.NR_QUANTIDADE_ULTIMOS_PEDIDOS.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_ULTIMOS_PEDIDOS.Name = "NR_QUANTIDADE_ULTIMOS_PEDIDOS"
        Me.NR_QUANTIDADE_ULTIMOS_PEDIDOS.Width = 75
        '
        'VL_UNITARIO_ULTIMOS_PEDIDOS
        '
        Me.VL_UNITARIO_ULTIMOS_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_ULTIMOS_PEDIDOS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_ULTIMOS_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle43
        Me.VL_UNITARIO_ULTIMOS_PEDIDOS.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_ULTIMOS_PEDIDOS.Name = "VL_UNITARIO_ULTIMOS_PEDIDOS"
        Me.VL_UNITARIO_ULTIMOS_PEDIDOS.Width = 75
        '
        'tb_ContasReceber
        '
        Me.tb_ContasReceber.Controls.Add(Me.dgv_Contas_AReceber)
        Me.tb_ContasReceber.Location = New System.Drawing.Point(4, 22)
        Me.tb_ContasReceber.Name = "tb_ContasReceber"
        Me.tb_ContasReceber.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_ContasReceber.Size = New System.Drawing.Size(604, 382)
        Me.tb_ContasReceber.TabIndex = 1
        Me.tb_ContasReceber.Text = "Contas Receber"
        Me.tb_ContasReceber.UseVisualStyleBackColor = True
        '
        'dgv_Contas_AReceber
        '
        Me.dgv_Contas_AReceber.AllowUserToAddRows = False
        Me.dgv_Contas_AReceber.AllowUserToDeleteRows = False
        Me.dgv_Contas_AReceber.AllowUserToOrderColumns = True
        Me.dgv_Contas_AReceber.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Contas_AReceber.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Contas_AReceber.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Contas_AReceber.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO, Me.DS_ABREVIACAO_CARTEIRA, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me.NR_PARCELA, Me.NR_DOCUMENTO, Me.VL_PARCELA, Me.VL_SALDO, Me.CD_NOTA_FATURAMENTO})
        Me.dgv_Contas_AReceber.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Contas_AReceber.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Contas_AReceber.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Contas_AReceber.Name = "dgv_Contas_AReceber"
        Me.dgv_Contas_AReceber.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Contas_AReceber.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Contas_AReceber.RowsDefaultCellStyle = DataGridViewCellStyle44
        Me.dgv_Contas_AReceber.RowTemplate.Height = 16
        Me.dgv_Contas_AReceber.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Contas_AReceber.Size = New System.Drawing.Size(598, 376)
        Me.dgv_Contas_AReceber.TabIndex = 107
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle67.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle67
        Me.CD_LANCAMENTO.HeaderText = "Cód."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Visible = False
        Me.CD_LANCAMENTO.Width = 56
        '
        'DS_ABREVIACAO_CARTEIRA
        '
        Me.DS_ABREVIACAO_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ABREVIACAO_CARTEIRA.DataPropertyName = "DS_ABREVIACAO_CARTEIRA"
        DataGridViewCellStyle68.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ABREVIACAO_CARTEIRA.DefaultCellStyle = DataGridViewCellStyle68
        Me.DS_ABREVIACAO_CARTEIRA.HeaderText = "CT"
        Me.DS_ABREVIACAO_CARTEIRA.Name = "DS_ABREVIACAO_CARTEIRA"
        Me.DS_ABREVIACAO_CARTEIRA.ToolTipText = "Carteira"
        Me.DS_ABREVIACAO_CARTEIRA.Width = 50
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle69.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle69.Format = "d"
        DataGridViewCellStyle69.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle69
        Me.DT_EMISSAO.FillWeight = 129.813!
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.Width = 75
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle70.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle70.Format = "d"
        DataGridViewCellStyle70.NullValue = Nothing
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle70
        Me.DT_VENCIMENTO.FillWeight = 121.0039!
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.Width = 85
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle77.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle77
        Me.NR_PARCELA.FillWeight = 47.70442!
        Me.NR_PARCELA.HeaderText = "PR"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.ToolTipText = "Parcela"
        Me.NR_PARCELA.Width = 30
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.FillWeight = 133.8891!
        Me.NR_DOCUMENTO.HeaderText = "Doc."
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.Width = 50
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle78.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle78.Format = "N2"
        DataGridViewCellStyle78.NullValue = Nothing
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle78
        Me.VL_PARCELA.FillWeight = 150.7209!
        Me.VL_PARCELA.HeaderText = "Parcela"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.ToolTipText = "Valor da Parcela"
        Me.VL_PARCELA.Width = 80
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle79.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle79.Format = "N2"
        DataGridViewCellStyle79.NullValue = Nothing
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle79
        Me.VL_SALDO.FillWeight = 72.69415!
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.Name = "VL_SALDO"
        '
        'CD_NOTA_FATURAMENTO
        '
        Me.CD_NOTA_FATURAMENTO.DataPropertyName = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.HeaderText = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.Name = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.Visible = False
        Me.CD_NOTA_FATURAMENTO.Width = 161
        '
        'tab_Credito
        '
        Me.tab_Credito.Controls.Add(Me.lkb_Historico_Financeiro)
        Me.tab_Credito.Controls.Add(Me.ed_VlSaldo_Limite_Credito)
        Me.tab_Credito.Controls.Add(Me.Label41)
        Me.tab_Credito.Controls.Add(Me.ed_VlLimite_Credito)
        Me.tab_Credito.Controls.Add(Me.Label75)
        Me.tab_Credito.Controls.Add(Me.dgv_Historico_Alteracoes)
        Me.tab_Credito.Location = New System.Drawing.Point(4, 22)
        Me.tab_Credito.Name = "tab_Credito"
        Me.tab_Credito.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Credito.Size = New System.Drawing.Size(604, 382)
        Me.tab_Credito.TabIndex = 2
        Me.tab_Credito.Text = "Limite Crédito"
        Me.tab_Credito.UseVisualStyleBackColor = True
        '
        'lkb_Historico_Financeiro
        '
        Me.lkb_Historico_Financeiro.AutoSize = True
        Me.lkb_Historico_Financeiro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lkb_Historico_Financeiro.Location = New System.Drawing.Point(18, 231)
        Me.lkb_Historico_Financeiro.Name = "lkb_Historico_Financeiro"
        Me.lkb_Historico_Financeiro.Size = New System.Drawing.Size(149, 13)
        Me.lkb_Historico_Financeiro.TabIndex = 219
        Me.lkb_Historico_Financeiro.TabStop = True
        Me.lkb_Historico_Financeiro.Text = "Histórico Financeiro Resumido"
        '
        'ed_VlSaldo_Limite_Credito
        '
        Me.ed_VlSaldo_Limite_Credito.Enabled = False
        Me.ed_VlSaldo_Limite_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlSaldo_Limite_Credito.Location = New System.Drawing.Point(142, 281)
        Me.ed_VlSaldo_Limite_Credito.Name = "ed_VlSaldo_Limite_Credito"
        Me.ed_VlSaldo_Limite_Credito.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlSaldo_Limite_Credito.TabIndex = 217
        Me.ed_VlSaldo_Limite_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(16, 285)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(101, 13)
        Me.Label41.TabIndex = 218
        Me.Label41.Text = "Saldo Limite Crédito"
        '
        'ed_VlLimite_Credito
        '
        Me.ed_VlLimite_Credito.Enabled = False
        Me.ed_VlLimite_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlLimite_Credito.Location = New System.Drawing.Point(142, 257)
        Me.ed_VlLimite_Credito.Name = "ed_VlLimite_Credito"
        Me.ed_VlLimite_Credito.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlLimite_Credito.TabIndex = 215
        Me.ed_VlLimite_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(18, 261)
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
        Me.dgv_Historico_Alteracoes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Historico_Alteracoes.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Historico_Alteracoes.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Historico_Alteracoes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DT_CADASTRO, Me.DS_LOGIN, Me.VL_LIMITE_ANTERIOR, Me.VL_LIMITE_ATUAL})
        Me.dgv_Historico_Alteracoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgv_Historico_Alteracoes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Historico_Alteracoes.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Historico_Alteracoes.Name = "dgv_Historico_Alteracoes"
        Me.dgv_Historico_Alteracoes.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Historico_Alteracoes.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle80.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Historico_Alteracoes.RowsDefaultCellStyle = DataGridViewCellStyle80
        Me.dgv_Historico_Alteracoes.RowTemplate.Height = 16
        Me.dgv_Historico_Alteracoes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Historico_Alteracoes.Size = New System.Drawing.Size(598, 218)
        Me.dgv_Historico_Alteracoes.TabIndex = 10
        '
        'DT_CADASTRO
        '
        Me.DT_CADASTRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_CADASTRO.DataPropertyName = "DT_CADASTRO"
        DataGridViewCellStyle81.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle81.NullValue = Nothing
        Me.DT_CADASTRO.DefaultCellStyle = DataGridViewCellStyle81
        Me.DT_CADASTRO.FillWeight = 77.7769!
        Me.DT_CADASTRO.HeaderText = "Dt. Alteração"
        Me.DT_CADASTRO.Name = "DT_CADASTRO"
        '
        'DS_LOGIN
        '
        Me.DS_LOGIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_LOGIN.DataPropertyName = "DS_LOGIN"
        Me.DS_LOGIN.HeaderText = "Usuário"
        Me.DS_LOGIN.Name = "DS_LOGIN"
        '
        'VL_LIMITE_ANTERIOR
        '
        Me.VL_LIMITE_ANTERIOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIMITE_ANTERIOR.DataPropertyName = "VL_LIMITE_ANTERIOR"
        DataGridViewCellStyle82.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_LIMITE_ANTERIOR.DefaultCellStyle = DataGridViewCellStyle82
        Me.VL_LIMITE_ANTERIOR.HeaderText = "Vl. Limite Anterior"
        Me.VL_LIMITE_ANTERIOR.Name = "VL_LIMITE_ANTERIOR"
        '
        'VL_LIMITE_ATUAL
        '
        Me.VL_LIMITE_ATUAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIMITE_ATUAL.DataPropertyName = "VL_LIMITE_ATUAL"
        DataGridViewCellStyle83.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_LIMITE_ATUAL.DefaultCellStyle = DataGridViewCellStyle83
        Me.VL_LIMITE_ATUAL.HeaderText = "Vl. Limite Atual"
        Me.VL_LIMITE_ATUAL.Name = "VL_LIMITE_ATUAL"
        '
        'tab_Observacoes
        '
        Me.tab_Observacoes.Controls.Add(Me.Atualiza_Comentario)
        Me.tab_Observacoes.Controls.Add(Me.btn_Atualiza_OBS)
        Me.tab_Observacoes.Controls.Add(Me.ed_Comentarios)
        Me.tab_Observacoes.Controls.Add(Me.Label62)
        Me.tab_Observacoes.Controls.Add(Me.Label53)
        Me.tab_Observacoes.Controls.Add(Me.ed_OBSCliente)
        Me.tab_Observacoes.Location = New System.Drawing.Point(4, 22)
        Me.tab_Observacoes.Name = "tab_Observacoes"
        Me.tab_Observacoes.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Observacoes.Size = New System.Drawing.Size(604, 382)
        Me.tab_Observacoes.TabIndex = 3
        Me.tab_Observacoes.Text = "Observações"
        Me.tab_Observacoes.UseVisualStyleBackColor = True
        '
        'Atualiza_Comentario
        '
        Me.Atualiza_Comentario.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Atualiza_Comentario.Location = New System.Drawing.Point(9, 192)
        Me.Atualiza_Comentario.Name = "Atualiza_Comentario"
        Me.Atualiza_Comentario.Size = New System.Drawing.Size(121, 23)
        Me.Atualiza_Comentario.TabIndex = 183
        Me.Atualiza_Comentario.TabStop = False
        Me.Atualiza_Comentario.Text = "Atualizar Comentário"
        Me.Atualiza_Comentario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Atualiza_Comentario.UseVisualStyleBackColor = True
        '
        'btn_Atualiza_OBS
        '
        Me.btn_Atualiza_OBS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Atualiza_OBS.Location = New System.Drawing.Point(9, 75)
        Me.btn_Atualiza_OBS.Name = "btn_Atualiza_OBS"
        Me.btn_Atualiza_OBS.Size = New System.Drawing.Size(121, 23)
        Me.btn_Atualiza_OBS.TabIndex = 182
        Me.btn_Atualiza_OBS.TabStop = False
        Me.btn_Atualiza_OBS.Text = "Atualizar Observação"
        Me.btn_Atualiza_OBS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Atualiza_OBS.UseVisualStyleBackColor = True
        '
        'ed_Comentarios
        '
        Me.ed_Comentarios.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Comentarios.Location = New System.Drawing.Point(9, 127)
        Me.ed_Comentarios.MaxLength = 5000
        Me.ed_Comentarios.Multiline = True
        Me.ed_Comentarios.Name = "ed_Comentarios"
        Me.ed_Comentarios.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ed_Comentarios.Size = New System.Drawing.Size(581, 61)
        Me.ed_Comentarios.TabIndex = 179
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(6, 111)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(143, 13)
        Me.Label62.TabIndex = 181
        Me.Label62.Text = "Comentários Sobre o Cliente"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(6, 4)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(145, 13)
        Me.Label53.TabIndex = 180
        Me.Label53.Text = "Observações sobre o Cliente"
        '
        'ed_OBSCliente
        '
        Me.ed_OBSCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_OBSCliente.Location = New System.Drawing.Point(9, 20)
        Me.ed_OBSCliente.MaxLength = 500
        Me.ed_OBSCliente.Multiline = True
        Me.ed_OBSCliente.Name = "ed_OBSCliente"
        Me.ed_OBSCliente.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ed_OBSCliente.Size = New System.Drawing.Size(581, 50)
        Me.ed_OBSCliente.TabIndex = 178
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dgv_Pedidos)
        Me.TabPage1.Controls.Add(Me.dgv_Pedidos_Itens)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(604, 382)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Text = "Últimos Pedidos do Cliente"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'dgv_Pedidos
        '
        Me.dgv_Pedidos.AllowUserToAddRows = False
        Me.dgv_Pedidos.AllowUserToDeleteRows = False
        Me.dgv_Pedidos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pedidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pedidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PEDIDO, Me.DataGridViewTextBoxColumn1, Me.DS_STATUS, Me.VL_TOTAL_PEDIDO})
        Me.dgv_Pedidos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pedidos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pedidos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pedidos.MultiSelect = False
        Me.dgv_Pedidos.Name = "dgv_Pedidos"
        DataGridViewCellStyle84.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pedidos.RowsDefaultCellStyle = DataGridViewCellStyle84
        Me.dgv_Pedidos.RowTemplate.Height = 16
        Me.dgv_Pedidos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pedidos.Size = New System.Drawing.Size(598, 254)
        Me.dgv_Pedidos.TabIndex = 105
        '
        'CD_PEDIDO
        '
        Me.CD_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PEDIDO.DataPropertyName = "CD_PEDIDO"
        DataGridViewCellStyle85.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_PEDIDO.DefaultCellStyle = DataGridViewCellStyle85
        Me.CD_PEDIDO.FillWeight = 10.15228!
        Me.CD_PEDIDO.HeaderText = "Cód."
        Me.CD_PEDIDO.Name = "CD_PEDIDO"
        Me.CD_PEDIDO.Width = 75
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle86.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle86.Format = "d"
        DataGridViewCellStyle86.NullValue = Nothing
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle86
        Me.DataGridViewTextBoxColumn1.HeaderText = "Emissão"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DS_STATUS
        '
        Me.DS_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_STATUS.DataPropertyName = "DS_STATUS"
        DataGridViewCellStyle87.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_STATUS.DefaultCellStyle = DataGridViewCellStyle87
        Me.DS_STATUS.HeaderText = "Status"
        Me.DS_STATUS.Name = "DS_STATUS"
        '
        'VL_TOTAL_PEDIDO
        '
        Me.VL_TOTAL_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_PEDIDO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle88.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_PEDIDO.DefaultCellStyle = DataGridViewCellStyle88
        Me.VL_TOTAL_PEDIDO.HeaderText = "Vl. Total"
        Me.VL_TOTAL_PEDIDO.Name = "VL_TOTAL_PEDIDO"
        Me.VL_TOTAL_PEDIDO.Width = 125
        '
        'dgv_Pedidos_Itens
        '
        Me.dgv_Pedidos_Itens.AllowUserToAddRows = False
        Me.dgv_Pedidos_Itens.AllowUserToDeleteRows = False
        Me.dgv_Pedidos_Itens.AllowUserToOrderColumns = True
        Me.dgv_Pedidos_Itens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pedidos_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pedidos_Itens.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pedidos_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7})
        Me.dgv_Pedidos_Itens.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Pedidos_Itens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pedidos_Itens.Location = New System.Drawing.Point(3, 257)
        Me.dgv_Pedidos_Itens.MultiSelect = False
        Me.dgv_Pedidos_Itens.Name = "dgv_Pedidos_Itens"
        Me.dgv_Pedidos_Itens.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pedidos_Itens.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle89.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pedidos_Itens.RowsDefaultCellStyle = DataGridViewCellStyle89
        Me.dgv_Pedidos_Itens.RowTemplate.Height = 16
        Me.dgv_Pedidos_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pedidos_Itens.Size = New System.Drawing.Size(598, 122)
        Me.dgv_Pedidos_Itens.TabIndex = 104
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle91.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle91
        Me.DataGridViewTextBoxColumn2.FillWeight = 47.70442!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Item"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 40
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle92.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle92
        Me.DataGridViewTextBoxColumn3.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 40
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle93.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle93.Format = "d"
        DataGridViewCellStyle93.NullValue = Nothing
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle93
        Me.DataGridViewTextBoxColumn4.FillWeight = 129.813!
        Me.DataGridViewTextBoxColumn4.HeaderText = "Produto"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle94.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle94.Format = "N2"
        DataGridViewCellStyle94.NullValue = Nothing
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle94
        Me.DataGridViewTextBoxColumn5.FillWeight = 77.7769!
        Me.DataGridViewTextBoxColumn5.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle95.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle95
        Me.DataGridViewTextBoxColumn6.HeaderText = "Vl. Unitário"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle96.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle96
        Me.DataGridViewTextBoxColumn7.HeaderText = "Vl. Total"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'ed_VlTotal_Liquido_Item
        '
        Me.ed_VlTotal_Liquido_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Liquido_Item.Location = New System.Drawing.Point(704, 155)
        Me.ed_VlTotal_Liquido_Item.Name = "ed_VlTotal_Liquido_Item"
        Me.ed_VlTotal_Liquido_Item.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal_Liquido_Item.TabIndex = 10
        Me.ed_VlTotal_Liquido_Item.Text = "0,00"
        Me.ed_VlTotal_Liquido_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(635, 160)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 13)
        Me.Label24.TabIndex = 198
        Me.Label24.Text = "Vl. Líquido"
        '
        'lkb_CME
        '
        Me.lkb_CME.AutoSize = True
        Me.lkb_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_CME.LinkColor = System.Drawing.Color.Black
        Me.lkb_CME.Location = New System.Drawing.Point(71, 83)
        Me.lkb_CME.Name = "lkb_CME"
        Me.lkb_CME.Size = New System.Drawing.Size(51, 13)
        Me.lkb_CME.TabIndex = 263
        Me.lkb_CME.TabStop = True
        Me.lkb_CME.Tag = "tag_CME"
        Me.lkb_CME.Text = "Natureza"
        '
        'tab_Fechamento
        '
        Me.tab_Fechamento.AutoScroll = True
        Me.tab_Fechamento.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tab_Fechamento.Controls.Add(Me.btnFormasMultiplaPagamento)
        Me.tab_Fechamento.Controls.Add(Me.lbkSaldoVendedor)
        Me.tab_Fechamento.Controls.Add(Me.txtValorFreteFOB)
        Me.tab_Fechamento.Controls.Add(Me.Label11)
        Me.tab_Fechamento.Controls.Add(Me.lkb_Transportador)
        Me.tab_Fechamento.Controls.Add(Me.lkb_Obra)
        Me.tab_Fechamento.Controls.Add(Me.lkb_Tipo_Pedido)
        Me.tab_Fechamento.Controls.Add(Me.lkb_Tabela_Preco)
        Me.tab_Fechamento.Controls.Add(Me.lkb_Moeda)
        Me.tab_Fechamento.Controls.Add(Me.lkb_Vendedor)
        Me.tab_Fechamento.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.tab_Fechamento.Controls.Add(Me.lkb_Carteira)
        Me.tab_Fechamento.Controls.Add(Me.txt_Tabela_Preco)
        Me.tab_Fechamento.Controls.Add(Me.btn_Tabela_Preco)
        Me.tab_Fechamento.Controls.Add(Me.lbl_Tabela_Preco_Cabecalho)
        Me.tab_Fechamento.Controls.Add(Me.txt_Tipo_Pedido)
        Me.tab_Fechamento.Controls.Add(Me.btn_Tipo_Pedido)
        Me.tab_Fechamento.Controls.Add(Me.lbl_Tipo_Pedido)
        Me.tab_Fechamento.Controls.Add(Me.Label54)
        Me.tab_Fechamento.Controls.Add(Me.txt_VlFrete_Unitario)
        Me.tab_Fechamento.Controls.Add(Me.txt_Obra)
        Me.tab_Fechamento.Controls.Add(Me.btn_Obra)
        Me.tab_Fechamento.Controls.Add(Me.lbl_Obra)
        Me.tab_Fechamento.Controls.Add(Me.Label5)
        Me.tab_Fechamento.Controls.Add(Me.txt_PrDesconto)
        Me.tab_Fechamento.Controls.Add(Me.Label56)
        Me.tab_Fechamento.Controls.Add(Me.txt_PrEntrega)
        Me.tab_Fechamento.Controls.Add(Me.Label19)
        Me.tab_Fechamento.Controls.Add(Me.btn_Vendedor)
        Me.tab_Fechamento.Controls.Add(Me.lbl_Vendedor)
        Me.tab_Fechamento.Controls.Add(Me.Label13)
        Me.tab_Fechamento.Controls.Add(Me.lbl_Frete)
        Me.tab_Fechamento.Controls.Add(Me.txt_VlOutras)
        Me.tab_Fechamento.Controls.Add(Me.txt_Vendedor)
        Me.tab_Fechamento.Controls.Add(Me.Label38)
        Me.tab_Fechamento.Controls.Add(Me.lbl_Transportador)
        Me.tab_Fechamento.Controls.Add(Me.btn_PrEntrega)
        Me.tab_Fechamento.Controls.Add(Me.btn_Carteira)
        Me.tab_Fechamento.Controls.Add(Me.Label34)
        Me.tab_Fechamento.Controls.Add(Me.btn_Frete)
        Me.tab_Fechamento.Controls.Add(Me.txt_DtEntrega)
        Me.tab_Fechamento.Controls.Add(Me.lbl_Carteira)
        Me.tab_Fechamento.Controls.Add(Me.txt_HrEntrega)
        Me.tab_Fechamento.Controls.Add(Me.btn_Transportador)
        Me.tab_Fechamento.Controls.Add(Me.lbl_PrEntrega)
        Me.tab_Fechamento.Controls.Add(Me.txt_VlDesconto)
        Me.tab_Fechamento.Controls.Add(Me.Label42)
        Me.tab_Fechamento.Controls.Add(Me.txt_Frete)
        Me.tab_Fechamento.Controls.Add(Me.txt_DtEmissao)
        Me.tab_Fechamento.Controls.Add(Me.txt_Moeda)
        Me.tab_Fechamento.Controls.Add(Me.Label30)
        Me.tab_Fechamento.Controls.Add(Me.txt_NrVolumes)
        Me.tab_Fechamento.Controls.Add(Me.txt_DtCarregamento)
        Me.tab_Fechamento.Controls.Add(Me.Label35)
        Me.tab_Fechamento.Controls.Add(Me.txt_FrPagto)
        Me.tab_Fechamento.Controls.Add(Me.txt_Transportador)
        Me.tab_Fechamento.Controls.Add(Me.txt_Observacoes_Internas)
        Me.tab_Fechamento.Controls.Add(Me.btn_Moeda)
        Me.tab_Fechamento.Controls.Add(Me.Label3)
        Me.tab_Fechamento.Controls.Add(Me.txt_VlFrete)
        Me.tab_Fechamento.Controls.Add(Me.txt_Carteira)
        Me.tab_Fechamento.Controls.Add(Me.txt_Classifcacao)
        Me.tab_Fechamento.Controls.Add(Me.lab_NrOrdemCompra)
        Me.tab_Fechamento.Controls.Add(Me.Label16)
        Me.tab_Fechamento.Controls.Add(Me.lbl_Moeda)
        Me.tab_Fechamento.Controls.Add(Me.Label15)
        Me.tab_Fechamento.Controls.Add(Me.txt_OBS)
        Me.tab_Fechamento.Controls.Add(Me.txt_NrOrdemCompra)
        Me.tab_Fechamento.Controls.Add(Me.Label7)
        Me.tab_Fechamento.Controls.Add(Me.txt_VlCotacao)
        Me.tab_Fechamento.Controls.Add(Me.ed_Status)
        Me.tab_Fechamento.Controls.Add(Me.btn_FrPagto)
        Me.tab_Fechamento.Controls.Add(Me.Label10)
        Me.tab_Fechamento.Controls.Add(Me.lbl_Transportador_Redespacho)
        Me.tab_Fechamento.Controls.Add(Me.lbl_Status)
        Me.tab_Fechamento.Controls.Add(Me.txt_Impostos)
        Me.tab_Fechamento.Controls.Add(Me.Label8)
        Me.tab_Fechamento.Controls.Add(Me.Label14)
        Me.tab_Fechamento.Controls.Add(Me.txt_Transportador_Redespacho)
        Me.tab_Fechamento.Controls.Add(Me.btn_Transportador_Redespacho)
        Me.tab_Fechamento.Controls.Add(Me.Label2)
        Me.tab_Fechamento.Controls.Add(Me.Label9)
        Me.tab_Fechamento.Controls.Add(Me.txt_Validade)
        Me.tab_Fechamento.Controls.Add(Me.lbl_FrPagto)
        Me.tab_Fechamento.Controls.Add(Me.Label45)
        Me.tab_Fechamento.Location = New System.Drawing.Point(4, 22)
        Me.tab_Fechamento.Name = "tab_Fechamento"
        Me.tab_Fechamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Fechamento.Size = New System.Drawing.Size(1436, 387)
        Me.tab_Fechamento.TabIndex = 1
        Me.tab_Fechamento.Text = "Fechamento"
        '
        'btnFormasMultiplaPagamento
        '
        Me.btnFormasMultiplaPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormasMultiplaPagamento.Location = New System.Drawing.Point(224, 53)
        Me.btnFormasMultiplaPagamento.Name = "btnFormasMultiplaPagamento"
        Me.btnFormasMultiplaPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btnFormasMultiplaPagamento.TabIndex = 300
        Me.btnFormasMultiplaPagamento.TabStop = False
        Me.btnFormasMultiplaPagamento.Text = "..."
        Me.btnFormasMultiplaPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormasMultiplaPagamento.UseVisualStyleBackColor = True
        '
        'lbkSaldoVendedor
        '
        Me.lbkSaldoVendedor.AutoSize = True
        Me.lbkSaldoVendedor.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lbkSaldoVendedor.ForeColor = System.Drawing.Color.Green
        Me.lbkSaldoVendedor.Location = New System.Drawing.Point(119, 8)
        Me.lbkSaldoVendedor.Name = "lbkSaldoVendedor"
        Me.lbkSaldoVendedor.Size = New System.Drawing.Size(27, 18)
        Me.lbkSaldoVendedor.TabIndex = 299
        Me.lbkSaldoVendedor.Text = "🔴"
        Me.lbkSaldoVendedor.Visible = False
        '
        'txtValorFreteFOB
        '
        Me.txtValorFreteFOB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorFreteFOB.Location = New System.Drawing.Point(140, 366)
        Me.txtValorFreteFOB.Name = "txtValorFreteFOB"
        Me.txtValorFreteFOB.Size = New System.Drawing.Size(86, 21)
        Me.txtValorFreteFOB.TabIndex = 37
        Me.txtValorFreteFOB.Tag = "tag_vlfretefob"
        Me.txtValorFreteFOB.Text = "0,00"
        Me.txtValorFreteFOB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(39, 370)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 13)
        Me.Label11.TabIndex = 298
        Me.Label11.Tag = "tag_vlfretefob"
        Me.Label11.Text = "Valor Frete FOB"
        '
        'lkb_Transportador
        '
        Me.lkb_Transportador.AutoSize = True

    End Sub

End Class
