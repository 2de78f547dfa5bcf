Partial Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim DataGridViewCellStyle311 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle312 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle313 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle314 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle315 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle316 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle317 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle318 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle319 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle320 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle321 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle322 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle323 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle324 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle325 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle326 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle327 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle328 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle329 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle330 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle331 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle332 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle333 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle334 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle335 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle336 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle337 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle338 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle339 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle340 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle341 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle342 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle343 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle344 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle345 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle346 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle347 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv_Pesquisa_Foto.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Foto.Size = New System.Drawing.Size(869, 455)
        Me.dgv_Pesquisa_Foto.TabIndex = 104
        Me.CD_MATERIAL_FOTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_FOTO.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle311.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_FOTO.DefaultCellStyle = DataGridViewCellStyle311
        Me.CD_MATERIAL_FOTO.FillWeight = 10.15228!
        Me.CD_MATERIAL_FOTO.HeaderText = "Cód."
        Me.CD_MATERIAL_FOTO.Name = "CD_MATERIAL_FOTO"
        Me.CD_MATERIAL_FOTO.Width = 85
        '
        'CD_IDENTIFICACAO_FOTO
        '
        Me.CD_IDENTIFICACAO_FOTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO_FOTO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO_FOTO.HeaderText = "Cód. Identific."
        Me.CD_IDENTIFICACAO_FOTO.Name = "CD_IDENTIFICACAO_FOTO"
        Me.CD_IDENTIFICACAO_FOTO.Width = 120
        '
        'CD_CODBARRA_FOTO
        '
        Me.CD_CODBARRA_FOTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODBARRA_FOTO.DataPropertyName = "CD_CODBARRA"
        Me.CD_CODBARRA_FOTO.HeaderText = "Cód. Barras"
        Me.CD_CODBARRA_FOTO.Name = "CD_CODBARRA_FOTO"
        Me.CD_CODBARRA_FOTO.Width = 125
        '
        'DS_MATERIAL_FOTO
        '
        Me.DS_MATERIAL_FOTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_FOTO.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_FOTO.FillWeight = 189.8477!
        Me.DS_MATERIAL_FOTO.HeaderText = "Material"
        Me.DS_MATERIAL_FOTO.Name = "DS_MATERIAL_FOTO"
        '
        'DS_ABREVIATURA_FOTO
        '
        Me.DS_ABREVIATURA_FOTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ABREVIATURA_FOTO.DataPropertyName = "DS_ABREVIATURA"
        DataGridViewCellStyle312.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle312.Format = "d"
        DataGridViewCellStyle312.NullValue = Nothing
        Me.DS_ABREVIATURA_FOTO.DefaultCellStyle = DataGridViewCellStyle312
        Me.DS_ABREVIATURA_FOTO.HeaderText = "UND"
        Me.DS_ABREVIATURA_FOTO.Name = "DS_ABREVIATURA_FOTO"
        Me.DS_ABREVIATURA_FOTO.Width = 35
        '
        'DS_MARCA_FOTO
        '
        Me.DS_MARCA_FOTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MARCA_FOTO.DataPropertyName = "DS_MARCA"
        DataGridViewCellStyle313.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle313.Format = "d"
        DataGridViewCellStyle313.NullValue = Nothing
        Me.DS_MARCA_FOTO.DefaultCellStyle = DataGridViewCellStyle313
        Me.DS_MARCA_FOTO.HeaderText = "Marca"
        Me.DS_MARCA_FOTO.Name = "DS_MARCA_FOTO"
        Me.DS_MARCA_FOTO.Width = 150
        '
        'VL_VENDA_FOTO
        '
        Me.VL_VENDA_FOTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_FOTO.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle314.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle314.Format = "N2"
        DataGridViewCellStyle314.NullValue = Nothing
        Me.VL_VENDA_FOTO.DefaultCellStyle = DataGridViewCellStyle314
        Me.VL_VENDA_FOTO.HeaderText = "Valor Venda"
        Me.VL_VENDA_FOTO.Name = "VL_VENDA_FOTO"
        Me.VL_VENDA_FOTO.Visible = False
        Me.VL_VENDA_FOTO.Width = 111
        '
        'tab_VlVenda_Indice_Pagamento
        '
        Me.tab_VlVenda_Indice_Pagamento.Controls.Add(Me.dgv_VlVenda_Indice_Pagamento)
        Me.tab_VlVenda_Indice_Pagamento.Location = New System.Drawing.Point(4, 22)
        Me.tab_VlVenda_Indice_Pagamento.Name = "tab_VlVenda_Indice_Pagamento"
        Me.tab_VlVenda_Indice_Pagamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_VlVenda_Indice_Pagamento.Size = New System.Drawing.Size(1336, 461)
        Me.tab_VlVenda_Indice_Pagamento.TabIndex = 10
        Me.tab_VlVenda_Indice_Pagamento.Text = "Valor Venda/Indíce Fr. Pagto."
        Me.tab_VlVenda_Indice_Pagamento.UseVisualStyleBackColor = True
        '
        'dgv_VlVenda_Indice_Pagamento
        '
        Me.dgv_VlVenda_Indice_Pagamento.AllowUserToAddRows = False
        Me.dgv_VlVenda_Indice_Pagamento.AllowUserToDeleteRows = False
        Me.dgv_VlVenda_Indice_Pagamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_VlVenda_Indice_Pagamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_VlVenda_Indice_Pagamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL_INDICE, Me.DS_MATERIAL_INDICE, Me.CD_FORMA_PAGAMENTO_INDICE, Me.DS_FORMA_PAGAMENTO_INDICE, Me.PR_INDICE_VENDA_INDICE, Me.VL_VENDA_INDICE, Me.VL_VENDA_CALCULADO_INDICE})
        Me.dgv_VlVenda_Indice_Pagamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_VlVenda_Indice_Pagamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_VlVenda_Indice_Pagamento.Location = New System.Drawing.Point(3, 3)
        Me.dgv_VlVenda_Indice_Pagamento.Name = "dgv_VlVenda_Indice_Pagamento"
        DataGridViewCellStyle315.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_VlVenda_Indice_Pagamento.RowsDefaultCellStyle = DataGridViewCellStyle315
        Me.dgv_VlVenda_Indice_Pagamento.RowTemplate.Height = 16
        Me.dgv_VlVenda_Indice_Pagamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_VlVenda_Indice_Pagamento.Size = New System.Drawing.Size(1330, 455)
        Me.dgv_VlVenda_Indice_Pagamento.TabIndex = 1
        '
        'CD_MATERIAL_INDICE
        '
        Me.CD_MATERIAL_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_INDICE.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL_INDICE.HeaderText = "Cód."
        Me.CD_MATERIAL_INDICE.Name = "CD_MATERIAL_INDICE"
        Me.CD_MATERIAL_INDICE.Width = 85
        '
        'DS_MATERIAL_INDICE
        '
        Me.DS_MATERIAL_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL_INDICE.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_INDICE.HeaderText = "Produto"
        Me.DS_MATERIAL_INDICE.Name = "DS_MATERIAL_INDICE"
        Me.DS_MATERIAL_INDICE.Width = 250
        '
        'CD_FORMA_PAGAMENTO_INDICE
        '
        Me.CD_FORMA_PAGAMENTO_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMA_PAGAMENTO_INDICE.DataPropertyName = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO_INDICE.HeaderText = "Cód."
        Me.CD_FORMA_PAGAMENTO_INDICE.Name = "CD_FORMA_PAGAMENTO_INDICE"
        Me.CD_FORMA_PAGAMENTO_INDICE.Width = 60
        '
        'DS_FORMA_PAGAMENTO_INDICE
        '
        Me.DS_FORMA_PAGAMENTO_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FORMA_PAGAMENTO_INDICE.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO_INDICE.HeaderText = "Fr. Pagamento"
        Me.DS_FORMA_PAGAMENTO_INDICE.Name = "DS_FORMA_PAGAMENTO_INDICE"
        '
        'PR_INDICE_VENDA_INDICE
        '
        Me.PR_INDICE_VENDA_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_INDICE_VENDA_INDICE.DataPropertyName = "PR_INDICE_VENDA"
        DataGridViewCellStyle316.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PR_INDICE_VENDA_INDICE.DefaultCellStyle = DataGridViewCellStyle316
        Me.PR_INDICE_VENDA_INDICE.HeaderText = "% Indice"
        Me.PR_INDICE_VENDA_INDICE.Name = "PR_INDICE_VENDA_INDICE"
        Me.PR_INDICE_VENDA_INDICE.Width = 75
        '
        'VL_VENDA_INDICE
        '
        Me.VL_VENDA_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_INDICE.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle317.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle317.Format = "N2"
        DataGridViewCellStyle317.NullValue = "0"
        Me.VL_VENDA_INDICE.DefaultCellStyle = DataGridViewCellStyle317
        Me.VL_VENDA_INDICE.HeaderText = "Vl. Venda"
        Me.VL_VENDA_INDICE.Name = "VL_VENDA_INDICE"
        Me.VL_VENDA_INDICE.Width = 105
        '
        'VL_VENDA_CALCULADO_INDICE
        '
        Me.VL_VENDA_CALCULADO_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_CALCULADO_INDICE.DataPropertyName = "VL_VENDA_CALCULADO"
        DataGridViewCellStyle318.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle318.Format = "N2"
        DataGridViewCellStyle318.NullValue = Nothing
        Me.VL_VENDA_CALCULADO_INDICE.DefaultCellStyle = DataGridViewCellStyle318
        Me.VL_VENDA_CALCULADO_INDICE.HeaderText = "Vl. Fr. Pagto."
        Me.VL_VENDA_CALCULADO_INDICE.Name = "VL_VENDA_CALCULADO_INDICE"
        Me.VL_VENDA_CALCULADO_INDICE.Width = 105
        '
        'tab_Ordens_Compra
        '
        Me.tab_Ordens_Compra.Controls.Add(Me.dgv_OrdensDeCompra)
        Me.tab_Ordens_Compra.Location = New System.Drawing.Point(4, 22)
        Me.tab_Ordens_Compra.Name = "tab_Ordens_Compra"
        Me.tab_Ordens_Compra.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Ordens_Compra.Size = New System.Drawing.Size(1336, 461)
        Me.tab_Ordens_Compra.TabIndex = 11
        Me.tab_Ordens_Compra.Text = "Ordens de Compra"
        Me.tab_Ordens_Compra.UseVisualStyleBackColor = True
        '
        'dgv_OrdensDeCompra
        '
        Me.dgv_OrdensDeCompra.AllowUserToAddRows = False
        Me.dgv_OrdensDeCompra.AllowUserToDeleteRows = False
        Me.dgv_OrdensDeCompra.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_OrdensDeCompra.BackgroundColor = System.Drawing.Color.White
        Me.dgv_OrdensDeCompra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORDEM_COMPRA, Me.CD_MATERIAL_OC, Me.DS_MATERIAL_OC, Me.CD_FORNECEDOR_OC, Me.DS_FORNECEDOR_OC, Me.DT_ENTREGA_OC, Me.NR_QUANTIDADE_OC})
        Me.dgv_OrdensDeCompra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_OrdensDeCompra.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_OrdensDeCompra.Location = New System.Drawing.Point(3, 3)
        Me.dgv_OrdensDeCompra.Name = "dgv_OrdensDeCompra"
        DataGridViewCellStyle319.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_OrdensDeCompra.RowsDefaultCellStyle = DataGridViewCellStyle319
        Me.dgv_OrdensDeCompra.RowTemplate.Height = 16
        Me.dgv_OrdensDeCompra.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_OrdensDeCompra.Size = New System.Drawing.Size(1330, 455)
        Me.dgv_OrdensDeCompra.TabIndex = 2
        '
        'CD_ORDEM_COMPRA
        '
        Me.CD_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM_COMPRA.DataPropertyName = "CD_ORDEM_COMPRA"
        Me.CD_ORDEM_COMPRA.HeaderText = "Cód OC"
        Me.CD_ORDEM_COMPRA.Name = "CD_ORDEM_COMPRA"
        Me.CD_ORDEM_COMPRA.ReadOnly = True
        Me.CD_ORDEM_COMPRA.Width = 80
        '
        'CD_MATERIAL_OC
        '
        Me.CD_MATERIAL_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_OC.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL_OC.HeaderText = "Cód."
        Me.CD_MATERIAL_OC.Name = "CD_MATERIAL_OC"
        Me.CD_MATERIAL_OC.ReadOnly = True
        Me.CD_MATERIAL_OC.Width = 85
        '
        'DS_MATERIAL_OC
        '
        Me.DS_MATERIAL_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL_OC.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_OC.HeaderText = "Produto"
        Me.DS_MATERIAL_OC.Name = "DS_MATERIAL_OC"
        Me.DS_MATERIAL_OC.ReadOnly = True
        Me.DS_MATERIAL_OC.Width = 250
        '
        'CD_FORNECEDOR_OC
        '
        Me.CD_FORNECEDOR_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORNECEDOR_OC.DataPropertyName = "CD_FORNECEDOR"
        Me.CD_FORNECEDOR_OC.HeaderText = "Cód."
        Me.CD_FORNECEDOR_OC.Name = "CD_FORNECEDOR_OC"
        Me.CD_FORNECEDOR_OC.ReadOnly = True
        Me.CD_FORNECEDOR_OC.Width = 60
        '
        'DS_FORNECEDOR_OC
        '
        Me.DS_FORNECEDOR_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FORNECEDOR_OC.DataPropertyName = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR_OC.HeaderText = "Fornecedor"
        Me.DS_FORNECEDOR_OC.Name = "DS_FORNECEDOR_OC"
        Me.DS_FORNECEDOR_OC.ReadOnly = True
        '
        'DT_ENTREGA_OC
        '
        Me.DT_ENTREGA_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ENTREGA_OC.DataPropertyName = "DT_ENTREGA"
        Me.DT_ENTREGA_OC.HeaderText = "Dt. Entrega"
        Me.DT_ENTREGA_OC.Name = "DT_ENTREGA_OC"
        Me.DT_ENTREGA_OC.ReadOnly = True
        '
        'NR_QUANTIDADE_OC
        '
        Me.NR_QUANTIDADE_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_OC.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle320.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle320.Format = "N2"
        DataGridViewCellStyle320.NullValue = "0"
        Me.NR_QUANTIDADE_OC.DefaultCellStyle = DataGridViewCellStyle320
        Me.NR_QUANTIDADE_OC.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_OC.Name = "NR_QUANTIDADE_OC"
        Me.NR_QUANTIDADE_OC.ReadOnly = True
        Me.NR_QUANTIDADE_OC.Width = 105
        '
        'scPrincipal
        '
        Me.scPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scPrincipal.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.scPrincipal.Location = New System.Drawing.Point(0, 25)
        Me.scPrincipal.Name = "scPrincipal"
        Me.scPrincipal.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scPrincipal.Panel1
        '
        Me.scPrincipal.Panel1.AutoScroll = True
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel1)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel20)
        Me.scPrincipal.Panel1.Controls.Add(Me.pnlNumeroSerie)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel18)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel17)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel16)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel15)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel14)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel13)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel12)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel11)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel7)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel10)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel9)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel8)
        Me.scPrincipal.Panel1.Controls.Add(Me.pnl_FrPagto)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel6)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel5)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel4)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel3)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel75)
        Me.scPrincipal.Panel1.Controls.Add(Me.Panel74)
        Me.scPrincipal.Panel1MinSize = 150
        '
        'scPrincipal.Panel2
        '
        Me.scPrincipal.Panel2.Controls.Add(Me.tab_Principal)
        Me.scPrincipal.Panel2MinSize = 15
        Me.scPrincipal.Size = New System.Drawing.Size(1344, 716)
        Me.scPrincipal.SplitterDistance = 217
        Me.scPrincipal.SplitterWidth = 8
        Me.scPrincipal.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.cmbSemEstoque)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 504)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1327, 24)
        Me.Panel1.TabIndex = 18
        Me.Panel1.Tag = "tag_ExibirNumeroSerieFaturados"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(45, 6)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(109, 13)
        Me.Label39.TabIndex = 353
        Me.Label39.Text = "Mostrar Sem Estoque"
        '
        'cmbSemEstoque
        '
        Me.cmbSemEstoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSemEstoque.FormattingEnabled = True
        Me.cmbSemEstoque.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmbSemEstoque.Location = New System.Drawing.Point(173, 3)
        Me.cmbSemEstoque.Name = "cmbSemEstoque"
        Me.cmbSemEstoque.Size = New System.Drawing.Size(60, 21)
        Me.cmbSemEstoque.TabIndex = 352
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.LabelExibirNumeroSerieFaturados)
        Me.Panel20.Controls.Add(Me.cmbExibirNumeroSerieFaturados)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 480)
        Me.Panel20.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1327, 24)
        Me.Panel20.TabIndex = 17
        Me.Panel20.Tag = "tag_ExibirNumeroSerieFaturados"
        '
        'pnlNumeroSerie
        '
        Me.pnlNumeroSerie.Controls.Add(Me.Label5)
        Me.pnlNumeroSerie.Controls.Add(Me.txtNumeroSerie)
        Me.pnlNumeroSerie.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNumeroSerie.Location = New System.Drawing.Point(0, 456)
        Me.pnlNumeroSerie.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlNumeroSerie.Name = "pnlNumeroSerie"
        Me.pnlNumeroSerie.Size = New System.Drawing.Size(1327, 24)
        Me.pnlNumeroSerie.TabIndex = 16
        Me.pnlNumeroSerie.Tag = "tag_NumeroSerie"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txt_Tamanho)
        Me.Panel18.Controls.Add(Me.Label106)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 432)
        Me.Panel18.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1327, 24)
        Me.Panel18.TabIndex = 15
        Me.Panel18.Tag = "tag_Tamanho"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txt_Cor)
        Me.Panel17.Controls.Add(Me.Label105)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 408)
        Me.Panel17.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1327, 24)
        Me.Panel17.TabIndex = 14
        Me.Panel17.Tag = "tag_Cor"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txt_Box)
        Me.Panel16.Controls.Add(Me.lab_Box)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 384)
        Me.Panel16.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1327, 24)
        Me.Panel16.TabIndex = 14
        Me.Panel16.Tag = "tag_Box"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_Lado)
        Me.Panel15.Controls.Add(Me.lab_Lado)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 360)
        Me.Panel15.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1327, 24)
        Me.Panel15.TabIndex = 13
        Me.Panel15.Tag = "tag_Lado"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_Estante)
        Me.Panel14.Controls.Add(Me.lab_Estante)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 336)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1327, 24)
        Me.Panel14.TabIndex = 12
        Me.Panel14.Tag = "tag_Estante"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_Corredor)
        Me.Panel13.Controls.Add(Me.lab_Corredor)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 312)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1327, 24)
        Me.Panel13.TabIndex = 11
        Me.Panel13.Tag = "tag_Corredor"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txt_Localizacao_Estoque)
        Me.Panel12.Controls.Add(Me.Label55)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 288)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1327, 24)
        Me.Panel12.TabIndex = 10
        Me.Panel12.Tag = "tag_Localizacao_Estoque_Livre"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_Localizacao_Estoque_Cadastro)
        Me.Panel11.Controls.Add(Me.lab_Localizacao_Estoque_Cadastro)
        Me.Panel11.Controls.Add(Me.btn_Localizacao_Estoque_Cadastro)
        Me.Panel11.Controls.Add(Me.lbl_Localizacao_Estoque_Cadastro)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 264)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1327, 24)
        Me.Panel11.TabIndex = 9
        Me.Panel11.Tag = "tag_Localizacao_Estoque"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txt_Nome_Produto)
        Me.Panel7.Controls.Add(Me.Label1)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 240)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1327, 24)
        Me.Panel7.TabIndex = 8
        Me.Panel7.Tag = "tag_Nome_Produto"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txt_NrCod_Inteligente)
        Me.Panel10.Controls.Add(Me.Label60)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 216)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1327, 24)
        Me.Panel10.TabIndex = 7
        Me.Panel10.Tag = "tag_Codigo_Inteligente"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_CodIdentificacao)
        Me.Panel9.Controls.Add(Me.Label20)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 192)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1327, 24)
        Me.Panel9.TabIndex = 6
        Me.Panel9.Tag = "tag_Codigo_Identificacao"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_CodBarras)
        Me.Panel8.Controls.Add(Me.Label10)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 168)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1327, 24)
        Me.Panel8.TabIndex = 5
        Me.Panel8.Tag = "tag_Codigo_Barras"
        '
        'pnl_FrPagto
        '
        Me.pnl_FrPagto.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.btn_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.Label19)
        Me.pnl_FrPagto.Controls.Add(Me.txt_FrPagto)
        Me.pnl_FrPagto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_FrPagto.Location = New System.Drawing.Point(0, 144)
        Me.pnl_FrPagto.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_FrPagto.Name = "pnl_FrPagto"
        Me.pnl_FrPagto.Size = New System.Drawing.Size(1327, 24)
        Me.pnl_FrPagto.TabIndex = 5
        Me.pnl_FrPagto.Tag = "tag_FormaPagamento"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.btn_Marca)
        Me.Panel6.Controls.Add(Me.lab_Marca)
        Me.Panel6.Controls.Add(Me.lbl_Marca)
        Me.Panel6.Controls.Add(Me.txt_Marca)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 120)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1327, 24)
        Me.Panel6.TabIndex = 4
        Me.Panel6.Tag = "tag_Marca"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_SubGrupo)
        Me.Panel5.Controls.Add(Me.lbl_SubGrupo)
        Me.Panel5.Controls.Add(Me.btn_SubGrupo)
        Me.Panel5.Controls.Add(Me.lab_SubGrupo)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 96)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1327, 24)
        Me.Panel5.TabIndex = 3
        Me.Panel5.Tag = "tag_SubGrupo"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_Grupo)
        Me.Panel4.Controls.Add(Me.lbl_Grupo)
        Me.Panel4.Controls.Add(Me.btn_Grupo)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 72)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1327, 24)
        Me.Panel4.TabIndex = 2
        Me.Panel4.Tag = "tag_Grupo"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btn_Produto)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.lbl_Produto)
        Me.Panel3.Controls.Add(Me.txt_Produto)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 48)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1327, 24)
        Me.Panel3.TabIndex = 1
        Me.Panel3.Tag = "tag_Material"
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ToolTipText = "Verde - POSSUI ESTOQUE    Vermelho - SEM ESTOQUE    Amarelo - ESTOQUE MINIMO"
        Me.DataGridViewImageColumn1.Width = 30
        '
        'DataGridViewImageColumn2
        '
        Me.DataGridViewImageColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewImageColumn2.HeaderText = ""
        Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
        Me.DataGridViewImageColumn2.Width = 30
        '
        'DS_IMAGEM_ESTOQUE_TOTAL
        '
        Me.DS_IMAGEM_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_IMAGEM_ESTOQUE_TOTAL.HeaderText = ""
        Me.DS_IMAGEM_ESTOQUE_TOTAL.Name = "DS_IMAGEM_ESTOQUE_TOTAL"
        Me.DS_IMAGEM_ESTOQUE_TOTAL.Width = 30
        '
        'CD_FILIAL_TOTAL
        '
        Me.CD_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_TOTAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle321.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_TOTAL.DefaultCellStyle = DataGridViewCellStyle321
        Me.CD_FILIAL_TOTAL.HeaderText = "Cód."
        Me.CD_FILIAL_TOTAL.Name = "CD_FILIAL_TOTAL"
        Me.CD_FILIAL_TOTAL.Width = 40
        '
        'DS_FILIAL_TOTAL
        '
        Me.DS_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FILIAL_TOTAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle322.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL_TOTAL.DefaultCellStyle = DataGridViewCellStyle322
        Me.DS_FILIAL_TOTAL.HeaderText = "Filial"
        Me.DS_FILIAL_TOTAL.Name = "DS_FILIAL_TOTAL"
        '
        'CD_MATERIAL_TOTAL
        '
        Me.CD_MATERIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_TOTAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle323.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_TOTAL.DefaultCellStyle = DataGridViewCellStyle323
        Me.CD_MATERIAL_TOTAL.HeaderText = "Cód."
        Me.CD_MATERIAL_TOTAL.Name = "CD_MATERIAL_TOTAL"
        Me.CD_MATERIAL_TOTAL.Width = 75
        '
        'CD_CODBARRA_TOTAL
        '
        Me.CD_CODBARRA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODBARRA_TOTAL.DataPropertyName = "CD_CODBARRA"
        Me.CD_CODBARRA_TOTAL.HeaderText = "Cód. Barras"
        Me.CD_CODBARRA_TOTAL.Name = "CD_CODBARRA_TOTAL"
        '
        'CD_IDENTIFICACAO_ESTOQUE_TOTAL
        '
        Me.CD_IDENTIFICACAO_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO_ESTOQUE_TOTAL.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO_ESTOQUE_TOTAL.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO_ESTOQUE_TOTAL.Name = "CD_IDENTIFICACAO_ESTOQUE_TOTAL"
        Me.CD_IDENTIFICACAO_ESTOQUE_TOTAL.Width = 135
        '
        'CD_INTELIGENTE_TOTAL
        '
        Me.CD_INTELIGENTE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_INTELIGENTE_TOTAL.DataPropertyName = "CD_INTELIGENTE"
        Me.CD_INTELIGENTE_TOTAL.HeaderText = "Cód. Intelig."
        Me.CD_INTELIGENTE_TOTAL.Name = "CD_INTELIGENTE_TOTAL"
        '
        'DS_MATERIAL_TOTAL
        '
        Me.DS_MATERIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL_TOTAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_TOTAL.HeaderText = "Material"
        Me.DS_MATERIAL_TOTAL.Name = "DS_MATERIAL_TOTAL"
        Me.DS_MATERIAL_TOTAL.Width = 175
        '
        'DS_UNIDADE_TOTAL
        '
        Me.DS_UNIDADE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_TOTAL.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle324.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DS_UNIDADE_TOTAL.DefaultCellStyle = DataGridViewCellStyle324
        Me.DS_UNIDADE_TOTAL.HeaderText = "Unidade"
        Me.DS_UNIDADE_TOTAL.Name = "DS_UNIDADE_TOTAL"
        Me.DS_UNIDADE_TOTAL.Width = 65
        '
        'CD_TIPO_TOTAL
        '
        Me.CD_TIPO_TOTAL.DataPropertyName = "CD_TIPO"
        Me.CD_TIPO_TOTAL.HeaderText = "Tipo"
        Me.CD_TIPO_TOTAL.Name = "CD_TIPO_TOTAL"
        '
        'DS_TIPO_TOTAL
        '
        Me.DS_TIPO_TOTAL.DataPropertyName = "DS_TIPO"
        Me.DS_TIPO_TOTAL.HeaderText = "Descrição Tipo"
        Me.DS_TIPO_TOTAL.Name = "DS_TIPO_TOTAL"
        '
        'CD_NCM_TOTAL
        '
        Me.CD_NCM_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NCM_TOTAL.DataPropertyName = "CD_NCM"
        Me.CD_NCM_TOTAL.HeaderText = "NCM"
        Me.CD_NCM_TOTAL.Name = "CD_NCM_TOTAL"
        Me.CD_NCM_TOTAL.Width = 70
        '
        'DS_MARCA_TOTAL
        '
        Me.DS_MARCA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MARCA_TOTAL.DataPropertyName = "DS_MARCA"
        Me.DS_MARCA_TOTAL.HeaderText = "Marca"
        Me.DS_MARCA_TOTAL.Name = "DS_MARCA_TOTAL"
        Me.DS_MARCA_TOTAL.Width = 120
        '
        'DS_LOCALIZACAO_ESTOQUE_CADASTRO_TOTAL
        '
        Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO_TOTAL.DataPropertyName = "DS_LOCALIZACAO_ESTOQUE_CADASTRO"
        Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO_TOTAL.HeaderText = "Loc. Estoq."
        Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO_TOTAL.Name = "DS_LOCALIZACAO_ESTOQUE_CADASTRO_TOTAL"
        '
        'DS_LOCALIZACAO_ESTOQUE_TOTAL
        '
        Me.DS_LOCALIZACAO_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOCALIZACAO_ESTOQUE_TOTAL.DataPropertyName = "DS_LOCALIZACAO_ESTOQUE"
        Me.DS_LOCALIZACAO_ESTOQUE_TOTAL.HeaderText = "Loc. Livre Estoq."
        Me.DS_LOCALIZACAO_ESTOQUE_TOTAL.Name = "DS_LOCALIZACAO_ESTOQUE_TOTAL"
        Me.DS_LOCALIZACAO_ESTOQUE_TOTAL.Width = 125
        '
        'DS_COR_TOTAL
        '
        Me.DS_COR_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_COR_TOTAL.DataPropertyName = "DS_COR"
        Me.DS_COR_TOTAL.HeaderText = "Cor"
        Me.DS_COR_TOTAL.Name = "DS_COR_TOTAL"
        Me.DS_COR_TOTAL.Width = 75
        '
        'DS_TAMANHO_TOTAL
        '
        Me.DS_TAMANHO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TAMANHO_TOTAL.DataPropertyName = "DS_TAMANHO"
        Me.DS_TAMANHO_TOTAL.HeaderText = "Tamanho"
        Me.DS_TAMANHO_TOTAL.Name = "DS_TAMANHO_TOTAL"
        '
        'DT_ULTIMA_COMPRA_TOTAL
        '
        Me.DT_ULTIMA_COMPRA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ULTIMA_COMPRA_TOTAL.DataPropertyName = "DT_ULTIMA_COMPRA"
        Me.DT_ULTIMA_COMPRA_TOTAL.HeaderText = "Dt. Última Compra"
        Me.DT_ULTIMA_COMPRA_TOTAL.Name = "DT_ULTIMA_COMPRA_TOTAL"
        Me.DT_ULTIMA_COMPRA_TOTAL.Width = 135
        '
        'NR_INDICE_TOTAL
        '
        Me.NR_INDICE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_INDICE_TOTAL.DataPropertyName = "NR_INDICE"
        DataGridViewCellStyle325.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_INDICE_TOTAL.DefaultCellStyle = DataGridViewCellStyle325
        Me.NR_INDICE_TOTAL.HeaderText = "Indice"
        Me.NR_INDICE_TOTAL.Name = "NR_INDICE_TOTAL"
        Me.NR_INDICE_TOTAL.Width = 50
        '
        'VL_CUSTO_MEDIO_TOTAL
        '
        Me.VL_CUSTO_MEDIO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_MEDIO_TOTAL.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle326.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_MEDIO_TOTAL.DefaultCellStyle = DataGridViewCellStyle326
        Me.VL_CUSTO_MEDIO_TOTAL.HeaderText = "Vl. Custo"
        Me.VL_CUSTO_MEDIO_TOTAL.Name = "VL_CUSTO_MEDIO_TOTAL"
        Me.VL_CUSTO_MEDIO_TOTAL.Visible = False
        '
        'VL_CUSTO_FINAL_TOTAL
        '
        Me.VL_CUSTO_FINAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_FINAL_TOTAL.DataPropertyName = "VL_CUSTO_FINAL"
        Me.VL_CUSTO_FINAL_TOTAL.HeaderText = "Vl. Custo Final"
        Me.VL_CUSTO_FINAL_TOTAL.Name = "VL_CUSTO_FINAL_TOTAL"
        Me.VL_CUSTO_FINAL_TOTAL.Width = 115
        '
        'VL_CUSTO_MEDIO_ESTOQUE_TOTAL
        '
        Me.VL_CUSTO_MEDIO_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_MEDIO_ESTOQUE_TOTAL.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle327.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_MEDIO_ESTOQUE_TOTAL.DefaultCellStyle = DataGridViewCellStyle327
        Me.VL_CUSTO_MEDIO_ESTOQUE_TOTAL.HeaderText = "Vl. Custo Médio"
        Me.VL_CUSTO_MEDIO_ESTOQUE_TOTAL.Name = "VL_CUSTO_MEDIO_ESTOQUE_TOTAL"
        Me.VL_CUSTO_MEDIO_ESTOQUE_TOTAL.Width = 120
        '
        'VL_CUSTO_REPOSICAO_ESTOQUE_TOTAL
        '
        Me.VL_CUSTO_REPOSICAO_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_REPOSICAO_ESTOQUE_TOTAL.DataPropertyName = "VL_CUSTO_REPOSICAO"
        DataGridViewCellStyle328.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_REPOSICAO_ESTOQUE_TOTAL.DefaultCellStyle = DataGridViewCellStyle328
        Me.VL_CUSTO_REPOSICAO_ESTOQUE_TOTAL.HeaderText = "Vl. Custo Rep."
        Me.VL_CUSTO_REPOSICAO_ESTOQUE_TOTAL.Name = "VL_CUSTO_REPOSICAO_ESTOQUE_TOTAL"
        Me.VL_CUSTO_REPOSICAO_ESTOQUE_TOTAL.Width = 110
        '
        'VL_MINIMO_VENDA_TOTAL
        '
        Me.VL_MINIMO_VENDA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MINIMO_VENDA_TOTAL.DataPropertyName = "VL_MINIMO_VENDA"
        DataGridViewCellStyle329.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_MINIMO_VENDA_TOTAL.DefaultCellStyle = DataGridViewCellStyle329
        Me.VL_MINIMO_VENDA_TOTAL.HeaderText = "Vl. Mínimo"
        Me.VL_MINIMO_VENDA_TOTAL.Name = "VL_MINIMO_VENDA_TOTAL"
        '
        'VL_VENDA_TOTAL
        '
        Me.VL_VENDA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_TOTAL.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle330.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_VENDA_TOTAL.DefaultCellStyle = DataGridViewCellStyle330
        Me.VL_VENDA_TOTAL.HeaderText = "Vl. Venda"
        Me.VL_VENDA_TOTAL.Name = "VL_VENDA_TOTAL"
        '
        'VL_VENDA_DOIS_TOTAL
        '
        Me.VL_VENDA_DOIS_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_DOIS_TOTAL.DataPropertyName = "VL_VENDA_DOIS"
        DataGridViewCellStyle331.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle331.Format = "N2"
        DataGridViewCellStyle331.NullValue = "0"
        Me.VL_VENDA_DOIS_TOTAL.DefaultCellStyle = DataGridViewCellStyle331
        Me.VL_VENDA_DOIS_TOTAL.HeaderText = "Vl. Venda Dois"
        Me.VL_VENDA_DOIS_TOTAL.Name = "VL_VENDA_DOIS_TOTAL"
        Me.VL_VENDA_DOIS_TOTAL.Width = 110
        '
        'VL_VENDA_COM_IPI_TOTAL
        '
        Me.VL_VENDA_COM_IPI_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_COM_IPI_TOTAL.DataPropertyName = "VL_VENDA_COM_IPI"
        DataGridViewCellStyle332.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle332.Format = "N3"
        DataGridViewCellStyle332.NullValue = Nothing
        Me.VL_VENDA_COM_IPI_TOTAL.DefaultCellStyle = DataGridViewCellStyle332
        Me.VL_VENDA_COM_IPI_TOTAL.HeaderText = "Vl. Venda Com IPI"
        Me.VL_VENDA_COM_IPI_TOTAL.Name = "VL_VENDA_COM_IPI_TOTAL"
        Me.VL_VENDA_COM_IPI_TOTAL.Width = 130
        '
        'NR_MARGEM_SITUACAO_TRIBUTARIA_TOTAL
        '
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_TOTAL.DataPropertyName = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        DataGridViewCellStyle333.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_TOTAL.DefaultCellStyle = DataGridViewCellStyle333
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_TOTAL.HeaderText = "% ST"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_TOTAL.Name = "NR_MARGEM_SITUACAO_TRIBUTARIA_TOTAL"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_TOTAL.Width = 80
        '
        'NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES_TOTAL
        '
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES_TOTAL.DataPropertyName = "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES"
        DataGridViewCellStyle334.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES_TOTAL.DefaultCellStyle = DataGridViewCellStyle334
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES_TOTAL.HeaderText = "% ST Simples"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES_TOTAL.Name = "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES_TOTAL"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES_TOTAL.Width = 115
        '
        'NR_ESTOQUE_TOTAL
        '
        Me.NR_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_TOTAL.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle335.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle335.Format = "N2"
        DataGridViewCellStyle335.NullValue = "0"
        Me.NR_ESTOQUE_TOTAL.DefaultCellStyle = DataGridViewCellStyle335
        Me.NR_ESTOQUE_TOTAL.HeaderText = "Disponivel"
        Me.NR_ESTOQUE_TOTAL.Name = "NR_ESTOQUE_TOTAL"
        '
        'NR_ESTOQUE_RESERVADO_TOTAL
        '
        Me.NR_ESTOQUE_RESERVADO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_RESERVADO_TOTAL.DataPropertyName = "NR_ESTOQUE_RESERVADO"
        DataGridViewCellStyle336.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle336.Format = "N2"
        DataGridViewCellStyle336.NullValue = "0"
        Me.NR_ESTOQUE_RESERVADO_TOTAL.DefaultCellStyle = DataGridViewCellStyle336
        Me.NR_ESTOQUE_RESERVADO_TOTAL.HeaderText = "Reservado"
        Me.NR_ESTOQUE_RESERVADO_TOTAL.Name = "NR_ESTOQUE_RESERVADO_TOTAL"
        Me.NR_ESTOQUE_RESERVADO_TOTAL.Visible = False
        '
        'NR_QUANTIDADE_ORDEM_COMPRA_TOTAL
        '
        Me.NR_QUANTIDADE_ORDEM_COMPRA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_COMPRA_TOTAL.DataPropertyName = "NR_QUANTIDADE_ORDEM_COMPRA"
        DataGridViewCellStyle337.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle337.Format = "N2"
        DataGridViewCellStyle337.NullValue = "0"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_TOTAL.DefaultCellStyle = DataGridViewCellStyle337
        Me.NR_QUANTIDADE_ORDEM_COMPRA_TOTAL.HeaderText = "Ordem Compra"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_TOTAL.Name = "NR_QUANTIDADE_ORDEM_COMPRA_TOTAL"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_TOTAL.Width = 115
        '
        'NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE_TOTAL
        '
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE_TOTAL.DataPropertyName = "NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE_TOTAL.HeaderText = "Ord. Comp. Pend."
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE_TOTAL.Name = "NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE_TOTAL"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE_TOTAL.Width = 120
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_TOTAL
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_TOTAL.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO"
        DataGridViewCellStyle338.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle338.Format = "N2"
        DataGridViewCellStyle338.NullValue = "0"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_TOTAL.DefaultCellStyle = DataGridViewCellStyle338
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_TOTAL.HeaderText = "O.P. Consumo"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_TOTAL.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_TOTAL"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_TOTAL.Width = 115
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_TOTAL
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_TOTAL.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO"
        DataGridViewCellStyle339.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle339.Format = "N2"
        DataGridViewCellStyle339.NullValue = "0"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_TOTAL.DefaultCellStyle = DataGridViewCellStyle339
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_TOTAL.HeaderText = "O.P. Produção"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_TOTAL.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_TOTAL"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_TOTAL.Width = 115
        '
        'NR_QUANTIDADE_ORCAMENTO_TOTAL
        '
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.DataPropertyName = "NR_QUANTIDADE_ORCAMENTO"
        DataGridViewCellStyle340.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle340.Format = "N2"
        DataGridViewCellStyle340.NullValue = "0"
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.DefaultCellStyle = DataGridViewCellStyle340
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.HeaderText = "Orçamento"
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.Name = "NR_QUANTIDADE_ORCAMENTO_TOTAL"
        '
        'NR_QUANTIDADE_ORDEM_SERVICO_TOTAL
        '
        Me.NR_QUANTIDADE_ORDEM_SERVICO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_SERVICO_TOTAL.DataPropertyName = "NR_QUANTIDADE_ORDEM_SERVICO"
        DataGridViewCellStyle341.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle341.Format = "N2"
        DataGridViewCellStyle341.NullValue = "0"
        Me.NR_QUANTIDADE_ORDEM_SERVICO_TOTAL.DefaultCellStyle = DataGridViewCellStyle341
        Me.NR_QUANTIDADE_ORDEM_SERVICO_TOTAL.HeaderText = "Or. Serviço"
        Me.NR_QUANTIDADE_ORDEM_SERVICO_TOTAL.Name = "NR_QUANTIDADE_ORDEM_SERVICO_TOTAL"
        '
        'NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA_TOTAL
        '
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA_TOTAL.DataPropertyName = "NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA"
        DataGridViewCellStyle342.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle342.Format = "N2"
        DataGridViewCellStyle342.NullValue = "0"
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA_TOTAL.DefaultCellStyle = DataGridViewCellStyle342
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA_TOTAL.HeaderText = "Or. Serv. M.P."
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA_TOTAL.Name = "NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA_TOTAL"
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA_TOTAL.Width = 115
        '
        'NR_QUANTIDADE_ENTREGA_TOTAL
        '
        Me.NR_QUANTIDADE_ENTREGA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ENTREGA_TOTAL.DataPropertyName = "NR_QUANTIDADE_ENTREGA"
        DataGridViewCellStyle343.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle343.Format = "N2"
        DataGridViewCellStyle343.NullValue = "0"
        Me.NR_QUANTIDADE_ENTREGA_TOTAL.DefaultCellStyle = DataGridViewCellStyle343
        Me.NR_QUANTIDADE_ENTREGA_TOTAL.HeaderText = "Pend. Entrega Futura"
        Me.NR_QUANTIDADE_ENTREGA_TOTAL.Name = "NR_QUANTIDADE_ENTREGA_TOTAL"
        Me.NR_QUANTIDADE_ENTREGA_TOTAL.ReadOnly = True
        Me.NR_QUANTIDADE_ENTREGA_TOTAL.Width = 150
        '
        'NR_QUANTIDADE_PEDIDOS_TOTAL
        '
        Me.NR_QUANTIDADE_PEDIDOS_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDOS_TOTAL.DataPropertyName = "NR_QUANTIDADE_PEDIDOS"
        DataGridViewCellStyle344.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle344.Format = "N2"
        DataGridViewCellStyle344.NullValue = "0"
        Me.NR_QUANTIDADE_PEDIDOS_TOTAL.DefaultCellStyle = DataGridViewCellStyle344
        Me.NR_QUANTIDADE_PEDIDOS_TOTAL.HeaderText = "Pedidos"
        Me.NR_QUANTIDADE_PEDIDOS_TOTAL.Name = "NR_QUANTIDADE_PEDIDOS_TOTAL"
        '
        'NR_QUANTIDADE_PRE_VENDA_TOTAL
        '
        Me.NR_QUANTIDADE_PRE_VENDA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PRE_VENDA_TOTAL.DataPropertyName = "NR_QUANTIDADE_PRE_VENDA"
        DataGridViewCellStyle345.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle345.Format = "N2"
        DataGridViewCellStyle345.NullValue = "0"
        Me.NR_QUANTIDADE_PRE_VENDA_TOTAL.DefaultCellStyle = DataGridViewCellStyle345
        Me.NR_QUANTIDADE_PRE_VENDA_TOTAL.HeaderText = "Pré-Venda"
        Me.NR_QUANTIDADE_PRE_VENDA_TOTAL.Name = "NR_QUANTIDADE_PRE_VENDA_TOTAL"
        '
        'NR_QUANTIDADE_REQUISICAO_TOTAL
        '
        Me.NR_QUANTIDADE_REQUISICAO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_REQUISICAO_TOTAL.DataPropertyName = "NR_QUANTIDADE_REQUISICAO"
        DataGridViewCellStyle346.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle346.Format = "N2"
        DataGridViewCellStyle346.NullValue = "0"
        Me.NR_QUANTIDADE_REQUISICAO_TOTAL.DefaultCellStyle = DataGridViewCellStyle346
        Me.NR_QUANTIDADE_REQUISICAO_TOTAL.HeaderText = "Requisição"
        Me.NR_QUANTIDADE_REQUISICAO_TOTAL.Name = "NR_QUANTIDADE_REQUISICAO_TOTAL"
        '
        'NR_QUANTIDADE_TRANSFERENCIA_TOTAL
        '
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.DataPropertyName = "NR_QUANTIDADE_TRANSFERENCIA"
        DataGridViewCellStyle347.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle347.Format = "N2"
        DataGridViewCellStyle347.NullValue = "0"
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.DefaultCellStyle = DataGridViewCellStyle347
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.HeaderText = "Solic. Transf."
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.Name = "NR_QUANTIDADE_TRANSFERENCIA_TOTAL"
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.Width = 110
    End Sub

End Class
