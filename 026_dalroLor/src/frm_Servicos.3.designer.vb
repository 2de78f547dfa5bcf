Partial Class frm_Servicos
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        Me.gb_Reforma_Tributaria.Size = New System.Drawing.Size(1014, 72)
        Me.gb_Reforma_Tributaria.TabIndex = 433
        Me.gb_Reforma_Tributaria.TabStop = False
        Me.gb_Reforma_Tributaria.Tag = "tag_Reforma_Tributaria"
        Me.gb_Reforma_Tributaria.Text = "Reforma Tributária"
        '
        'txt_PrReducao_Compra_Governamental
        '
        Me.txt_PrReducao_Compra_Governamental.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrReducao_Compra_Governamental.Location = New System.Drawing.Point(244, 20)
        Me.txt_PrReducao_Compra_Governamental.Name = "txt_PrReducao_Compra_Governamental"
        Me.txt_PrReducao_Compra_Governamental.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrReducao_Compra_Governamental.TabIndex = 4
        Me.txt_PrReducao_Compra_Governamental.Tag = ""
        Me.txt_PrReducao_Compra_Governamental.Text = "0,00"
        Me.txt_PrReducao_Compra_Governamental.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(45, 23)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(179, 13)
        Me.Label69.TabIndex = 97
        Me.Label69.Tag = ""
        Me.Label69.Text = "% Redução Compra Governamental"
        '
        'txt_PrAliquota_Imposto_Seletivo
        '
        Me.txt_PrAliquota_Imposto_Seletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrAliquota_Imposto_Seletivo.Location = New System.Drawing.Point(244, 43)
        Me.txt_PrAliquota_Imposto_Seletivo.Name = "txt_PrAliquota_Imposto_Seletivo"
        Me.txt_PrAliquota_Imposto_Seletivo.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrAliquota_Imposto_Seletivo.TabIndex = 5
        Me.txt_PrAliquota_Imposto_Seletivo.Tag = ""
        Me.txt_PrAliquota_Imposto_Seletivo.Text = "0,00"
        Me.txt_PrAliquota_Imposto_Seletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label142.Location = New System.Drawing.Point(81, 46)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(143, 13)
        Me.Label142.TabIndex = 95
        Me.Label142.Tag = ""
        Me.Label142.Text = "% Alíquota Imposto Seletivo"
        '
        'Panel58
        '
        Me.Panel58.Controls.Add(Me.gb_Tributos_NF)
        Me.Panel58.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel58.Location = New System.Drawing.Point(0, 1947)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(1242, 91)
        Me.Panel58.TabIndex = 528
        Me.Panel58.Tag = "tag_Lei_Transparencia"
        '
        'gb_Tributos_NF
        '
        Me.gb_Tributos_NF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Tributos_NF.Controls.Add(Me.txt_NrAliquota_Tributo_NF)
        Me.gb_Tributos_NF.Controls.Add(Me.Label109)
        Me.gb_Tributos_NF.Controls.Add(Me.txt_NrAliquota_Tributo_NF_Importacao)
        Me.gb_Tributos_NF.Controls.Add(Me.Label110)
        Me.gb_Tributos_NF.Location = New System.Drawing.Point(22, 6)
        Me.gb_Tributos_NF.Name = "gb_Tributos_NF"
        Me.gb_Tributos_NF.Size = New System.Drawing.Size(1014, 79)
        Me.gb_Tributos_NF.TabIndex = 100
        Me.gb_Tributos_NF.TabStop = False
        Me.gb_Tributos_NF.Text = " Alíquotas Tributos Lei da Transparência / Forma de Cálculo Própria "
        '
        'txt_NrAliquota_Tributo_NF
        '
        Me.txt_NrAliquota_Tributo_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAliquota_Tributo_NF.Location = New System.Drawing.Point(244, 24)
        Me.txt_NrAliquota_Tributo_NF.Name = "txt_NrAliquota_Tributo_NF"
        Me.txt_NrAliquota_Tributo_NF.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAliquota_Tributo_NF.TabIndex = 0
        Me.txt_NrAliquota_Tributo_NF.Tag = "tag_NrAliquota_Tributo_NF"
        Me.txt_NrAliquota_Tributo_NF.Text = "0,00"
        Me.txt_NrAliquota_Tributo_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(88, 28)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(136, 13)
        Me.Label109.TabIndex = 90
        Me.Label109.Tag = "tag_NrAliquota_Tributo_NF"
        Me.Label109.Text = "Alíquota Tributo NF/Cupom"
        '
        'txt_NrAliquota_Tributo_NF_Importacao
        '
        Me.txt_NrAliquota_Tributo_NF_Importacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAliquota_Tributo_NF_Importacao.Location = New System.Drawing.Point(244, 48)
        Me.txt_NrAliquota_Tributo_NF_Importacao.Name = "txt_NrAliquota_Tributo_NF_Importacao"
        Me.txt_NrAliquota_Tributo_NF_Importacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAliquota_Tributo_NF_Importacao.TabIndex = 1
        Me.txt_NrAliquota_Tributo_NF_Importacao.Tag = "tag_NrAliquota_Tributo_NF_Importacao"
        Me.txt_NrAliquota_Tributo_NF_Importacao.Text = "0,00"
        Me.txt_NrAliquota_Tributo_NF_Importacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.Location = New System.Drawing.Point(83, 52)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(141, 13)
        Me.Label110.TabIndex = 91
        Me.Label110.Tag = "tag_NrAliquota_Tributo_NF_Importacao"
        Me.Label110.Text = "Alíquota Tributo Importação"
        '
        'Panel57
        '
        Me.Panel57.Controls.Add(Me.gb_Dacon)
        Me.Panel57.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel57.Location = New System.Drawing.Point(0, 1656)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(1242, 291)
        Me.Panel57.TabIndex = 527
        Me.Panel57.Tag = "tag_Informacoes_DACON"
        '
        'Panel71
        '
        Me.Panel71.Controls.Add(Me.Label72)
        Me.Panel71.Controls.Add(Me.cmbTipoObjeto)
        Me.Panel71.Controls.Add(Me.Label71)
        Me.Panel71.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel71.Location = New System.Drawing.Point(0, 1632)
        Me.Panel71.Name = "Panel71"
        Me.Panel71.Size = New System.Drawing.Size(1242, 24)
        Me.Panel71.TabIndex = 533
        Me.Panel71.Tag = "tag_TipoMovimentacaoBens"
        '
        'Panel70
        '
        Me.Panel70.Controls.Add(Me.cmbCategoriaServico)
        Me.Panel70.Controls.Add(Me.Label70)
        Me.Panel70.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel70.Location = New System.Drawing.Point(0, 1608)
        Me.Panel70.Name = "Panel70"
        Me.Panel70.Size = New System.Drawing.Size(1242, 24)
        Me.Panel70.TabIndex = 533
        Me.Panel70.Tag = "tag_TipoMovimentacaoBens"
        '
        'Panel69
        '
        Me.Panel69.Controls.Add(Me.cmbTipoMovimentacaoBens)
        Me.Panel69.Controls.Add(Me.Label173)
        Me.Panel69.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel69.Location = New System.Drawing.Point(0, 1584)
        Me.Panel69.Name = "Panel69"
        Me.Panel69.Size = New System.Drawing.Size(1242, 24)
        Me.Panel69.TabIndex = 533
        Me.Panel69.Tag = "tag_TipoMovimentacaoBens"
        '
        'cmbTipoMovimentacaoBens
        '
        Me.cmbTipoMovimentacaoBens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoMovimentacaoBens.FormattingEnabled = True
        Me.cmbTipoMovimentacaoBens.Items.AddRange(New Object() {"", "1 - Não", "2 - Vinculada - Declaração de Importação", "3 - Vinculada - Declaração de Exportação"})
        Me.cmbTipoMovimentacaoBens.Location = New System.Drawing.Point(267, 2)
        Me.cmbTipoMovimentacaoBens.Name = "cmbTipoMovimentacaoBens"
        Me.cmbTipoMovimentacaoBens.Size = New System.Drawing.Size(211, 21)
        Me.cmbTipoMovimentacaoBens.TabIndex = 189
        Me.cmbTipoMovimentacaoBens.Tag = "tag_TipoMovimentacaoBens"
        '
        'Label173
        '
        Me.Label173.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label173.Location = New System.Drawing.Point(11, 6)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(235, 13)
        Me.Label173.TabIndex = 190
        Me.Label173.Tag = "tag_TipoMovimentacaoBens"
        Me.Label173.Text = "Tipo Movimentação Bens"
        Me.Label173.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel63
        '
        Me.Panel63.Controls.Add(Me.txt_Regra_Valor_CSLL_Retido)
        Me.Panel63.Controls.Add(Me.btn_Regra_Valor_CSLL_Retido)
        Me.Panel63.Controls.Add(Me.Label12)
        Me.Panel63.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel63.Location = New System.Drawing.Point(0, 1560)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(1242, 24)
        Me.Panel63.TabIndex = 533
        Me.Panel63.Tag = "tag_Regra_Valor_CSLL_Retido"
        '
        'txt_Regra_Valor_CSLL_Retido
        '
        Me.txt_Regra_Valor_CSLL_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_CSLL_Retido.Location = New System.Drawing.Point(267, 3)
        Me.txt_Regra_Valor_CSLL_Retido.MaxLength = 150
        Me.txt_Regra_Valor_CSLL_Retido.Name = "txt_Regra_Valor_CSLL_Retido"
        Me.txt_Regra_Valor_CSLL_Retido.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_CSLL_Retido.TabIndex = 97
        Me.txt_Regra_Valor_CSLL_Retido.Tag = "tag_Regra_Valor_CSLL_Retido"
        '
        'btn_Regra_Valor_CSLL_Retido
        '
        Me.btn_Regra_Valor_CSLL_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_CSLL_Retido.Location = New System.Drawing.Point(892, 2)
        Me.btn_Regra_Valor_CSLL_Retido.Name = "btn_Regra_Valor_CSLL_Retido"
        Me.btn_Regra_Valor_CSLL_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_CSLL_Retido.TabIndex = 98
        Me.btn_Regra_Valor_CSLL_Retido.Tag = "tag_Regra_Valor_CSLL_Retido"
        Me.btn_Regra_Valor_CSLL_Retido.Text = "..."
        Me.btn_Regra_Valor_CSLL_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_CSLL_Retido.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(117, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(130, 13)
        Me.Label12.TabIndex = 462
        Me.Label12.Tag = "tag_Regra_Valor_CSLL_Retido"
        Me.Label12.Text = "Regra Valor CSLL - Retido"
        '
        'Panel56
        '
        Me.Panel56.Controls.Add(Me.txt_Regra_Valor_IRRF_Retido)
        Me.Panel56.Controls.Add(Me.btn_Regra_Valor_IRRF_Retido)
        Me.Panel56.Controls.Add(Me.Label63)
        Me.Panel56.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel56.Location = New System.Drawing.Point(0, 1536)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(1242, 24)
        Me.Panel56.TabIndex = 526
        Me.Panel56.Tag = "tag_Regra_Valor_IRRF_Retido"
        '
        'txt_Regra_Valor_IRRF_Retido
        '
        Me.txt_Regra_Valor_IRRF_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_IRRF_Retido.Location = New System.Drawing.Point(267, 3)
        Me.txt_Regra_Valor_IRRF_Retido.MaxLength = 150
        Me.txt_Regra_Valor_IRRF_Retido.Name = "txt_Regra_Valor_IRRF_Retido"
        Me.txt_Regra_Valor_IRRF_Retido.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_IRRF_Retido.TabIndex = 97
        Me.txt_Regra_Valor_IRRF_Retido.Tag = "tag_Regra_Valor_IRRF_Retido"
        '
        'btn_Regra_Valor_IRRF_Retido
        '
        Me.btn_Regra_Valor_IRRF_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_IRRF_Retido.Location = New System.Drawing.Point(892, 2)
        Me.btn_Regra_Valor_IRRF_Retido.Name = "btn_Regra_Valor_IRRF_Retido"
        Me.btn_Regra_Valor_IRRF_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_IRRF_Retido.TabIndex = 98
        Me.btn_Regra_Valor_IRRF_Retido.Tag = "tag_Regra_Valor_IRRF_Retido"
        Me.btn_Regra_Valor_IRRF_Retido.Text = "..."
        Me.btn_Regra_Valor_IRRF_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_IRRF_Retido.UseVisualStyleBackColor = True
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(117, 7)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(131, 13)
        Me.Label63.TabIndex = 462
        Me.Label63.Tag = "tag_Regra_Valor_IRRF_Retido"
        Me.Label63.Text = "Regra Valor IRRF - Retido"
        '
        'Panel55
        '
        Me.Panel55.Controls.Add(Me.txt_Regra_Valor_INSS_Retido)
        Me.Panel55.Controls.Add(Me.btn_Regra_Valor_INSS_Retido)
        Me.Panel55.Controls.Add(Me.Label62)
        Me.Panel55.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel55.Location = New System.Drawing.Point(0, 1512)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(1242, 24)
        Me.Panel55.TabIndex = 525
        Me.Panel55.Tag = "tag_Regra_Valor_INSS_Retido"
        '
        'txt_Regra_Valor_INSS_Retido
        '
        Me.txt_Regra_Valor_INSS_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_INSS_Retido.Location = New System.Drawing.Point(267, 3)
        Me.txt_Regra_Valor_INSS_Retido.MaxLength = 150
        Me.txt_Regra_Valor_INSS_Retido.Name = "txt_Regra_Valor_INSS_Retido"
        Me.txt_Regra_Valor_INSS_Retido.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_INSS_Retido.TabIndex = 95
        Me.txt_Regra_Valor_INSS_Retido.Tag = "tag_Regra_Valor_INSS_Retido"
        '
        'btn_Regra_Valor_INSS_Retido
        '
        Me.btn_Regra_Valor_INSS_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_INSS_Retido.Location = New System.Drawing.Point(892, 2)
        Me.btn_Regra_Valor_INSS_Retido.Name = "btn_Regra_Valor_INSS_Retido"
        Me.btn_Regra_Valor_INSS_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_INSS_Retido.TabIndex = 96
        Me.btn_Regra_Valor_INSS_Retido.Tag = "tag_Regra_Valor_INSS_Retido"
        Me.btn_Regra_Valor_INSS_Retido.Text = "..."
        Me.btn_Regra_Valor_INSS_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_INSS_Retido.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(118, 7)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(130, 13)
        Me.Label62.TabIndex = 459
        Me.Label62.Tag = "tag_Regra_Valor_INSS_Retido"
        Me.Label62.Text = "Regra Valor INSS - Retido"
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.txt_Regra_Valor_ISS_Retido)
        Me.Panel54.Controls.Add(Me.btn_Regra_Valor_ISS_Retido)
        Me.Panel54.Controls.Add(Me.Label61)
        Me.Panel54.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel54.Location = New System.Drawing.Point(0, 1488)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(1242, 24)
        Me.Panel54.TabIndex = 524
        Me.Panel54.Tag = "tag_Regra_Valor_ISS_Retido"
        '
        'txt_Regra_Valor_ISS_Retido
        '
        Me.txt_Regra_Valor_ISS_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_ISS_Retido.Location = New System.Drawing.Point(267, 2)
        Me.txt_Regra_Valor_ISS_Retido.MaxLength = 150
        Me.txt_Regra_Valor_ISS_Retido.Name = "txt_Regra_Valor_ISS_Retido"
        Me.txt_Regra_Valor_ISS_Retido.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_ISS_Retido.TabIndex = 93
        Me.txt_Regra_Valor_ISS_Retido.Tag = "tag_Regra_Valor_ISS_Retido"
        '
        'btn_Regra_Valor_ISS_Retido
        '
        Me.btn_Regra_Valor_ISS_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_ISS_Retido.Location = New System.Drawing.Point(892, 1)
        Me.btn_Regra_Valor_ISS_Retido.Name = "btn_Regra_Valor_ISS_Retido"
        Me.btn_Regra_Valor_ISS_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_ISS_Retido.TabIndex = 94
        Me.btn_Regra_Valor_ISS_Retido.Tag = "tag_Regra_Valor_ISS_Retido"
        Me.btn_Regra_Valor_ISS_Retido.Text = "..."
        Me.btn_Regra_Valor_ISS_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_ISS_Retido.UseVisualStyleBackColor = True
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(125, 6)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(123, 13)
        Me.Label61.TabIndex = 456
        Me.Label61.Tag = "tag_Regra_Valor_ISS_Retido"
        Me.Label61.Text = "Regra Valor ISS - Retido"
        '
        'Panel53
        '
        Me.Panel53.Controls.Add(Me.txt_Regra_Valor_Cofins_Retido)
        Me.Panel53.Controls.Add(Me.btn_Regra_Valor_Cofins_Retido)
        Me.Panel53.Controls.Add(Me.Label112)
        Me.Panel53.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel53.Location = New System.Drawing.Point(0, 1464)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(1242, 24)
        Me.Panel53.TabIndex = 523
        Me.Panel53.Tag = "tag_Regra_Valor_Cofins_Retido"
        '
        'txt_Regra_Valor_Cofins_Retido
        '
        Me.txt_Regra_Valor_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_Cofins_Retido.Location = New System.Drawing.Point(267, 3)
        Me.txt_Regra_Valor_Cofins_Retido.MaxLength = 150
        Me.txt_Regra_Valor_Cofins_Retido.Name = "txt_Regra_Valor_Cofins_Retido"
        Me.txt_Regra_Valor_Cofins_Retido.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_Cofins_Retido.TabIndex = 91
        Me.txt_Regra_Valor_Cofins_Retido.Tag = "tag_Regra_Valor_Cofins_Retido"
        '
        'btn_Regra_Valor_Cofins_Retido
        '
        Me.btn_Regra_Valor_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_Cofins_Retido.Location = New System.Drawing.Point(892, 2)
        Me.btn_Regra_Valor_Cofins_Retido.Name = "btn_Regra_Valor_Cofins_Retido"
        Me.btn_Regra_Valor_Cofins_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_Cofins_Retido.TabIndex = 92
        Me.btn_Regra_Valor_Cofins_Retido.Tag = "tag_Regra_Valor_Cofins_Retido"
        Me.btn_Regra_Valor_Cofins_Retido.Text = "..."
        Me.btn_Regra_Valor_Cofins_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_Cofins_Retido.UseVisualStyleBackColor = True
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.Location = New System.Drawing.Point(111, 7)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(137, 13)
        Me.Label112.TabIndex = 453
        Me.Label112.Tag = "tag_Regra_Valor_Cofins_Retido"
        Me.Label112.Text = "Regra Valor Cofins - Retido"
        '
        'Panel52
        '
        Me.Panel52.Controls.Add(Me.txt_Regra_Valor_Pis_Retido)
        Me.Panel52.Controls.Add(Me.btn_Regra_Valor_Pis_Retido)
        Me.Panel52.Controls.Add(Me.Label111)
        Me.Panel52.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel52.Location = New System.Drawing.Point(0, 1440)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(1242, 24)
        Me.Panel52.TabIndex = 522
        Me.Panel52.Tag = "tag_Regra_Valor_Pis_Retido"
        '
        'txt_Regra_Valor_Pis_Retido
        '
        Me.txt_Regra_Valor_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_Pis_Retido.Location = New System.Drawing.Point(267, 3)
        Me.txt_Regra_Valor_Pis_Retido.MaxLength = 150
        Me.txt_Regra_Valor_Pis_Retido.Name = "txt_Regra_Valor_Pis_Retido"
        Me.txt_Regra_Valor_Pis_Retido.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_Pis_Retido.TabIndex = 89
        Me.txt_Regra_Valor_Pis_Retido.Tag = "tag_Regra_Valor_Pis_Retido"
        '
        'btn_Regra_Valor_Pis_Retido
        '
        Me.btn_Regra_Valor_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_Pis_Retido.Location = New System.Drawing.Point(892, 2)
        Me.btn_Regra_Valor_Pis_Retido.Name = "btn_Regra_Valor_Pis_Retido"
        Me.btn_Regra_Valor_Pis_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_Pis_Retido.TabIndex = 90
        Me.btn_Regra_Valor_Pis_Retido.Tag = "tag_Regra_Valor_Pis_Retido"
        Me.btn_Regra_Valor_Pis_Retido.Text = "..."
        Me.btn_Regra_Valor_Pis_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_Pis_Retido.UseVisualStyleBackColor = True
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.Location = New System.Drawing.Point(125, 7)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(123, 13)
        Me.Label111.TabIndex = 452
        Me.Label111.Tag = "tag_Regra_Valor_Pis_Retido"
        Me.Label111.Text = "Regra Valor PIS - Retido"
        '
        'Panel62
        '
        Me.Panel62.Controls.Add(Me.txt_Regra_Valor_CSLL)
        Me.Panel62.Controls.Add(Me.btn_Regra_Valor_CSLL)
        Me.Panel62.Controls.Add(Me.Label11)
        Me.Panel62.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel62.Location = New System.Drawing.Point(0, 1416)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(1242, 24)
        Me.Panel62.TabIndex = 532
        Me.Panel62.Tag = "tag_Regra_Valor_CSLL"
        '
        'txt_Regra_Valor_CSLL
        '
        Me.txt_Regra_Valor_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_CSLL.Location = New System.Drawing.Point(267, 3)
        Me.txt_Regra_Valor_CSLL.MaxLength = 150
        Me.txt_Regra_Valor_CSLL.Name = "txt_Regra_Valor_CSLL"
        Me.txt_Regra_Valor_CSLL.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_CSLL.TabIndex = 97
        Me.txt_Regra_Valor_CSLL.Tag = "tag_Regra_Valor_CSLL"
        '
        'btn_Regra_Valor_CSLL
        '
        Me.btn_Regra_Valor_CSLL.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_CSLL.Location = New System.Drawing.Point(892, 2)
        Me.btn_Regra_Valor_CSLL.Name = "btn_Regra_Valor_CSLL"
        Me.btn_Regra_Valor_CSLL.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_CSLL.TabIndex = 98
        Me.btn_Regra_Valor_CSLL.Tag = "tag_Regra_Valor_CSLL"
        Me.btn_Regra_Valor_CSLL.Text = "..."
        Me.btn_Regra_Valor_CSLL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_CSLL.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(144, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 13)
        Me.Label11.TabIndex = 462
        Me.Label11.Tag = "tag_Regra_Valor_CSLL"
        Me.Label11.Text = "Regra Valor do CSLL"
        '
        'Panel61
        '
        Me.Panel61.Controls.Add(Me.txt_Regra_Base_Calculo_CSLL)
        Me.Panel61.Controls.Add(Me.btn_Regra_Base_Calculo_CSLL)
        Me.Panel61.Controls.Add(Me.Label6)
        Me.Panel61.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel61.Location = New System.Drawing.Point(0, 1392)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(1242, 24)
        Me.Panel61.TabIndex = 531
        Me.Panel61.Tag = "tag_Regra_Base_Calculo_CSLL"
        '
        'txt_Regra_Base_Calculo_CSLL
        '
        Me.txt_Regra_Base_Calculo_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Base_Calculo_CSLL.Location = New System.Drawing.Point(267, 3)
        Me.txt_Regra_Base_Calculo_CSLL.MaxLength = 150
        Me.txt_Regra_Base_Calculo_CSLL.Name = "txt_Regra_Base_Calculo_CSLL"
        Me.txt_Regra_Base_Calculo_CSLL.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Base_Calculo_CSLL.TabIndex = 97
        Me.txt_Regra_Base_Calculo_CSLL.Tag = "tag_Regra_Base_Calculo_CSLL"
        '
        'btn_Regra_Base_Calculo_CSLL
        '
        Me.btn_Regra_Base_Calculo_CSLL.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Base_Calculo_CSLL.Location = New System.Drawing.Point(892, 2)
        Me.btn_Regra_Base_Calculo_CSLL.Name = "btn_Regra_Base_Calculo_CSLL"
        Me.btn_Regra_Base_Calculo_CSLL.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Base_Calculo_CSLL.TabIndex = 98
        Me.btn_Regra_Base_Calculo_CSLL.Tag = "tag_Regra_Base_Calculo_CSLL"
        Me.btn_Regra_Base_Calculo_CSLL.Text = "..."
        Me.btn_Regra_Base_Calculo_CSLL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Base_Calculo_CSLL.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(107, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 13)
        Me.Label6.TabIndex = 462
        Me.Label6.Tag = "tag_Regra_Base_Calculo_CSLL"
        Me.Label6.Text = "Regra Base de Cálculo CSLL"
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.txt_Regra_Valor_IRRF)
        Me.Panel51.Controls.Add(Me.btn_Regra_Valor_IRRF)
        Me.Panel51.Controls.Add(Me.Label33)
        Me.Panel51.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel51.Location = New System.Drawing.Point(0, 1368)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(1242, 24)
        Me.Panel51.TabIndex = 521
        Me.Panel51.Tag = "tag_Regra_Valor_IRRF"
        '
        'Panel50
        '
        Me.Panel50.Controls.Add(Me.txt_Regra_Base_Calculo_IRRF)
        Me.Panel50.Controls.Add(Me.btn_Regra_Base_Calculo_IRRF)
        Me.Panel50.Controls.Add(Me.Label37)
        Me.Panel50.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel50.Location = New System.Drawing.Point(0, 1344)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(1242, 24)
        Me.Panel50.TabIndex = 520
        Me.Panel50.Tag = "tag_Regra_Base_IRRF"
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.txt_Regra_Valor_INSS)
        Me.Panel49.Controls.Add(Me.btn_Regra_Valor_INSS)
        Me.Panel49.Controls.Add(Me.Label32)
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel49.Location = New System.Drawing.Point(0, 1320)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(1242, 24)
        Me.Panel49.TabIndex = 519
        Me.Panel49.Tag = "tag_Regra_Valor_INSS"
        '
        'Panel48
        '
        Me.Panel48.Controls.Add(Me.txt_Regra_Base_Calculo_INSS)
        Me.Panel48.Controls.Add(Me.Label23)
        Me.Panel48.Controls.Add(Me.btn_Regra_Base_Calculo_INSS)
        Me.Panel48.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel48.Location = New System.Drawing.Point(0, 1296)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(1242, 24)
        Me.Panel48.TabIndex = 518
        Me.Panel48.Tag = "tag_Regra_Base_INSS"
        '
        'Panel47
        '
        Me.Panel47.Controls.Add(Me.txt_Regra_Valor_ISS)
        Me.Panel47.Controls.Add(Me.btn_Regra_Valor_ISS)
        Me.Panel47.Controls.Add(Me.Label31)
        Me.Panel47.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel47.Location = New System.Drawing.Point(0, 1272)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(1242, 24)
        Me.Panel47.TabIndex = 517
        Me.Panel47.Tag = "tag_Regra_Valor_ISS"
        '
        'Panel46
        '
        Me.Panel46.Controls.Add(Me.txt_Regra_Base_Calculo_ISS)
        Me.Panel46.Controls.Add(Me.Label16)
        Me.Panel46.Controls.Add(Me.btn_Regra_Base_Calculo_ISS)
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel46.Location = New System.Drawing.Point(0, 1248)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(1242, 24)
        Me.Panel46.TabIndex = 516
        Me.Panel46.Tag = "tag_Regra_Base_ISS"
        '
        'Panel45
        '
        Me.Panel45.Controls.Add(Me.txt_Regra_Observacao_Servico)
        Me.Panel45.Controls.Add(Me.Label74)
        Me.Panel45.Controls.Add(Me.btn_PesqRegra_Custo_Final)
        Me.Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel45.Location = New System.Drawing.Point(0, 1224)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(1242, 24)
        Me.Panel45.TabIndex = 515
        Me.Panel45.Tag = "tag_Regra_Custo_Final"
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.txt_Filiais)
        Me.Panel44.Controls.Add(Me.Label38)
        Me.Panel44.Controls.Add(Me.Label75)
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel44.Location = New System.Drawing.Point(0, 1200)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(1242, 24)
        Me.Panel44.TabIndex = 514
        Me.Panel44.Tag = "tag_filiais"
        '
        'Panel68
        '
        Me.Panel68.Controls.Add(Me.Label66)
        Me.Panel68.Controls.Add(Me.cmb_Afretamento)
        Me.Panel68.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel68.Location = New System.Drawing.Point(0, 1176)
        Me.Panel68.Name = "Panel68"
        Me.Panel68.Size = New System.Drawing.Size(1242, 24)
        Me.Panel68.TabIndex = 513
        Me.Panel68.Tag = "tag_Avisar_OBS"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(137, 6)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(111, 13)
        Me.Label66.TabIndex = 443
        Me.Label66.Text = "Afretamento CT-e OS"
        '
        'cmb_Afretamento
        '
        Me.cmb_Afretamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Afretamento.FormattingEnabled = True
        Me.cmb_Afretamento.Items.AddRange(New Object() {"Não Configurado", "Eventual", "Contínuo"})
        Me.cmb_Afretamento.Location = New System.Drawing.Point(267, 2)
        Me.cmb_Afretamento.Name = "cmb_Afretamento"
        Me.cmb_Afretamento.Size = New System.Drawing.Size(215, 21)
        Me.cmb_Afretamento.TabIndex = 72
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.cmb_GeraComissao_Relatorios)
        Me.Panel43.Controls.Add(Me.Label64)
        Me.Panel43.Controls.Add(Me.Label65)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(0, 1152)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(1242, 24)
        Me.Panel43.TabIndex = 513
        Me.Panel43.Tag = ""
        '
        'cmb_GeraComissao_Relatorios
        '
        Me.cmb_GeraComissao_Relatorios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GeraComissao_Relatorios.FormattingEnabled = True
        Me.cmb_GeraComissao_Relatorios.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_GeraComissao_Relatorios.Location = New System.Drawing.Point(267, 3)
        Me.cmb_GeraComissao_Relatorios.Name = "cmb_GeraComissao_Relatorios"
        Me.cmb_GeraComissao_Relatorios.Size = New System.Drawing.Size(60, 21)
        Me.cmb_GeraComissao_Relatorios.TabIndex = 73
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(119, 7)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(129, 13)
        Me.Label64.TabIndex = 464
        Me.Label64.Text = "Gera Comissão Relatórios"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(342, 7)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(257, 13)
        Me.Label65.TabIndex = 465
        Me.Label65.Tag = ""
        Me.Label65.Text = "Campo disponível para personalização dos relatórios"
        '
        'Panel42
        '
        Me.Panel42.Controls.Add(Me.Label59)
        Me.Panel42.Controls.Add(Me.cmd_Atualiza_Custos_Materia_Prima_OS)
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel42.Location = New System.Drawing.Point(0, 1128)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(1242, 24)
        Me.Panel42.TabIndex = 512
        Me.Panel42.Tag = "tag_Avisar_OBS"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(8, 6)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(240, 13)
        Me.Label59.TabIndex = 443
        Me.Label59.Text = "Atualiza Custo Serviços - Saída Materia Prima OS"
        '
        'cmd_Atualiza_Custos_Materia_Prima_OS
        '
        Me.cmd_Atualiza_Custos_Materia_Prima_OS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmd_Atualiza_Custos_Materia_Prima_OS.FormattingEnabled = True
        Me.cmd_Atualiza_Custos_Materia_Prima_OS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmd_Atualiza_Custos_Materia_Prima_OS.Location = New System.Drawing.Point(267, 2)
        Me.cmd_Atualiza_Custos_Materia_Prima_OS.Name = "cmd_Atualiza_Custos_Materia_Prima_OS"
        Me.cmd_Atualiza_Custos_Materia_Prima_OS.Size = New System.Drawing.Size(60, 21)
        Me.cmd_Atualiza_Custos_Materia_Prima_OS.TabIndex = 72
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.cmb_SitTributariaECF)
        Me.Panel40.Controls.Add(Me.Label49)
        Me.Panel40.Controls.Add(Me.cmb_IsentoPis)
        Me.Panel40.Controls.Add(Me.Label7)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(0, 1080)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(1242, 48)
        Me.Panel40.TabIndex = 510
        Me.Panel40.Tag = ""
        '
        'cmb_SitTributariaECF
        '
        Me.cmb_SitTributariaECF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SitTributariaECF.FormattingEnabled = True
        Me.cmb_SitTributariaECF.Items.AddRange(New Object() {"I  - Isento", "N - Não Tributado", "F - Substituição Tributária", "T - Tributado pelo ISSQN"})
        Me.cmb_SitTributariaECF.Location = New System.Drawing.Point(267, 26)
        Me.cmb_SitTributariaECF.Name = "cmb_SitTributariaECF"
        Me.cmb_SitTributariaECF.Size = New System.Drawing.Size(215, 21)
        Me.cmb_SitTributariaECF.TabIndex = 220
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(129, 30)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(119, 13)
        Me.Label49.TabIndex = 221
        Me.Label49.Text = "Situação Tributária ECF"
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.cmb_IsentoCofins)
        Me.Panel39.Controls.Add(Me.Label10)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel39.Location = New System.Drawing.Point(0, 1056)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(1242, 24)
        Me.Panel39.TabIndex = 509
        Me.Panel39.Tag = ""
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.txt_Conta_Gerencial_Iss_Retido)
        Me.Panel38.Controls.Add(Me.Label54)
        Me.Panel38.Controls.Add(Me.btn_Conta_Gerencial_Iss_Retido)
        Me.Panel38.Controls.Add(Me.lbl_Conta_Gerencial_Iss_Retido)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel38.Location = New System.Drawing.Point(0, 1032)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(1242, 24)
        Me.Panel38.TabIndex = 508
        Me.Panel38.Tag = "tag_Conta_Gerencial_Iss_Retido"
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.txt_Centro_Custo_Iss_Retido)
        Me.Panel37.Controls.Add(Me.Label53)
        Me.Panel37.Controls.Add(Me.btn_Centro_Custo_Iss_Retido)
        Me.Panel37.Controls.Add(Me.lbl_Centro_Custo_Iss_Retido)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(0, 1008)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(1242, 24)
        Me.Panel37.TabIndex = 507
        Me.Panel37.Tag = "tag_Centro_Custo_Iss_Retido"
        '
        'pnlValorIssRetido
        '
        Me.pnlValorIssRetido.Controls.Add(Me.cmbValorIssRetido)
        Me.pnlValorIssRetido.Controls.Add(Me.Label67)
        Me.pnlValorIssRetido.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValorIssRetido.Location = New System.Drawing.Point(0, 984)
        Me.pnlValorIssRetido.Name = "pnlValorIssRetido"
        Me.pnlValorIssRetido.Size = New System.Drawing.Size(1242, 24)
        Me.pnlValorIssRetido.TabIndex = 540
        Me.pnlValorIssRetido.Tag = ""
        '
        'cmbValorIssRetido
        '
        Me.cmbValorIssRetido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValorIssRetido.FormattingEnabled = True
        Me.cmbValorIssRetido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbValorIssRetido.Location = New System.Drawing.Point(267, 3)
        Me.cmbValorIssRetido.Name = "cmbValorIssRetido"
        Me.cmbValorIssRetido.Size = New System.Drawing.Size(60, 21)
        Me.cmbValorIssRetido.TabIndex = 69
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(167, 6)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(82, 13)
        Me.Label67.TabIndex = 142
        Me.Label67.Text = "Valor Iss Retido"
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.cmb_Reter_ISS)
        Me.Panel36.Controls.Add(Me.Label13)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(0, 960)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(1242, 24)
        Me.Panel36.TabIndex = 506
        Me.Panel36.Tag = ""
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.txt_Conta_Gerencial_Csll_Retido)
        Me.Panel35.Controls.Add(Me.Label45)
        Me.Panel35.Controls.Add(Me.btn_Conta_Gerencial_Csll_Retido)
        Me.Panel35.Controls.Add(Me.lbl_Conta_Gerencial_Csll_Retido)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel35.Location = New System.Drawing.Point(0, 936)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(1242, 24)
        Me.Panel35.TabIndex = 505
        Me.Panel35.Tag = "tag_Conta_Gerencial_Csll_Retido"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.txt_Centro_Custo_Csll_Retido)
        Me.Panel34.Controls.Add(Me.Label43)
        Me.Panel34.Controls.Add(Me.btn_Centro_Custo_Csll_Retido)
        Me.Panel34.Controls.Add(Me.lbl_Centro_Custo_Csll_Retido)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(0, 912)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(1242, 24)
        Me.Panel34.TabIndex = 504
        Me.Panel34.Tag = "tag_Centro_Custo_Csll_Retido"
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.cmb_Reter_CSSL)
        Me.Panel33.Controls.Add(Me.Label48)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(0, 888)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(1242, 24)
        Me.Panel33.TabIndex = 503
        Me.Panel33.Tag = ""
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.txt_Conta_Gerencial_Pis_Retido)
        Me.Panel32.Controls.Add(Me.Label58)
        Me.Panel32.Controls.Add(Me.btn_Conta_Gerencial_Pis_Retido)
        Me.Panel32.Controls.Add(Me.lbl_Conta_Gerencial_Pis_Retido)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(0, 864)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(1242, 24)
        Me.Panel32.TabIndex = 502
        Me.Panel32.Tag = "tag_Conta_Gerencial_Pis_Retido"
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.txt_Centro_Custo_Pis_Retido)
        Me.Panel31.Controls.Add(Me.Label57)
        Me.Panel31.Controls.Add(Me.btn_Centro_Custo_Pis_Retido)
        Me.Panel31.Controls.Add(Me.lbl_Centro_Custo_Pis_Retido)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(0, 840)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(1242, 24)
        Me.Panel31.TabIndex = 501
        Me.Panel31.Tag = "tag_Centro_Custo_Pis_Retido"
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.cmb_Reter_Pis)
        Me.Panel30.Controls.Add(Me.Label44)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 816)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(1242, 24)
        Me.Panel30.TabIndex = 500
        Me.Panel30.Tag = ""
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.txt_Conta_Gerencial_Cofins_Retido)
        Me.Panel29.Controls.Add(Me.Label56)
        Me.Panel29.Controls.Add(Me.btn_Conta_Gerencial_Cofins_Retido)
        Me.Panel29.Controls.Add(Me.lbl_Conta_Gerencial_Cofins_Retido)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 792)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(1242, 24)
        Me.Panel29.TabIndex = 499
        Me.Panel29.Tag = "tag_Conta_Gerencial_Cofins_Retido"
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.txt_Centro_Custo_Cofins_Retido)
        Me.Panel28.Controls.Add(Me.Label55)
        Me.Panel28.Controls.Add(Me.btn_Centro_Custo_Cofins_Retido)
        Me.Panel28.Controls.Add(Me.lbl_Centro_Custo_Cofins_Retido)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 768)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(1242, 24)
        Me.Panel28.TabIndex = 498
        Me.Panel28.Tag = "tag_Centro_Custo_Cofins_Retido"
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.cmb_Reter_Cofins)
        Me.Panel27.Controls.Add(Me.Label42)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 744)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(1242, 24)
        Me.Panel27.TabIndex = 497
        Me.Panel27.Tag = ""
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.txt_Conta_Gerencial_Inss_Retido)
        Me.Panel26.Controls.Add(Me.Label47)
        Me.Panel26.Controls.Add(Me.btn_Conta_Gerencial_Inss_Retido)
        Me.Panel26.Controls.Add(Me.lbl_Conta_Gerencial_Inss_Retido)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 720)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1242, 24)
        Me.Panel26.TabIndex = 496
        Me.Panel26.Tag = "tag_Conta_Gerencial_Inss_Retido"
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txt_Centro_Custo_Inss_Retido)
        Me.Panel25.Controls.Add(Me.Label46)
        Me.Panel25.Controls.Add(Me.btn_Centro_Custo_Inss_Retido)
        Me.Panel25.Controls.Add(Me.lbl_Centro_Custo_Inss_Retido)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 696)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(1242, 24)
        Me.Panel25.TabIndex = 495
        Me.Panel25.Tag = "tag_Centro_Custo_Inss_Retido"
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.cmb_Reter_INSS)
        Me.Panel24.Controls.Add(Me.Label40)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 672)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(1242, 24)
        Me.Panel24.TabIndex = 494
        Me.Panel24.Tag = ""
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txt_Conta_Gerencial_Irrf_Retido)
        Me.Panel23.Controls.Add(Me.Label52)
        Me.Panel23.Controls.Add(Me.btn_Conta_Gerencial_Irrf_Retido)
        Me.Panel23.Controls.Add(Me.lbl_Conta_Gerencial_Irrf_Retido)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 648)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1242, 24)
        Me.Panel23.TabIndex = 493
        Me.Panel23.Tag = "tag_Conta_Gerencial_Irrf_Retido"
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txt_Centro_Custo_Irrf_Retido)
        Me.Panel22.Controls.Add(Me.Label51)
        Me.Panel22.Controls.Add(Me.btn_Centro_Custo_Irrf_Retido)
        Me.Panel22.Controls.Add(Me.lbl_Centro_Custo_Irrf_Retido)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 624)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1242, 24)
        Me.Panel22.TabIndex = 492
        Me.Panel22.Tag = "tag_Centro_Custo_Irrf_Retido"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.cmb_Reter_IRRF)
        Me.Panel21.Controls.Add(Me.Label39)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 600)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1242, 24)
        Me.Panel21.TabIndex = 491
        Me.Panel21.Tag = ""
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.cmb_Ativo)
        Me.Panel20.Controls.Add(Me.Label3)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 576)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1242, 24)
        Me.Panel20.TabIndex = 490
        Me.Panel20.Tag = ""
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txt_Codigo_Tributacao_NFSe)
        Me.Panel19.Controls.Add(Me.Label5)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 552)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(1242, 24)
        Me.Panel19.TabIndex = 489
        Me.Panel19.Tag = "tag_Codigo_NFSE"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txt_INSS_Servico)
        Me.Panel18.Controls.Add(Me.Label21)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 528)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1242, 24)
        Me.Panel18.TabIndex = 488
        Me.Panel18.Tag = "tag_INSS_Servico"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txt_IRRF)
        Me.Panel17.Controls.Add(Me.Label14)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 504)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1242, 24)
        Me.Panel17.TabIndex = 487
        Me.Panel17.Tag = "tag_IRRF"
        '
        'Panel64
        '
        Me.Panel64.Controls.Add(Me.txt_Vl_Minimo_PIS_COFINS_CSLL)
        Me.Panel64.Controls.Add(Me.Label15)
        Me.Panel64.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel64.Location = New System.Drawing.Point(0, 480)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Size = New System.Drawing.Size(1242, 24)
        Me.Panel64.TabIndex = 534
        Me.Panel64.Tag = "tag_Vl_Minimo_PIS_COFINS_CSLL"
        '
        'txt_Vl_Minimo_PIS_COFINS_CSLL
        '
        Me.txt_Vl_Minimo_PIS_COFINS_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_Minimo_PIS_COFINS_CSLL.Location = New System.Drawing.Point(267, 2)
        Me.txt_Vl_Minimo_PIS_COFINS_CSLL.Name = "txt_Vl_Minimo_PIS_COFINS_CSLL"
        Me.txt_Vl_Minimo_PIS_COFINS_CSLL.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vl_Minimo_PIS_COFINS_CSLL.TabIndex = 35
        Me.txt_Vl_Minimo_PIS_COFINS_CSLL.Tag = "tag_Vl_Minimo_PIS_COFINS_CSLL"
        Me.txt_Vl_Minimo_PIS_COFINS_CSLL.Text = "0,00"
        Me.txt_Vl_Minimo_PIS_COFINS_CSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(53, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(195, 13)
        Me.Label15.TabIndex = 327
        Me.Label15.Tag = "tag_Vl_Minimo_PIS_COFINS_CSLL"
        Me.Label15.Text = "Vlr. Mínimo Retenção PIS/COFINS/CSLL"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txt_Vl_Minimo_Ret_IRRF_PF)
        Me.Panel16.Controls.Add(Me.Label18)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 456)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1242, 24)
        Me.Panel16.TabIndex = 486
        Me.Panel16.Tag = "tag_Vl_Minimo_Ret_IRRF_PF"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_Vl_Minimo_Ret_IRRF)
        Me.Panel15.Controls.Add(Me.Label22)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 432)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1242, 24)
        Me.Panel15.TabIndex = 485
        Me.Panel15.Tag = "tag_Vl_Minimo_Ret_IRRF"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_Vl_Minimo_Ret_ISS_PF)
        Me.Panel14.Controls.Add(Me.Label8)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 408)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1242, 24)
        Me.Panel14.TabIndex = 484
        Me.Panel14.Tag = "tag_Vl_Minimo_Ret_ISS_PF"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_Vl_Minimo_Ret_ISS)
        Me.Panel13.Controls.Add(Me.Label9)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 384)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1242, 24)
        Me.Panel13.TabIndex = 483
        Me.Panel13.Tag = "tag_Vl_Minimo_Ret_ISS"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txt_Vl_Minimo_Ret_INSS_PF)
    End Sub

    End Class
