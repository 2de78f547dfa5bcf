Partial Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        '
        'txt_Peso_Liquido
        '
        Me.txt_Peso_Liquido.Tag = "tag_Peso_Liquido"
        Me.txt_Peso_Liquido.Text = "0,00"
        Me.txt_Peso_Liquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_OBS_Produto
        '
        Me.txt_OBS_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS_Produto.Location = New System.Drawing.Point(140, 368)
        Me.txt_OBS_Produto.MaxLength = 1500
        Me.txt_OBS_Produto.Multiline = True
        Me.txt_OBS_Produto.Name = "txt_OBS_Produto"
        Me.txt_OBS_Produto.Size = New System.Drawing.Size(481, 46)
        Me.txt_OBS_Produto.TabIndex = 32
        Me.txt_OBS_Produto.Tag = "tag_Observacao_Item"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(52, 372)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(70, 13)
        Me.Label44.TabIndex = 252
        Me.Label44.Tag = "tag_Observacao_Item"
        Me.Label44.Text = "Observações"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(273, 184)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(63, 13)
        Me.Label46.TabIndex = 251
        Me.Label46.Tag = "tag_AliquotaIPI"
        Me.Label46.Text = "Aliquota IPI"
        '
        'txt_AliquotaIPI
        '
        Me.txt_AliquotaIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaIPI.Location = New System.Drawing.Point(345, 180)
        Me.txt_AliquotaIPI.Name = "txt_AliquotaIPI"
        Me.txt_AliquotaIPI.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaIPI.TabIndex = 14
        Me.txt_AliquotaIPI.Tag = "tag_AliquotaIPI"
        Me.txt_AliquotaIPI.Text = "0,00"
        Me.txt_AliquotaIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(467, 209)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(63, 13)
        Me.Label47.TabIndex = 250
        Me.Label47.Tag = "tag_PrReducao"
        Me.Label47.Text = "% Redução"
        '
        'txt_PrReducao
        '
        Me.txt_PrReducao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrReducao.Location = New System.Drawing.Point(543, 205)
        Me.txt_PrReducao.Name = "txt_PrReducao"
        Me.txt_PrReducao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrReducao.TabIndex = 15
        Me.txt_PrReducao.Tag = "tag_PrReducao"
        Me.txt_PrReducao.Text = "0,00"
        Me.txt_PrReducao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Aliquota_ICMS
        '
        Me.txt_Aliquota_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_ICMS.Location = New System.Drawing.Point(140, 175)
        Me.txt_Aliquota_ICMS.Name = "txt_Aliquota_ICMS"
        Me.txt_Aliquota_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_ICMS.TabIndex = 13
        Me.txt_Aliquota_ICMS.Tag = "tag_Aliquota_ICMS"
        Me.txt_Aliquota_ICMS.Text = "0,00"
        Me.txt_Aliquota_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_Aliquota_ICMS
        '
        Me.lab_Aliquota_ICMS.AutoSize = True
        Me.lab_Aliquota_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Aliquota_ICMS.Location = New System.Drawing.Point(48, 179)
        Me.lab_Aliquota_ICMS.Name = "lab_Aliquota_ICMS"
        Me.lab_Aliquota_ICMS.Size = New System.Drawing.Size(74, 13)
        Me.lab_Aliquota_ICMS.TabIndex = 249
        Me.lab_Aliquota_ICMS.Tag = "tag_Aliquota_ICMS"
        Me.lab_Aliquota_ICMS.Text = "Alíquota ICMS"
        '
        'txt_DtEntrega_Produto
        '
        Me.txt_DtEntrega_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEntrega_Produto.Location = New System.Drawing.Point(140, 272)
        Me.txt_DtEntrega_Produto.Name = "txt_DtEntrega_Produto"
        Me.txt_DtEntrega_Produto.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEntrega_Produto.TabIndex = 24
        Me.txt_DtEntrega_Produto.Tag = "tag_DtEntrega_Produto"
        Me.txt_DtEntrega_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(51, 276)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(71, 13)
        Me.Label48.TabIndex = 248
        Me.Label48.Tag = "tag_DtEntrega_Produto"
        Me.Label48.Text = "Data Entrega"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(277, 257)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(59, 13)
        Me.Label49.TabIndex = 244
        Me.Label49.Tag = "tag_Peso_Bruto"
        Me.Label49.Text = "Peso Bruto"
        '
        'txt_Peso_Bruto
        '
        Me.txt_Peso_Bruto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Peso_Bruto.Location = New System.Drawing.Point(345, 253)
        Me.txt_Peso_Bruto.Name = "txt_Peso_Bruto"
        Me.txt_Peso_Bruto.Size = New System.Drawing.Size(86, 21)
        Me.txt_Peso_Bruto.TabIndex = 23
        Me.txt_Peso_Bruto.Tag = "tag_Peso_Bruto"
        Me.txt_Peso_Bruto.Text = "0,00"
        Me.txt_Peso_Bruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(270, 233)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(66, 13)
        Me.Label50.TabIndex = 247
        Me.Label50.Tag = "tag_PrDesconto_Produto"
        Me.Label50.Text = "% Desconto"
        '
        'txt_PrDesconto_Produto
        '
        Me.txt_PrDesconto_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto_Produto.Location = New System.Drawing.Point(345, 229)
        Me.txt_PrDesconto_Produto.Name = "txt_PrDesconto_Produto"
        Me.txt_PrDesconto_Produto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDesconto_Produto.TabIndex = 20
        Me.txt_PrDesconto_Produto.Tag = "tag_PrDesconto_Produto"
        Me.txt_PrDesconto_Produto.Text = "0,00"
        Me.txt_PrDesconto_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(43, 228)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(79, 13)
        Me.Label51.TabIndex = 246
        Me.Label51.Tag = "tag_VlDesconto_Produto"
        Me.Label51.Text = "Valor Desconto"
        '
        'txt_VlDesconto_Produto
        '
        Me.txt_VlDesconto_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto_Produto.Location = New System.Drawing.Point(140, 224)
        Me.txt_VlDesconto_Produto.Name = "txt_VlDesconto_Produto"
        Me.txt_VlDesconto_Produto.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDesconto_Produto.TabIndex = 19
        Me.txt_VlDesconto_Produto.Tag = "tag_VlDesconto_Produto"
        Me.txt_VlDesconto_Produto.Text = "0,00"
        Me.txt_VlDesconto_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_PrComissao
        '
        Me.txt_PrComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrComissao.Location = New System.Drawing.Point(543, 253)
        Me.txt_PrComissao.Name = "txt_PrComissao"
        Me.txt_PrComissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrComissao.TabIndex = 21
        Me.txt_PrComissao.Tag = "tag_PrComissao"
        Me.txt_PrComissao.Text = "0,00"
        Me.txt_PrComissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(464, 257)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(66, 13)
        Me.Label52.TabIndex = 245
        Me.Label52.Tag = "tag_PrComissao"
        Me.Label52.Text = "% Comissão"
        '
        'lbl_Lote
        '
        Me.lbl_Lote.AutoSize = True
        Me.lbl_Lote.Enabled = False
        Me.lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lote.Location = New System.Drawing.Point(226, 300)
        Me.lbl_Lote.Name = "lbl_Lote"
        Me.lbl_Lote.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Lote.TabIndex = 239
        Me.lbl_Lote.Text = "LOTE"
        '
        'btn_Lote
        '
        Me.btn_Lote.Enabled = False
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(200, 295)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 27
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Tag = "tag_Lote"
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'txt_Lote
        '
        Me.txt_Lote.Enabled = False
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(140, 296)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 26
        Me.txt_Lote.Tag = "tag_Lote"
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Tipo_Embalagem
        '
        Me.lbl_Tipo_Embalagem.AutoSize = True
        Me.lbl_Tipo_Embalagem.Enabled = False
        Me.lbl_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Embalagem.Location = New System.Drawing.Point(227, 107)
        Me.lbl_Tipo_Embalagem.Name = "lbl_Tipo_Embalagem"
        Me.lbl_Tipo_Embalagem.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Tipo_Embalagem.TabIndex = 207
        Me.lbl_Tipo_Embalagem.Text = "TIPO EMBALAGEM"
        '
        'btn_Tipo_Embalagem
        '
        Me.btn_Tipo_Embalagem.Enabled = False
        Me.btn_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Embalagem.Location = New System.Drawing.Point(200, 102)
        Me.btn_Tipo_Embalagem.Name = "btn_Tipo_Embalagem"
        Me.btn_Tipo_Embalagem.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Embalagem.TabIndex = 6
        Me.btn_Tipo_Embalagem.TabStop = False
        Me.btn_Tipo_Embalagem.Tag = "tag_Tipo_Embalagem"
        Me.btn_Tipo_Embalagem.Text = "..."
        Me.btn_Tipo_Embalagem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Embalagem.UseVisualStyleBackColor = True
        '
        'txt_Tipo_Embalagem
        '
        Me.txt_Tipo_Embalagem.Enabled = False
        Me.txt_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Embalagem.Location = New System.Drawing.Point(140, 103)
        Me.txt_Tipo_Embalagem.Name = "txt_Tipo_Embalagem"
        Me.txt_Tipo_Embalagem.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Embalagem.TabIndex = 5
        Me.txt_Tipo_Embalagem.Tag = "tag_Tipo_Embalagem"
        Me.txt_Tipo_Embalagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(204, 35)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 2
        Me.lbl_ID.Text = "00000"
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(140, 31)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 0
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(87, 35)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(35, 13)
        Me.Label31.TabIndex = 194
        Me.Label31.Text = "Item"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(140, 55)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 1
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(200, 54)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 2
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lbl_Produto
        '
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(227, 59)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(385, 13)
        Me.lbl_Produto.TabIndex = 195
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(140, 127)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 7
        Me.txt_NrQuantidade.Text = "0,00"
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(50, 131)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(72, 13)
        Me.Label32.TabIndex = 196
        Me.Label32.Text = "Quantidade"
        '
        'txt_VlUnitario
        '
        Me.txt_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario.Location = New System.Drawing.Point(543, 156)
        Me.txt_VlUnitario.Name = "txt_VlUnitario"
        Me.txt_VlUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario.TabIndex = 9
        Me.txt_VlUnitario.Text = "0,00"
        Me.txt_VlUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(462, 160)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(68, 13)
        Me.Label36.TabIndex = 197
        Me.Label36.Text = "Vl. Unitário"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(39, 155)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(83, 13)
        Me.Label40.TabIndex = 198
        Me.Label40.Text = "Vl. Total Item"
        '
        'ed_VlTotal
        '
        Me.ed_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal.Location = New System.Drawing.Point(140, 151)
        Me.ed_VlTotal.Name = "ed_VlTotal"
        Me.ed_VlTotal.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal.TabIndex = 10
        Me.ed_VlTotal.Text = "0,00"
        Me.ed_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_Unidade
        '
        Me.lbl_Unidade.AutoSize = True
        Me.lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade.Location = New System.Drawing.Point(316, 58)
        Me.lbl_Unidade.Name = "lbl_Unidade"
        Me.lbl_Unidade.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Unidade.TabIndex = 199
        Me.lbl_Unidade.Text = "UNIDADE"
        Me.lbl_Unidade.Visible = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(78, 105)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(44, 13)
        Me.Label56.TabIndex = 244
        Me.Label56.Text = "Status"
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_ITEM_REAL, Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_UNITARIO_LIQUIDO, Me.VL_UNITARIO_MOEDA, Me.VL_TOTAL, Me.VL_TOTAL_LIQUIDO, Me.VL_TOTAL_MOEDA, Me.VL_BASE_IMPOSTO_SELETIVO, Me.VL_IMPOSTO_SELETIVO, Me.AL_IMPOSTO_SELETIVO, Me.VL_BASE_CBS, Me.VL_CBS, Me.AL_CBS, Me.AL_REDUCAO_CBS, Me.AL_EFETIVA_CBS, Me.VL_IBS_ESTADUAL, Me.AL_IBS_ESTADUAL, Me.AL_REDUCAO_IBS_ESTADUAL, Me.VL_BASE_IBS_ESTADUAL, Me.AL_EFETIVA_IBS_ESTADUAL, Me.VL_IBS_MUNICIPAL, Me.AL_IBS_MUNICIPAL, Me.AL_REDUCAO_IBS_MUNICIPAL, Me.VL_BASE_IBS_MUNICIPAL, Me.AL_EFETIVA_IBS_MUNICIPAL, Me.CD_CST_IBS_CBS, Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, Me.DS_LOGIN_AUTORIZOU_DESCONTO, Me.BTN_EXCLUIR_PRODUTO, Me.CD_ID, Me.CD_LOTE, Me.CD_ALMOXARIFADO})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 563)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 20
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1444, 162)
        Me.dgv_Detalhamento.TabIndex = 4
        '
        'CD_ITEM
        '
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        Me.CD_ITEM.HeaderText = ""
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 19
        '
        'CD_ITEM_REAL
        '
        Me.CD_ITEM_REAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_REAL.DataPropertyName = "CD_ITEM_REAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_REAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM_REAL.FillWeight = 47.70442!
        Me.CD_ITEM_REAL.HeaderText = "Item"
        Me.CD_ITEM_REAL.Name = "CD_ITEM_REAL"
        Me.CD_ITEM_REAL.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 40
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identific."
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Width = 115
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        '
        'VL_UNITARIO_LIQUIDO
        '
        Me.VL_UNITARIO_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_LIQUIDO.DataPropertyName = "VL_UNITARIO_LIQUIDO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_UNITARIO_LIQUIDO.HeaderText = "Vl. Unit. Liquido"
        Me.VL_UNITARIO_LIQUIDO.Name = "VL_UNITARIO_LIQUIDO"
        Me.VL_UNITARIO_LIQUIDO.ReadOnly = True
        '
        'VL_UNITARIO_MOEDA
        '
        Me.VL_UNITARIO_MOEDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_MOEDA.DataPropertyName = "VL_UNITARIO_MOEDA"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_MOEDA.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_UNITARIO_MOEDA.HeaderText = "Vl. Unitário Moeda"
        Me.VL_UNITARIO_MOEDA.Name = "VL_UNITARIO_MOEDA"
        Me.VL_UNITARIO_MOEDA.Width = 150
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        '
        'VL_TOTAL_LIQUIDO
        '
        Me.VL_TOTAL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_LIQUIDO.DataPropertyName = "VL_TOTAL_LIQUIDO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_TOTAL_LIQUIDO.HeaderText = "Vl. Total Liq."
        Me.VL_TOTAL_LIQUIDO.Name = "VL_TOTAL_LIQUIDO"
        Me.VL_TOTAL_LIQUIDO.ReadOnly = True
        '
        'VL_TOTAL_MOEDA
        '
        Me.VL_TOTAL_MOEDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_MOEDA.DataPropertyName = "VL_TOTAL_MOEDA"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_MOEDA.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_TOTAL_MOEDA.HeaderText = "Vl. Total Moeda"
        Me.VL_TOTAL_MOEDA.Name = "VL_TOTAL_MOEDA"
        Me.VL_TOTAL_MOEDA.Width = 150
        '
        'VL_BASE_IMPOSTO_SELETIVO
        '
        Me.VL_BASE_IMPOSTO_SELETIVO.DataPropertyName = "VL_BASE_IMPOSTO_SELETIVO"
        Me.VL_BASE_IMPOSTO_SELETIVO.HeaderText = "Vl. Base Imp. Seletivo"
        Me.VL_BASE_IMPOSTO_SELETIVO.Name = "VL_BASE_IMPOSTO_SELETIVO"
        Me.VL_BASE_IMPOSTO_SELETIVO.Width = 136
        '
        'VL_IMPOSTO_SELETIVO
        '
        Me.VL_IMPOSTO_SELETIVO.DataPropertyName = "VL_IMPOSTO_SELETIVO"
        Me.VL_IMPOSTO_SELETIVO.HeaderText = "Vl. Imposto Seletivo"
        Me.VL_IMPOSTO_SELETIVO.Name = "VL_IMPOSTO_SELETIVO"
        Me.VL_IMPOSTO_SELETIVO.Width = 127
        '
        'AL_IMPOSTO_SELETIVO
        '
        Me.AL_IMPOSTO_SELETIVO.DataPropertyName = "AL_IMPOSTO_SELETIVO"
        Me.AL_IMPOSTO_SELETIVO.HeaderText = "AL. Imposto Seletivo"
        Me.AL_IMPOSTO_SELETIVO.Name = "AL_IMPOSTO_SELETIVO"
        Me.AL_IMPOSTO_SELETIVO.Width = 131
        '
        'VL_BASE_CBS
        '
        Me.VL_BASE_CBS.DataPropertyName = "VL_BASE_CBS"
        Me.VL_BASE_CBS.HeaderText = "Vl. Base CBS"
        Me.VL_BASE_CBS.Name = "VL_BASE_CBS"
        Me.VL_BASE_CBS.Width = 92
        '
        'VL_CBS
        '
        Me.VL_CBS.DataPropertyName = "VL_CBS"
        Me.VL_CBS.HeaderText = "Vl. CBS"
        Me.VL_CBS.Name = "VL_CBS"
        Me.VL_CBS.Width = 66
        '
        'AL_CBS
        '
        Me.AL_CBS.DataPropertyName = "AL_CBS"
        Me.AL_CBS.HeaderText = "AL. CBS"
        Me.AL_CBS.Name = "AL_CBS"
        Me.AL_CBS.Width = 70
        '
        'AL_REDUCAO_CBS
        '
        Me.AL_REDUCAO_CBS.DataPropertyName = "AL_REDUCAO_CBS"
        Me.AL_REDUCAO_CBS.HeaderText = "AL. Red. CBS"
        Me.AL_REDUCAO_CBS.Name = "AL_REDUCAO_CBS"
        Me.AL_REDUCAO_CBS.Width = 96
        '
        'AL_EFETIVA_CBS
        '
        Me.AL_EFETIVA_CBS.DataPropertyName = "AL_EFETIVA_CBS"
        Me.AL_EFETIVA_CBS.HeaderText = "AL. Efetiva CBS"
        Me.AL_EFETIVA_CBS.Name = "AL_EFETIVA_CBS"
        Me.AL_EFETIVA_CBS.Width = 107
        '
        'VL_IBS_ESTADUAL
        '
        Me.VL_IBS_ESTADUAL.DataPropertyName = "VL_IBS_ESTADUAL"
        Me.VL_IBS_ESTADUAL.HeaderText = "Vl. IBS Estadual"
        Me.VL_IBS_ESTADUAL.Name = "VL_IBS_ESTADUAL"
        Me.VL_IBS_ESTADUAL.Width = 107
        '
        'AL_IBS_ESTADUAL
        '
        Me.AL_IBS_ESTADUAL.DataPropertyName = "AL_IBS_ESTADUAL"
        Me.AL_IBS_ESTADUAL.HeaderText = "AL. IBS Estadual"
        Me.AL_IBS_ESTADUAL.Name = "AL_IBS_ESTADUAL"
        Me.AL_IBS_ESTADUAL.Width = 111
        '
        'AL_REDUCAO_IBS_ESTADUAL
        '
        Me.AL_REDUCAO_IBS_ESTADUAL.DataPropertyName = "AL_REDUCAO_IBS_ESTADUAL"
        Me.AL_REDUCAO_IBS_ESTADUAL.HeaderText = "AL. Red. IBS Estadual"
        Me.AL_REDUCAO_IBS_ESTADUAL.Name = "AL_REDUCAO_IBS_ESTADUAL"
        Me.AL_REDUCAO_IBS_ESTADUAL.Width = 137
        '
        'VL_BASE_IBS_ESTADUAL
        '
        Me.VL_BASE_IBS_ESTADUAL.DataPropertyName = "VL_BASE_IBS_ESTADUAL"
        Me.VL_BASE_IBS_ESTADUAL.HeaderText = "Vl. Base IBS Estadual"
        Me.VL_BASE_IBS_ESTADUAL.Name = "VL_BASE_IBS_ESTADUAL"
        Me.VL_BASE_IBS_ESTADUAL.Width = 133
        '
        'AL_EFETIVA_IBS_ESTADUAL
        '
        Me.AL_EFETIVA_IBS_ESTADUAL.DataPropertyName = "AL_EFETIVA_IBS_ESTADUAL"
        Me.AL_EFETIVA_IBS_ESTADUAL.HeaderText = "AL. Efetiva IBS Estadual"
        Me.AL_EFETIVA_IBS_ESTADUAL.Name = "AL_EFETIVA_IBS_ESTADUAL"
        Me.AL_EFETIVA_IBS_ESTADUAL.Width = 148
        '
        'VL_IBS_MUNICIPAL
        '
        Me.VL_IBS_MUNICIPAL.DataPropertyName = "VL_IBS_MUNICIPAL"
        Me.VL_IBS_MUNICIPAL.HeaderText = "Vl. IBS Municipal"
        Me.VL_IBS_MUNICIPAL.Name = "VL_IBS_MUNICIPAL"
        Me.VL_IBS_MUNICIPAL.Width = 109
        '
        'AL_IBS_MUNICIPAL
        '
        Me.AL_IBS_MUNICIPAL.DataPropertyName = "AL_IBS_MUNICIPAL"
        Me.AL_IBS_MUNICIPAL.HeaderText = "AL. IBS Municipal"
        Me.AL_IBS_MUNICIPAL.Name = "AL_IBS_MUNICIPAL"
        Me.AL_IBS_MUNICIPAL.Width = 113
        '
        'AL_REDUCAO_IBS_MUNICIPAL
        '
        Me.AL_REDUCAO_IBS_MUNICIPAL.DataPropertyName = "AL_REDUCAO_IBS_MUNICIPAL"
        Me.AL_REDUCAO_IBS_MUNICIPAL.HeaderText = "AL. Red. IBS Municipal"
        Me.AL_REDUCAO_IBS_MUNICIPAL.Name = "AL_REDUCAO_IBS_MUNICIPAL"
        Me.AL_REDUCAO_IBS_MUNICIPAL.Width = 139
        '
        'VL_BASE_IBS_MUNICIPAL
        '
        Me.VL_BASE_IBS_MUNICIPAL.DataPropertyName = "VL_BASE_IBS_MUNICIPAL"
        Me.VL_BASE_IBS_MUNICIPAL.HeaderText = "Vl. Base IBS Municipal"
        Me.VL_BASE_IBS_MUNICIPAL.Name = "VL_BASE_IBS_MUNICIPAL"
        Me.VL_BASE_IBS_MUNICIPAL.Width = 135
        '
        'AL_EFETIVA_IBS_MUNICIPAL
        '
        Me.AL_EFETIVA_IBS_MUNICIPAL.DataPropertyName = "AL_EFETIVA_IBS_MUNICIPAL"
        Me.AL_EFETIVA_IBS_MUNICIPAL.HeaderText = "AL. Efetiva IBS Municipal"
        Me.AL_EFETIVA_IBS_MUNICIPAL.Name = "AL_EFETIVA_IBS_MUNICIPAL"
        Me.AL_EFETIVA_IBS_MUNICIPAL.Width = 150
        '
        'CD_CST_IBS_CBS
        '
        Me.CD_CST_IBS_CBS.DataPropertyName = "CD_CST_IBS_CBS"
        Me.CD_CST_IBS_CBS.HeaderText = "Cód. CST IBS CBS"
        Me.CD_CST_IBS_CBS.Name = "CD_CST_IBS_CBS"
        Me.CD_CST_IBS_CBS.Width = 118
        '
        'CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS
        '
        Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.DataPropertyName = "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS"
        Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.HeaderText = "Cód. Classificação Trib. IBS CBS"
        Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.Name = "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS"
        Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.Width = 185
        '
        'DS_LOGIN_AUTORIZOU_DESCONTO
        '
        Me.DS_LOGIN_AUTORIZOU_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOGIN_AUTORIZOU_DESCONTO.DataPropertyName = "DS_LOGIN_AUTORIZOU_DESCONTO"
        Me.DS_LOGIN_AUTORIZOU_DESCONTO.HeaderText = "Usuário Aut"
        Me.DS_LOGIN_AUTORIZOU_DESCONTO.Name = "DS_LOGIN_AUTORIZOU_DESCONTO"
        Me.DS_LOGIN_AUTORIZOU_DESCONTO.ReadOnly = True
        '
        'BTN_EXCLUIR_PRODUTO
        '
        Me.BTN_EXCLUIR_PRODUTO.DataPropertyName = "X_EXCLUIR_PRODUTO"
        Me.BTN_EXCLUIR_PRODUTO.HeaderText = "                               "
        Me.BTN_EXCLUIR_PRODUTO.Name = "BTN_EXCLUIR_PRODUTO"
        Me.BTN_EXCLUIR_PRODUTO.Width = 106
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 43
        '
        'CD_LOTE
        '
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        Me.CD_LOTE.HeaderText = "Lote"
        Me.CD_LOTE.Name = "CD_LOTE"
        Me.CD_LOTE.Visible = False
        Me.CD_LOTE.Width = 53
        '
        'CD_ALMOXARIFADO
        '
        Me.CD_ALMOXARIFADO.DataPropertyName = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.HeaderText = "Almoxarifado"
        Me.CD_ALMOXARIFADO.Name = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.Visible = False
        Me.CD_ALMOXARIFADO.Width = 95
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Produtos)
        Me.tab_Principal.Controls.Add(Me.tab_Fechamento)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Location = New System.Drawing.Point(0, 150)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1444, 413)
        Me.tab_Principal.TabIndex = 2
        '
        'tab_Produtos
        '
        Me.tab_Produtos.AutoScroll = True
        Me.tab_Produtos.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tab_Produtos.Controls.Add(Me.lbl_valorUnitarioSt)
        Me.tab_Produtos.Controls.Add(Me.txt_ValorUnitarioSt)
        Me.tab_Produtos.Controls.Add(Me.Label17)
        Me.tab_Produtos.Controls.Add(Me.lbl_Desconto_especial)
        Me.tab_Produtos.Controls.Add(Me.lkb_Tipo_Embalagem)
        Me.tab_Produtos.Controls.Add(Me.lkb_Entidade_Venda_Ordem)
        Me.tab_Produtos.Controls.Add(Me.lkb_Almoxarifado)
        Me.tab_Produtos.Controls.Add(Me.lkb_Lote)
        Me.tab_Produtos.Controls.Add(Me.lkb_Produto)
        Me.tab_Produtos.Controls.Add(Me.lbl_Estoque)
        Me.tab_Produtos.Controls.Add(Me.txt_PrReducaoST)
        Me.tab_Produtos.Controls.Add(Me.Label60)
        Me.tab_Produtos.Controls.Add(Me.ed_PrMargem_ST)
        Me.tab_Produtos.Controls.Add(Me.Label59)
        Me.tab_Produtos.Controls.Add(Me.ed_AliquotaICMS_ST)
        Me.tab_Produtos.Controls.Add(Me.Label58)
        Me.tab_Produtos.Controls.Add(Me.txt_Almoxarifado)
        Me.tab_Produtos.Controls.Add(Me.btn_Almoxarifado)
        Me.tab_Produtos.Controls.Add(Me.lbl_Almoxarifado)
        Me.tab_Produtos.Controls.Add(Me.lbl_Tabela_Preco)
        Me.tab_Produtos.Controls.Add(Me.Label6)
        Me.tab_Produtos.Controls.Add(Me.ed_VlTotal_Com_IPI)
        Me.tab_Produtos.Controls.Add(Me.lab_VlTotal_Moeda)
        Me.tab_Produtos.Controls.Add(Me.ed_VlTotal_Moeda)
        Me.tab_Produtos.Controls.Add(Me.txt_VlUnitario_Moeda)
        Me.tab_Produtos.Controls.Add(Me.label_VlUnitario_Moeda)
        Me.tab_Produtos.Controls.Add(Me.lbl_VlGerencial)
        Me.tab_Produtos.Controls.Add(Me.tab_Detalhes)
        Me.tab_Produtos.Controls.Add(Me.txt_Motivo_VlUnitario)
        Me.tab_Produtos.Controls.Add(Me.txt_OBS_Produto)
        Me.tab_Produtos.Controls.Add(Me.lbl_Unidade)
        Me.tab_Produtos.Controls.Add(Me.lab_Motivo_VlUnitario)
        Me.tab_Produtos.Controls.Add(Me.ed_VlTotal_Liquido_Item)
        Me.tab_Produtos.Controls.Add(Me.ed_VlTotal)
        Me.tab_Produtos.Controls.Add(Me.Label24)
        Me.tab_Produtos.Controls.Add(Me.lkb_CME)
        Me.tab_Produtos.Controls.Add(Me.Label40)
        Me.tab_Produtos.Controls.Add(Me.txt_CME)
        Me.tab_Produtos.Controls.Add(Me.Label36)
        Me.tab_Produtos.Controls.Add(Me.btn_CME)
        Me.tab_Produtos.Controls.Add(Me.txt_VlUnitario)
        Me.tab_Produtos.Controls.Add(Me.lbl_CME)
        Me.tab_Produtos.Controls.Add(Me.Label32)
        Me.tab_Produtos.Controls.Add(Me.txt_NrQuantidade)
        Me.tab_Produtos.Controls.Add(Me.lbl_Entidade_Venda_Ordem)
        Me.tab_Produtos.Controls.Add(Me.lbl_Produto)
        Me.tab_Produtos.Controls.Add(Me.btn_Entidade_Venda_Ordem)
        Me.tab_Produtos.Controls.Add(Me.btn_Produto)
        Me.tab_Produtos.Controls.Add(Me.txt_Entidade_Venda_Ordem)
        Me.tab_Produtos.Controls.Add(Me.txt_Produto)
        Me.tab_Produtos.Controls.Add(Me.Label43)
        Me.tab_Produtos.Controls.Add(Me.Label31)
        Me.tab_Produtos.Controls.Add(Me.txt_Peso_Liquido)
        Me.tab_Produtos.Controls.Add(Me.ed_Item)
        Me.tab_Produtos.Controls.Add(Me.lbl_ID)
        Me.tab_Produtos.Controls.Add(Me.Label44)
        Me.tab_Produtos.Controls.Add(Me.Label46)
        Me.tab_Produtos.Controls.Add(Me.txt_Tipo_Embalagem)
        Me.tab_Produtos.Controls.Add(Me.txt_AliquotaIPI)
        Me.tab_Produtos.Controls.Add(Me.btn_Tipo_Embalagem)
        Me.tab_Produtos.Controls.Add(Me.Label47)
        Me.tab_Produtos.Controls.Add(Me.lbl_Tipo_Embalagem)
        Me.tab_Produtos.Controls.Add(Me.txt_PrReducao)
        Me.tab_Produtos.Controls.Add(Me.txt_Aliquota_ICMS)
        Me.tab_Produtos.Controls.Add(Me.txt_Lote)
        Me.tab_Produtos.Controls.Add(Me.lab_Aliquota_ICMS)
        Me.tab_Produtos.Controls.Add(Me.btn_Lote)
        Me.tab_Produtos.Controls.Add(Me.txt_DtEntrega_Produto)
        Me.tab_Produtos.Controls.Add(Me.lbl_Lote)
        Me.tab_Produtos.Controls.Add(Me.Label48)
        Me.tab_Produtos.Controls.Add(Me.Label52)
        Me.tab_Produtos.Controls.Add(Me.Label49)
        Me.tab_Produtos.Controls.Add(Me.txt_PrComissao)
        Me.tab_Produtos.Controls.Add(Me.txt_Peso_Bruto)
        Me.tab_Produtos.Controls.Add(Me.txt_VlDesconto_Produto)
        Me.tab_Produtos.Controls.Add(Me.Label50)
        Me.tab_Produtos.Controls.Add(Me.Label51)
        Me.tab_Produtos.Controls.Add(Me.txt_PrDesconto_Produto)
        Me.tab_Produtos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos.Name = "tab_Produtos"
        Me.tab_Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos.Size = New System.Drawing.Size(1436, 387)
        Me.tab_Produtos.TabIndex = 0
        Me.tab_Produtos.Text = "Lançamento de Itens do Pedido"
        '
        'lbl_valorUnitarioSt
        '
        Me.lbl_valorUnitarioSt.AutoSize = True
        Me.lbl_valorUnitarioSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_valorUnitarioSt.Location = New System.Drawing.Point(635, 136)
        Me.lbl_valorUnitarioSt.Name = "lbl_valorUnitarioSt"
        Me.lbl_valorUnitarioSt.Size = New System.Drawing.Size(244, 13)
        Me.lbl_valorUnitarioSt.TabIndex = 1017
        Me.lbl_valorUnitarioSt.Tag = ""
        Me.lbl_valorUnitarioSt.Text = "Valor Unitário: R$: 0,00 + ICMS ST R$: 0,00"
        '
        'txt_ValorUnitarioSt
        '
        Me.txt_ValorUnitarioSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorUnitarioSt.Location = New System.Drawing.Point(543, 132)
        Me.txt_ValorUnitarioSt.Name = "txt_ValorUnitarioSt"
        Me.txt_ValorUnitarioSt.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorUnitarioSt.TabIndex = 1015
        Me.txt_ValorUnitarioSt.Tag = "tag_valor_unitario_st"
        Me.txt_ValorUnitarioSt.Text = "0,00"
        Me.txt_ValorUnitarioSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_ValorUnitarioSt.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label17.Location = New System.Drawing.Point(434, 136)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 13)
        Me.Label17.TabIndex = 1016
        Me.Label17.Tag = "tag_valor_unitario_st"
        Me.Label17.Text = "Vl. Unitário com ST"
        Me.Label17.Visible = False
        '
        'lbl_Desconto_especial
        '
        Me.lbl_Desconto_especial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Desconto_especial.Location = New System.Drawing.Point(436, 78)
        Me.lbl_Desconto_especial.Name = "lbl_Desconto_especial"
        Me.lbl_Desconto_especial.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Desconto_especial.TabIndex = 1014
        Me.lbl_Desconto_especial.Text = "DESCONTO ESPECIAL"
        Me.lbl_Desconto_especial.Visible = False
        '
        'lkb_Tipo_Embalagem
        '
        Me.lkb_Tipo_Embalagem.AutoSize = True
        Me.lkb_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Tipo_Embalagem.LinkColor = System.Drawing.Color.Black
        Me.lkb_Tipo_Embalagem.Location = New System.Drawing.Point(23, 107)
        Me.lkb_Tipo_Embalagem.Name = "lkb_Tipo_Embalagem"
        Me.lkb_Tipo_Embalagem.Size = New System.Drawing.Size(99, 13)
        Me.lkb_Tipo_Embalagem.TabIndex = 1006
        Me.lkb_Tipo_Embalagem.TabStop = True
        Me.lkb_Tipo_Embalagem.Tag = "tag_Tipo_Embalagem"
        Me.lkb_Tipo_Embalagem.Text = "Tipo de Embalagem"
        '
        'lkb_Entidade_Venda_Ordem
        '
        Me.lkb_Entidade_Venda_Ordem.AutoSize = True
        Me.lkb_Entidade_Venda_Ordem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Entidade_Venda_Ordem.LinkColor = System.Drawing.Color.Black
        Me.lkb_Entidade_Venda_Ordem.Location = New System.Drawing.Point(5, 348)
        Me.lkb_Entidade_Venda_Ordem.Name = "lkb_Entidade_Venda_Ordem"
        Me.lkb_Entidade_Venda_Ordem.Size = New System.Drawing.Size(117, 13)
        Me.lkb_Entidade_Venda_Ordem.TabIndex = 1005
        Me.lkb_Entidade_Venda_Ordem.TabStop = True
        Me.lkb_Entidade_Venda_Ordem.Tag = "tag_Entidade_Venda_Ordem"
        Me.lkb_Entidade_Venda_Ordem.Text = "Entidade Venda Ordem"
        '
        'lkb_Almoxarifado
        '
        Me.lkb_Almoxarifado.AutoSize = True
        Me.lkb_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Almoxarifado.LinkColor = System.Drawing.Color.Black
        Me.lkb_Almoxarifado.Location = New System.Drawing.Point(52, 324)
        Me.lkb_Almoxarifado.Name = "lkb_Almoxarifado"
        Me.lkb_Almoxarifado.Size = New System.Drawing.Size(70, 13)
        Me.lkb_Almoxarifado.TabIndex = 1004
        Me.lkb_Almoxarifado.TabStop = True
        Me.lkb_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.lkb_Almoxarifado.Text = "Almoxarifado"
        '
        'lkb_Lote
        '
        Me.lkb_Lote.AutoSize = True
        Me.lkb_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Lote.LinkColor = System.Drawing.Color.Black
        Me.lkb_Lote.Location = New System.Drawing.Point(94, 300)
        Me.lkb_Lote.Name = "lkb_Lote"
        Me.lkb_Lote.Size = New System.Drawing.Size(28, 13)
        Me.lkb_Lote.TabIndex = 1003
        Me.lkb_Lote.TabStop = True
        Me.lkb_Lote.Tag = "tag_Lote"
        Me.lkb_Lote.Text = "Lote"
        '
        'lkb_Produto
        '
        Me.lkb_Produto.AutoSize = True
        Me.lkb_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Produto.LinkColor = System.Drawing.Color.Black
        Me.lkb_Produto.Location = New System.Drawing.Point(70, 58)
        Me.lkb_Produto.Name = "lkb_Produto"
        Me.lkb_Produto.Size = New System.Drawing.Size(52, 13)
        Me.lkb_Produto.TabIndex = 1002
        Me.lkb_Produto.TabStop = True
        Me.lkb_Produto.Text = "Produto"
        '
        'lbl_Estoque
        '
        Me.lbl_Estoque.AutoSize = True
        Me.lbl_Estoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Estoque.Location = New System.Drawing.Point(287, 35)
        Me.lbl_Estoque.Name = "lbl_Estoque"
        Me.lbl_Estoque.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Estoque.TabIndex = 289
        Me.lbl_Estoque.Text = "ESTOQUE"
        '
        'txt_PrReducaoST
        '
        Me.txt_PrReducaoST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrReducaoST.Location = New System.Drawing.Point(543, 229)
        Me.txt_PrReducaoST.Name = "txt_PrReducaoST"
        Me.txt_PrReducaoST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrReducaoST.TabIndex = 18
        Me.txt_PrReducaoST.Tag = "tag_prreducaost"
        Me.txt_PrReducaoST.Text = "0,00"
        Me.txt_PrReducaoST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(452, 233)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(78, 13)
        Me.Label60.TabIndex = 288
        Me.Label60.Tag = "tag_prreducaost"
        Me.Label60.Text = "% Redução ST"
        '
        'ed_PrMargem_ST
        '
        Me.ed_PrMargem_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_PrMargem_ST.Location = New System.Drawing.Point(345, 205)
        Me.ed_PrMargem_ST.Name = "ed_PrMargem_ST"
        Me.ed_PrMargem_ST.Size = New System.Drawing.Size(86, 21)
        Me.ed_PrMargem_ST.TabIndex = 17
        Me.ed_PrMargem_ST.Tag = "tag_PrMargem_ST"
        Me.ed_PrMargem_ST.Text = "0,00"
        Me.ed_PrMargem_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(231, 209)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(105, 13)
        Me.Label59.TabIndex = 286
        Me.Label59.Tag = "tag_PrMargem_ST"
        Me.Label59.Text = "% Margem ST - MVA"
        '
        'ed_AliquotaICMS_ST
        '
        Me.ed_AliquotaICMS_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_AliquotaICMS_ST.Location = New System.Drawing.Point(140, 200)
        Me.ed_AliquotaICMS_ST.Name = "ed_AliquotaICMS_ST"
        Me.ed_AliquotaICMS_ST.Size = New System.Drawing.Size(86, 21)
        Me.ed_AliquotaICMS_ST.TabIndex = 16
        Me.ed_AliquotaICMS_ST.Tag = "tag_AliquotaICMS_ST"
        Me.ed_AliquotaICMS_ST.Text = "0,00"
        Me.ed_AliquotaICMS_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(33, 204)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(89, 13)
        Me.Label58.TabIndex = 284
        Me.Label58.Tag = "tag_AliquotaICMS_ST"
        Me.Label58.Text = "Alíquota ICMS ST"
        '
        'txt_Almoxarifado
        '
        Me.txt_Almoxarifado.Enabled = False
        Me.txt_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado.Location = New System.Drawing.Point(140, 320)
        Me.txt_Almoxarifado.Name = "txt_Almoxarifado"
        Me.txt_Almoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado.TabIndex = 28
        Me.txt_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.txt_Almoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Almoxarifado
        '
        Me.btn_Almoxarifado.Enabled = False
        Me.btn_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado.Location = New System.Drawing.Point(200, 319)
        Me.btn_Almoxarifado.Name = "btn_Almoxarifado"
        Me.btn_Almoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado.TabIndex = 29
        Me.btn_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.btn_Almoxarifado.Text = "..."
        Me.btn_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado.UseVisualStyleBackColor = True
        '
        'lbl_Almoxarifado
        '
        Me.lbl_Almoxarifado.AutoSize = True
        Me.lbl_Almoxarifado.Enabled = False
        Me.lbl_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Almoxarifado.Location = New System.Drawing.Point(226, 324)
        Me.lbl_Almoxarifado.Name = "lbl_Almoxarifado"
        Me.lbl_Almoxarifado.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Almoxarifado.TabIndex = 282
        Me.lbl_Almoxarifado.Tag = ""
        Me.lbl_Almoxarifado.Text = "ALMOXARIFADO"
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(436, 58)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Tabela_Preco.TabIndex = 256
        Me.lbl_Tabela_Preco.Text = "CODIGO TABELA PRECO"
        Me.lbl_Tabela_Preco.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(443, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 275
        Me.Label6.Text = "Vl. Total Com IPI"
        '
        'ed_VlTotal_Com_IPI
        '
        Me.ed_VlTotal_Com_IPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Com_IPI.Location = New System.Drawing.Point(543, 180)
        Me.ed_VlTotal_Com_IPI.Name = "ed_VlTotal_Com_IPI"
        Me.ed_VlTotal_Com_IPI.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal_Com_IPI.TabIndex = 12
        Me.ed_VlTotal_Com_IPI.Text = "0,00"
        Me.ed_VlTotal_Com_IPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlTotal_Moeda
        '
        Me.lab_VlTotal_Moeda.AutoSize = True
        Me.lab_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlTotal_Moeda.Location = New System.Drawing.Point(230, 160)
        Me.lab_VlTotal_Moeda.Name = "lab_VlTotal_Moeda"
        Me.lab_VlTotal_Moeda.Size = New System.Drawing.Size(106, 13)
        Me.lab_VlTotal_Moeda.TabIndex = 273
        Me.lab_VlTotal_Moeda.Text = "Vl. Total Item Moeda"
        '
        'ed_VlTotal_Moeda
        '
        Me.ed_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Moeda.Location = New System.Drawing.Point(345, 156)
        Me.ed_VlTotal_Moeda.Name = "ed_VlTotal_Moeda"
        Me.ed_VlTotal_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal_Moeda.TabIndex = 11
        Me.ed_VlTotal_Moeda.Text = "0,00"
        Me.ed_VlTotal_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlUnitario_Moeda
        '
        Me.txt_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario_Moeda.Location = New System.Drawing.Point(345, 132)
        Me.txt_VlUnitario_Moeda.Name = "txt_VlUnitario_Moeda"
        Me.txt_VlUnitario_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario_Moeda.TabIndex = 8
        Me.txt_VlUnitario_Moeda.Tag = "tag_VlUnitario_Moeda"
        Me.txt_VlUnitario_Moeda.Text = "0,00"
        Me.txt_VlUnitario_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_VlUnitario_Moeda
        '
        Me.label_VlUnitario_Moeda.AutoSize = True
        Me.label_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_VlUnitario_Moeda.Location = New System.Drawing.Point(242, 136)
        Me.label_VlUnitario_Moeda.Name = "label_VlUnitario_Moeda"
        Me.label_VlUnitario_Moeda.Size = New System.Drawing.Size(94, 13)
        Me.label_VlUnitario_Moeda.TabIndex = 272
        Me.label_VlUnitario_Moeda.Tag = "tag_VlUnitario_Moeda"
        Me.label_VlUnitario_Moeda.Text = "Vl. Unitário Moeda"
        '
        'lbl_VlGerencial
        '
        Me.lbl_VlGerencial.AutoSize = True
        Me.lbl_VlGerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlGerencial.Location = New System.Drawing.Point(140, 11)
        Me.lbl_VlGerencial.Name = "lbl_VlGerencial"
        Me.lbl_VlGerencial.Size = New System.Drawing.Size(187, 13)
        Me.lbl_VlGerencial.TabIndex = 0
        Me.lbl_VlGerencial.Text = "VALOR VENDA DOIS E GERENCIAL"
        '
        'tab_Detalhes
        '
        Me.tab_Detalhes.Controls.Add(Me.tab_UltimosPedidos)
        Me.tab_Detalhes.Controls.Add(Me.tb_ContasReceber)
    End Sub

End Class
