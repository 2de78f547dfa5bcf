Partial Class frm_CME
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Label28.Text = "Reter IRRF"
        cmb_IRRF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_IRRF.FormattingEnabled = True
        cmb_IRRF.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_IRRF.Location = New System.Drawing.Point(270, 68)
        cmb_IRRF.Name = "cmb_IRRF"
        cmb_IRRF.Size = New System.Drawing.Size(60, 21)
        cmb_IRRF.TabIndex = 4
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(182, 264)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(69, 13)
        Label3.TabIndex = 143
        Label3.Text = "Faturamento"
        '
        'cmb_Faturamento
        '
        cmb_Faturamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Faturamento.FormattingEnabled = True
        cmb_Faturamento.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Faturamento.Location = New System.Drawing.Point(270, 260)
        cmb_Faturamento.Name = "cmb_Faturamento"
        cmb_Faturamento.Size = New System.Drawing.Size(60, 21)
        cmb_Faturamento.TabIndex = 20
        '
        'Label31
        '
        Label31.AutoSize = True
        Label31.Location = New System.Drawing.Point(204, 216)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(47, 13)
        Label31.TabIndex = 141
        Label31.Text = "Funrural"
        '
        'cmb_Funrural
        '
        cmb_Funrural.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Funrural.FormattingEnabled = True
        cmb_Funrural.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Funrural.Location = New System.Drawing.Point(270, 212)
        cmb_Funrural.Name = "cmb_Funrural"
        cmb_Funrural.Size = New System.Drawing.Size(60, 21)
        cmb_Funrural.TabIndex = 18
        '
        'Label33
        '
        Label33.AutoSize = True
        Label33.Location = New System.Drawing.Point(184, 192)
        Label33.Name = "Label33"
        Label33.Size = New System.Drawing.Size(67, 13)
        Label33.TabIndex = 137
        Label33.Text = "Zona Franca"
        '
        'cmb_ZonaFranca
        '
        cmb_ZonaFranca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_ZonaFranca.FormattingEnabled = True
        cmb_ZonaFranca.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_ZonaFranca.Location = New System.Drawing.Point(270, 188)
        cmb_ZonaFranca.Name = "cmb_ZonaFranca"
        cmb_ZonaFranca.Size = New System.Drawing.Size(60, 21)
        cmb_ZonaFranca.TabIndex = 14
        '
        'Label34
        '
        Label34.AutoSize = True
        Label34.Location = New System.Drawing.Point(152, 168)
        Label34.Name = "Label34"
        Label34.Size = New System.Drawing.Size(99, 13)
        Label34.TabIndex = 135
        Label34.Text = "Diferencial Alíquota"
        '
        'cmb_DifAliquota
        '
        cmb_DifAliquota.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_DifAliquota.FormattingEnabled = True
        cmb_DifAliquota.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_DifAliquota.Location = New System.Drawing.Point(270, 164)
        cmb_DifAliquota.Name = "cmb_DifAliquota"
        cmb_DifAliquota.Size = New System.Drawing.Size(60, 21)
        cmb_DifAliquota.TabIndex = 12
        '
        'Label23
        '
        Label23.AutoSize = True
        Label23.Location = New System.Drawing.Point(185, 48)
        Label23.Name = "Label23"
        Label23.Size = New System.Drawing.Size(66, 13)
        Label23.TabIndex = 131
        Label23.Text = "Custo Médio"
        '
        'cmb_CustoMedio
        '
        cmb_CustoMedio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_CustoMedio.FormattingEnabled = True
        cmb_CustoMedio.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_CustoMedio.Location = New System.Drawing.Point(270, 44)
        cmb_CustoMedio.Name = "cmb_CustoMedio"
        cmb_CustoMedio.Size = New System.Drawing.Size(60, 21)
        cmb_CustoMedio.TabIndex = 2
        '
        'Label18
        '
        Label18.AutoSize = True
        Label18.Location = New System.Drawing.Point(146, 24)
        Label18.Name = "Label18"
        Label18.Size = New System.Drawing.Size(105, 13)
        Label18.TabIndex = 125
        Label18.Text = "Movimentar Estoque"
        '
        'cmb_Estoque
        '
        cmb_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Estoque.FormattingEnabled = True
        cmb_Estoque.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Estoque.Location = New System.Drawing.Point(270, 20)
        cmb_Estoque.Name = "cmb_Estoque"
        cmb_Estoque.Size = New System.Drawing.Size(60, 21)
        cmb_Estoque.TabIndex = 0
        '
        'Label112
        '
        Label112.AutoSize = True
        Label112.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label112.Location = New System.Drawing.Point(114, 236)
        Label112.Name = "Label112"
        Label112.Size = New System.Drawing.Size(137, 13)
        Label112.TabIndex = 402
        Label112.Tag = "tag_Regra_Valor_Cofins_Retido"
        Label112.Text = "Regra Valor Cofins - Retido"
        '
        'btn_Regra_Valor_Cofins_Retido
        '
        btn_Regra_Valor_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Regra_Valor_Cofins_Retido.Location = New System.Drawing.Point(894, 229)
        btn_Regra_Valor_Cofins_Retido.Name = "btn_Regra_Valor_Cofins_Retido"
        btn_Regra_Valor_Cofins_Retido.Size = New System.Drawing.Size(25, 23)
        btn_Regra_Valor_Cofins_Retido.TabIndex = 11
        btn_Regra_Valor_Cofins_Retido.Tag = "tag_Regra_Valor_Cofins_Retido"
        btn_Regra_Valor_Cofins_Retido.Text = "..."
        btn_Regra_Valor_Cofins_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Regra_Valor_Cofins_Retido.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_Cofins_Retido
        '
        txt_Regra_Valor_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Regra_Valor_Cofins_Retido.Location = New System.Drawing.Point(270, 230)
        txt_Regra_Valor_Cofins_Retido.MaxLength = 150
        txt_Regra_Valor_Cofins_Retido.Name = "txt_Regra_Valor_Cofins_Retido"
        txt_Regra_Valor_Cofins_Retido.Size = New System.Drawing.Size(624, 21)
        txt_Regra_Valor_Cofins_Retido.TabIndex = 10
        txt_Regra_Valor_Cofins_Retido.Tag = "tag_Regra_Valor_Cofins_Retido"
        '
        'Label111
        '
        Label111.AutoSize = True
        Label111.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label111.Location = New System.Drawing.Point(131, 189)
        Label111.Name = "Label111"
        Label111.Size = New System.Drawing.Size(123, 13)
        Label111.TabIndex = 399
        Label111.Tag = "tag_Regra_Valor_Pis_Retido"
        Label111.Text = "Regra Valor PIS - Retido"
        '
        'btn_Regra_Valor_Pis_Retido
        '
        btn_Regra_Valor_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Regra_Valor_Pis_Retido.Location = New System.Drawing.Point(897, 182)
        btn_Regra_Valor_Pis_Retido.Name = "btn_Regra_Valor_Pis_Retido"
        btn_Regra_Valor_Pis_Retido.Size = New System.Drawing.Size(25, 23)
        btn_Regra_Valor_Pis_Retido.TabIndex = 10
        btn_Regra_Valor_Pis_Retido.Tag = "tag_Regra_Valor_Pis_Retido"
        btn_Regra_Valor_Pis_Retido.Text = "..."
        btn_Regra_Valor_Pis_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Regra_Valor_Pis_Retido.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_Pis_Retido
        '
        txt_Regra_Valor_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Regra_Valor_Pis_Retido.Location = New System.Drawing.Point(273, 183)
        txt_Regra_Valor_Pis_Retido.MaxLength = 150
        txt_Regra_Valor_Pis_Retido.Name = "txt_Regra_Valor_Pis_Retido"
        txt_Regra_Valor_Pis_Retido.Size = New System.Drawing.Size(624, 21)
        txt_Regra_Valor_Pis_Retido.TabIndex = 9
        txt_Regra_Valor_Pis_Retido.Tag = "tag_Regra_Valor_Pis_Retido"
        '
        'Label107
        '
        Label107.AutoSize = True
        Label107.Location = New System.Drawing.Point(131, 91)
        Label107.Name = "Label107"
        Label107.Size = New System.Drawing.Size(126, 13)
        Label107.TabIndex = 396
        Label107.Tag = "tag_Somar_Cofins_Total_NF"
        Label107.Text = "Somar Valor PIS Total NF"
        '
        'cmb_Somar_Cofins_Total_NF
        '
        cmb_Somar_Cofins_Total_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Somar_Cofins_Total_NF.FormattingEnabled = True
        cmb_Somar_Cofins_Total_NF.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Somar_Cofins_Total_NF.Location = New System.Drawing.Point(270, 86)
        cmb_Somar_Cofins_Total_NF.Name = "cmb_Somar_Cofins_Total_NF"
        cmb_Somar_Cofins_Total_NF.Size = New System.Drawing.Size(60, 21)
        cmb_Somar_Cofins_Total_NF.TabIndex = 3
        cmb_Somar_Cofins_Total_NF.Tag = "tag_Somar_Cofins_Total_NF"
        '
        'Label106
        '
        Label106.AutoSize = True
        Label106.Location = New System.Drawing.Point(111, 90)
        Label106.Name = "Label106"
        Label106.Size = New System.Drawing.Size(140, 13)
        Label106.TabIndex = 394
        Label106.Tag = "tag_Somar_PIS_Total_NF"
        Label106.Text = "Somar Valor Cofins Total NF"
        '
        'cmb_Somar_PIS_Total_NF
        '
        cmb_Somar_PIS_Total_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Somar_PIS_Total_NF.FormattingEnabled = True
        cmb_Somar_PIS_Total_NF.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Somar_PIS_Total_NF.Location = New System.Drawing.Point(273, 87)
        cmb_Somar_PIS_Total_NF.Name = "cmb_Somar_PIS_Total_NF"
        cmb_Somar_PIS_Total_NF.Size = New System.Drawing.Size(60, 21)
        cmb_Somar_PIS_Total_NF.TabIndex = 3
        cmb_Somar_PIS_Total_NF.Tag = "tag_Somar_PIS_Total_NF"
        '
        'Label100
        '
        Label100.AutoSize = True
        Label100.Location = New System.Drawing.Point(168, 83)
        Label100.Name = "Label100"
        Label100.Size = New System.Drawing.Size(85, 13)
        Label100.TabIndex = 382
        Label100.Tag = "tag_Credita_Icms_ST"
        Label100.Text = "Credita ICMS ST"
        '
        'cmb_Credita_Icms_ST
        '
        cmb_Credita_Icms_ST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Credita_Icms_ST.FormattingEnabled = True
        cmb_Credita_Icms_ST.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Credita_Icms_ST.Location = New System.Drawing.Point(272, 79)
        cmb_Credita_Icms_ST.Name = "cmb_Credita_Icms_ST"
        cmb_Credita_Icms_ST.Size = New System.Drawing.Size(60, 21)
        cmb_Credita_Icms_ST.TabIndex = 4
        cmb_Credita_Icms_ST.Tag = "tag_Credita_Icms_ST"
        '
        'Label99
        '
        Label99.AutoSize = True
        Label99.Location = New System.Drawing.Point(183, 19)
        Label99.Name = "Label99"
        Label99.Size = New System.Drawing.Size(70, 13)
        Label99.TabIndex = 380
        Label99.Tag = "tag_Credita_Icms"
        Label99.Text = "Credita ICMS"
        '
        'cmb_Credita_Icms
        '
        cmb_Credita_Icms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Credita_Icms.FormattingEnabled = True
        cmb_Credita_Icms.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Credita_Icms.Location = New System.Drawing.Point(272, 15)
        cmb_Credita_Icms.Name = "cmb_Credita_Icms"
        cmb_Credita_Icms.Size = New System.Drawing.Size(60, 21)
        cmb_Credita_Icms.TabIndex = 5
        cmb_Credita_Icms.Tag = "tag_Credita_Icms"
        '
        'Label97
        '
        Label97.AutoSize = True
        Label97.Location = New System.Drawing.Point(99, 66)
        Label97.Name = "Label97"
        Label97.Size = New System.Drawing.Size(152, 13)
        Label97.TabIndex = 378
        Label97.Tag = "tag_Somar_Frete_Base_Cofins"
        Label97.Text = "Somar Valor Frete Base Cofins"
        '
        'cmb_Somar_Frete_Base_Cofins
        '
        cmb_Somar_Frete_Base_Cofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Somar_Frete_Base_Cofins.FormattingEnabled = True
        cmb_Somar_Frete_Base_Cofins.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Somar_Frete_Base_Cofins.Location = New System.Drawing.Point(270, 62)
        cmb_Somar_Frete_Base_Cofins.Name = "cmb_Somar_Frete_Base_Cofins"
        cmb_Somar_Frete_Base_Cofins.Size = New System.Drawing.Size(60, 21)
        cmb_Somar_Frete_Base_Cofins.TabIndex = 2
        cmb_Somar_Frete_Base_Cofins.Tag = "tag_Somar_Frete_Base_Cofins"
        '
        'Label98
        '
        Label98.AutoSize = True
        Label98.Location = New System.Drawing.Point(138, 42)
        Label98.Name = "Label98"
        Label98.Size = New System.Drawing.Size(113, 13)
        Label98.TabIndex = 377
        Label98.Tag = "tag_Somar_IPI_Base_Cofins"
        Label98.Text = "Somar IPI Base Cofins"
        '
        'cmb_Somar_IPI_Base_Cofins
        '
        cmb_Somar_IPI_Base_Cofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Somar_IPI_Base_Cofins.FormattingEnabled = True
        cmb_Somar_IPI_Base_Cofins.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Somar_IPI_Base_Cofins.Location = New System.Drawing.Point(270, 38)
        cmb_Somar_IPI_Base_Cofins.Name = "cmb_Somar_IPI_Base_Cofins"
        cmb_Somar_IPI_Base_Cofins.Size = New System.Drawing.Size(60, 21)
        cmb_Somar_IPI_Base_Cofins.TabIndex = 1
        cmb_Somar_IPI_Base_Cofins.Tag = "tag_Somar_IPI_Base_Cofins"
        '
        'Label13
        '
        Label13.AutoSize = True
        Label13.Location = New System.Drawing.Point(116, 67)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(138, 13)
        Label13.TabIndex = 374
        Label13.Tag = "tag_Somar_Frete_Base_PIS"
        Label13.Text = "Somar Valor Frete Base PIS"
        '
        'cmb_Somar_Frete_Base_PIS
        '
        cmb_Somar_Frete_Base_PIS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Somar_Frete_Base_PIS.FormattingEnabled = True
        cmb_Somar_Frete_Base_PIS.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Somar_Frete_Base_PIS.Location = New System.Drawing.Point(273, 63)
        cmb_Somar_Frete_Base_PIS.Name = "cmb_Somar_Frete_Base_PIS"
        cmb_Somar_Frete_Base_PIS.Size = New System.Drawing.Size(60, 21)
        cmb_Somar_Frete_Base_PIS.TabIndex = 2
        cmb_Somar_Frete_Base_PIS.Tag = "tag_Somar_Frete_Base_PIS"
        '
        'Label96
        '
        Label96.AutoSize = True
        Label96.Location = New System.Drawing.Point(155, 43)
        Label96.Name = "Label96"
        Label96.Size = New System.Drawing.Size(99, 13)
        Label96.TabIndex = 373
        Label96.Tag = "tag_Somar_IPI_Base_PIS"
        Label96.Text = "Somar IPI Base PIS"
        '
        'cmb_Somar_IPI_Base_PIS
        '
        cmb_Somar_IPI_Base_PIS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Somar_IPI_Base_PIS.FormattingEnabled = True
        cmb_Somar_IPI_Base_PIS.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Somar_IPI_Base_PIS.Location = New System.Drawing.Point(273, 39)
        cmb_Somar_IPI_Base_PIS.Name = "cmb_Somar_IPI_Base_PIS"
        cmb_Somar_IPI_Base_PIS.Size = New System.Drawing.Size(60, 21)
        cmb_Somar_IPI_Base_PIS.TabIndex = 1
        cmb_Somar_IPI_Base_PIS.Tag = "tag_Somar_IPI_Base_PIS"
        '
        'Label94
        '
        Label94.AutoSize = True
        Label94.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label94.Location = New System.Drawing.Point(155, 212)
        Label94.Name = "Label94"
        Label94.Size = New System.Drawing.Size(96, 13)
        Label94.TabIndex = 370
        Label94.Tag = "tag_Regra_Valor_Cofins"
        Label94.Text = "Regra Valor Cofins"
        '
        'btn_Regra_Valor_Cofins
        '
        btn_Regra_Valor_Cofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Regra_Valor_Cofins.Location = New System.Drawing.Point(894, 205)
        btn_Regra_Valor_Cofins.Name = "btn_Regra_Valor_Cofins"
        btn_Regra_Valor_Cofins.Size = New System.Drawing.Size(25, 23)
        btn_Regra_Valor_Cofins.TabIndex = 9
        btn_Regra_Valor_Cofins.Tag = "tag_Regra_Valor_Cofins"
        btn_Regra_Valor_Cofins.Text = "..."
        btn_Regra_Valor_Cofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Regra_Valor_Cofins.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_Cofins
        '
        txt_Regra_Valor_Cofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Regra_Valor_Cofins.Location = New System.Drawing.Point(270, 206)
        txt_Regra_Valor_Cofins.MaxLength = 150
        txt_Regra_Valor_Cofins.Name = "txt_Regra_Valor_Cofins"
        txt_Regra_Valor_Cofins.Size = New System.Drawing.Size(624, 21)
        txt_Regra_Valor_Cofins.TabIndex = 8
        txt_Regra_Valor_Cofins.Tag = "tag_Regra_Valor_Cofins"
        '
        'Label95
        '
        Label95.AutoSize = True
        Label95.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label95.Location = New System.Drawing.Point(104, 188)
        Label95.Name = "Label95"
        Label95.Size = New System.Drawing.Size(147, 13)
        Label95.TabIndex = 369
        Label95.Tag = "tag_Regra_Base_Cofins"
        Label95.Text = "Regra Base de Cálculo Cofins"
        '
        'btn_Regra_Base_Cofins
        '
        btn_Regra_Base_Cofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Regra_Base_Cofins.Location = New System.Drawing.Point(894, 181)
        btn_Regra_Base_Cofins.Name = "btn_Regra_Base_Cofins"
        btn_Regra_Base_Cofins.Size = New System.Drawing.Size(25, 23)
        btn_Regra_Base_Cofins.TabIndex = 7
        btn_Regra_Base_Cofins.Tag = "tag_Regra_Base_Cofins"
        btn_Regra_Base_Cofins.Text = "..."
        btn_Regra_Base_Cofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Regra_Base_Cofins.UseVisualStyleBackColor = True
        '
        'txt_Regra_Base_Cofins
        '
        txt_Regra_Base_Cofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Regra_Base_Cofins.Location = New System.Drawing.Point(270, 182)
        txt_Regra_Base_Cofins.MaxLength = 150
        txt_Regra_Base_Cofins.Name = "txt_Regra_Base_Cofins"
        txt_Regra_Base_Cofins.Size = New System.Drawing.Size(624, 21)
        txt_Regra_Base_Cofins.TabIndex = 6
        txt_Regra_Base_Cofins.Tag = "tag_Regra_Base_Cofins"
        '
        'Label92
        '
        Label92.AutoSize = True
        Label92.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label92.Location = New System.Drawing.Point(172, 165)
        Label92.Name = "Label92"
        Label92.Size = New System.Drawing.Size(82, 13)
        Label92.TabIndex = 364
        Label92.Tag = "tag_Regra_Valor_PIS"
        Label92.Text = "Regra Valor PIS"
        '
        'btn_Regra_Valor_PIS
        '
        btn_Regra_Valor_PIS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Regra_Valor_PIS.Location = New System.Drawing.Point(897, 158)
        btn_Regra_Valor_PIS.Name = "btn_Regra_Valor_PIS"
        btn_Regra_Valor_PIS.Size = New System.Drawing.Size(25, 23)
        btn_Regra_Valor_PIS.TabIndex = 8
        btn_Regra_Valor_PIS.Tag = "tag_Regra_Valor_PIS"
        btn_Regra_Valor_PIS.Text = "..."
        btn_Regra_Valor_PIS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Regra_Valor_PIS.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_PIS
        '
        txt_Regra_Valor_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Regra_Valor_PIS.Location = New System.Drawing.Point(273, 159)
        txt_Regra_Valor_PIS.MaxLength = 150
        txt_Regra_Valor_PIS.Name = "txt_Regra_Valor_PIS"
        txt_Regra_Valor_PIS.Size = New System.Drawing.Size(624, 21)
        txt_Regra_Valor_PIS.TabIndex = 7
        txt_Regra_Valor_PIS.Tag = "tag_Regra_Valor_PIS"
        '
        'Label93
        '
        Label93.AutoSize = True
        Label93.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label93.Location = New System.Drawing.Point(121, 141)
        Label93.Name = "Label93"
        Label93.Size = New System.Drawing.Size(133, 13)
        Label93.TabIndex = 363
        Label93.Tag = "tag_Regra_Base_PIS"
        Label93.Text = "Regra Base de Cálculo PIS"
        '
        'btn_Regra_Base_PIS
        '
        btn_Regra_Base_PIS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Regra_Base_PIS.Location = New System.Drawing.Point(897, 134)
        btn_Regra_Base_PIS.Name = "btn_Regra_Base_PIS"
        btn_Regra_Base_PIS.Size = New System.Drawing.Size(25, 23)
        btn_Regra_Base_PIS.TabIndex = 6
        btn_Regra_Base_PIS.Tag = "tag_Regra_Base_PIS"
        btn_Regra_Base_PIS.Text = "..."
        btn_Regra_Base_PIS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Regra_Base_PIS.UseVisualStyleBackColor = True
        '
        'txt_Regra_Base_PIS
        '
        txt_Regra_Base_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Regra_Base_PIS.Location = New System.Drawing.Point(273, 135)
        txt_Regra_Base_PIS.MaxLength = 150
        txt_Regra_Base_PIS.Name = "txt_Regra_Base_PIS"
        txt_Regra_Base_PIS.Size = New System.Drawing.Size(624, 21)
        txt_Regra_Base_PIS.TabIndex = 5
        txt_Regra_Base_PIS.Tag = "tag_Regra_Base_PIS"
        '
        'Label90
        '
        Label90.AutoSize = True
        Label90.Location = New System.Drawing.Point(78, 114)
        Label90.Name = "Label90"
        Label90.Size = New System.Drawing.Size(173, 13)
        Label90.TabIndex = 356
        Label90.Text = "Calcular Pis/Cofins por Quantidade"
        '
        'cmb_Pis_Cofins_Quantidade
        '
        cmb_Pis_Cofins_Quantidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Pis_Cofins_Quantidade.FormattingEnabled = True
        cmb_Pis_Cofins_Quantidade.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Pis_Cofins_Quantidade.Location = New System.Drawing.Point(270, 110)
        cmb_Pis_Cofins_Quantidade.Name = "cmb_Pis_Cofins_Quantidade"
        cmb_Pis_Cofins_Quantidade.Size = New System.Drawing.Size(60, 21)
        cmb_Pis_Cofins_Quantidade.TabIndex = 4
        '
        'Label86
        '
        Label86.AutoSize = True
        Label86.Location = New System.Drawing.Point(161, 59)
        Label86.Name = "Label86"
        Label86.Size = New System.Drawing.Size(92, 13)
        Label86.TabIndex = 350
        Label86.Text = "Redução ICMS ST"
        '
        'cmb_RedICMSST
        '
        cmb_RedICMSST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_RedICMSST.FormattingEnabled = True
        cmb_RedICMSST.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_RedICMSST.Location = New System.Drawing.Point(272, 55)
        cmb_RedICMSST.Name = "cmb_RedICMSST"
        cmb_RedICMSST.Size = New System.Drawing.Size(60, 21)
        cmb_RedICMSST.TabIndex = 2
        '
        'Label84
        '
        Label84.AutoSize = True
        Label84.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label84.Location = New System.Drawing.Point(120, 118)
        Label84.Name = "Label84"
        Label84.Size = New System.Drawing.Size(131, 13)
        Label84.TabIndex = 345
        Label84.Tag = "tag_Regra_Base_IPI"
        Label84.Text = "Regra Base de Cálculo IPI"
        '
        'btn_Regra_Base_IPI
        '
        btn_Regra_Base_IPI.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Regra_Base_IPI.Location = New System.Drawing.Point(894, 111)
        btn_Regra_Base_IPI.Name = "btn_Regra_Base_IPI"
        btn_Regra_Base_IPI.Size = New System.Drawing.Size(25, 23)
        btn_Regra_Base_IPI.TabIndex = 5
        btn_Regra_Base_IPI.Tag = "tag_Regra_Base_IPI"
        btn_Regra_Base_IPI.Text = "..."
        btn_Regra_Base_IPI.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Regra_Base_IPI.UseVisualStyleBackColor = True
        '
        'txt_Regra_Base_IPI
        '
        txt_Regra_Base_IPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Regra_Base_IPI.Location = New System.Drawing.Point(270, 112)
        txt_Regra_Base_IPI.MaxLength = 150
        txt_Regra_Base_IPI.Name = "txt_Regra_Base_IPI"
        txt_Regra_Base_IPI.Size = New System.Drawing.Size(624, 21)
        txt_Regra_Base_IPI.TabIndex = 4
        txt_Regra_Base_IPI.Tag = "tag_Regra_Base_IPI"
        '
        'Label82
        '
        Label82.AutoSize = True
        Label82.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label82.Location = New System.Drawing.Point(147, 253)
        Label82.Name = "Label82"
        Label82.Size = New System.Drawing.Size(106, 13)
        Label82.TabIndex = 342
        Label82.Tag = "tag_Regra_Valor_ICMSST"
        Label82.Text = "Regra Valor ICMS ST"
        '
        'btn_Regra_Valor_ICMSST
        '
        btn_Regra_Valor_ICMSST.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Regra_Valor_ICMSST.Location = New System.Drawing.Point(897, 246)
        btn_Regra_Valor_ICMSST.Name = "btn_Regra_Valor_ICMSST"
        btn_Regra_Valor_ICMSST.Size = New System.Drawing.Size(25, 23)
        btn_Regra_Valor_ICMSST.TabIndex = 72
        btn_Regra_Valor_ICMSST.Tag = "tag_Regra_Valor_ICMSST"
        btn_Regra_Valor_ICMSST.Text = "..."
        btn_Regra_Valor_ICMSST.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Regra_Valor_ICMSST.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_ICMSST
        '
        txt_Regra_Valor_ICMSST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Regra_Valor_ICMSST.Location = New System.Drawing.Point(272, 247)
        txt_Regra_Valor_ICMSST.MaxLength = 150
        txt_Regra_Valor_ICMSST.Name = "txt_Regra_Valor_ICMSST"
        txt_Regra_Valor_ICMSST.Size = New System.Drawing.Size(624, 21)
        txt_Regra_Valor_ICMSST.TabIndex = 16
        txt_Regra_Valor_ICMSST.Tag = "tag_Regra_Valor_ICMSST"
        '
        'Label83
        '
        Label83.AutoSize = True
        Label83.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label83.Location = New System.Drawing.Point(162, 285)
        Label83.Name = "Label83"
        Label83.Size = New System.Drawing.Size(91, 13)
        Label83.TabIndex = 339
        Label83.Tag = "tag_Regra_Valor_ICMS"
        Label83.Text = "Regra Valor ICMS"
        '
        'btn_Regra_Valor_ICMS
        '
        btn_Regra_Valor_ICMS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Regra_Valor_ICMS.Location = New System.Drawing.Point(896, 278)
        btn_Regra_Valor_ICMS.Name = "btn_Regra_Valor_ICMS"
        btn_Regra_Valor_ICMS.Size = New System.Drawing.Size(25, 23)
        btn_Regra_Valor_ICMS.TabIndex = 70
        btn_Regra_Valor_ICMS.Tag = "tag_Regra_Valor_ICMS"
        btn_Regra_Valor_ICMS.Text = "..."
        btn_Regra_Valor_ICMS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Regra_Valor_ICMS.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_ICMS
        '
        txt_Regra_Valor_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Regra_Valor_ICMS.Location = New System.Drawing.Point(272, 279)
        txt_Regra_Valor_ICMS.MaxLength = 150
        txt_Regra_Valor_ICMS.Name = "txt_Regra_Valor_ICMS"
        txt_Regra_Valor_ICMS.Size = New System.Drawing.Size(624, 21)
        txt_Regra_Valor_ICMS.TabIndex = 24
        txt_Regra_Valor_ICMS.Tag = "tag_Regra_Valor_ICMS"
        '
        'Label81
        '
        Label81.AutoSize = True
        Label81.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label81.Location = New System.Drawing.Point(96, 229)
        Label81.Name = "Label81"
        Label81.Size = New System.Drawing.Size(157, 13)
        Label81.TabIndex = 336
        Label81.Tag = "tag_Regra_Base_ICMSST"
        Label81.Text = "Regra Base de Cálculo ICMS ST"
        '
        'btn_Regra_Base_ICMSST
        '
        btn_Regra_Base_ICMSST.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Regra_Base_ICMSST.Location = New System.Drawing.Point(897, 222)
        btn_Regra_Base_ICMSST.Name = "btn_Regra_Base_ICMSST"
        btn_Regra_Base_ICMSST.Size = New System.Drawing.Size(25, 23)
        btn_Regra_Base_ICMSST.TabIndex = 67
        btn_Regra_Base_ICMSST.Tag = "tag_Regra_Base_ICMSST"
        btn_Regra_Base_ICMSST.Text = "..."
        btn_Regra_Base_ICMSST.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Regra_Base_ICMSST.UseVisualStyleBackColor = True
        '
        'txt_Regra_Base_ICMSST
        '
        txt_Regra_Base_ICMSST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Regra_Base_ICMSST.Location = New System.Drawing.Point(272, 223)
        txt_Regra_Base_ICMSST.MaxLength = 150
        txt_Regra_Base_ICMSST.Name = "txt_Regra_Base_ICMSST"
        txt_Regra_Base_ICMSST.Size = New System.Drawing.Size(624, 21)
        txt_Regra_Base_ICMSST.TabIndex = 14
        txt_Regra_Base_ICMSST.Tag = "tag_Regra_Base_ICMSST"
        '
        'Label80
        '
        Label80.AutoSize = True
        Label80.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label80.Location = New System.Drawing.Point(111, 261)
        Label80.Name = "Label80"
        Label80.Size = New System.Drawing.Size(142, 13)
        Label80.TabIndex = 333
        Label80.Tag = "tag_Regra_Base_ICMS"
        Label80.Text = "Regra Base de Cálculo ICMS"
        '
        'btn_Regra_Base_ICMS
        '
        btn_Regra_Base_ICMS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Regra_Base_ICMS.Location = New System.Drawing.Point(896, 254)
        btn_Regra_Base_ICMS.Name = "btn_Regra_Base_ICMS"
        btn_Regra_Base_ICMS.Size = New System.Drawing.Size(25, 23)
        btn_Regra_Base_ICMS.TabIndex = 65
        btn_Regra_Base_ICMS.Tag = "tag_Regra_Base_ICMS"
        btn_Regra_Base_ICMS.Text = "..."
        btn_Regra_Base_ICMS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Regra_Base_ICMS.UseVisualStyleBackColor = True
        '
        'txt_Regra_Base_ICMS
        '
        txt_Regra_Base_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Regra_Base_ICMS.Location = New System.Drawing.Point(272, 255)
        txt_Regra_Base_ICMS.MaxLength = 150
        txt_Regra_Base_ICMS.Name = "txt_Regra_Base_ICMS"
        txt_Regra_Base_ICMS.Size = New System.Drawing.Size(624, 21)
        txt_Regra_Base_ICMS.TabIndex = 22
        txt_Regra_Base_ICMS.Tag = "tag_Regra_Base_ICMS"
        '
        'Label78
        '
        Label78.AutoSize = True
        Label78.Location = New System.Drawing.Point(34, 131)
        Label78.Name = "Label78"
        Label78.Size = New System.Drawing.Size(219, 13)
        Label78.TabIndex = 327
        Label78.Text = "Deduzir Valor ICMS Normal do Valor ICMS ST"
        '
        'cmb_Deduzir_Icms_Normal_Icms_ST
        '
        cmb_Deduzir_Icms_Normal_Icms_ST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Deduzir_Icms_Normal_Icms_ST.FormattingEnabled = True
        cmb_Deduzir_Icms_Normal_Icms_ST.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Deduzir_Icms_Normal_Icms_ST.Location = New System.Drawing.Point(272, 127)
        cmb_Deduzir_Icms_Normal_Icms_ST.Name = "cmb_Deduzir_Icms_Normal_Icms_ST"
        cmb_Deduzir_Icms_Normal_Icms_ST.Size = New System.Drawing.Size(60, 21)
        cmb_Deduzir_Icms_Normal_Icms_ST.TabIndex = 8
        '
        'Label77
        '
        Label77.AutoSize = True
        Label77.Location = New System.Drawing.Point(118, 163)
        Label77.Name = "Label77"
        Label77.Size = New System.Drawing.Size(135, 13)
        Label77.TabIndex = 325
        Label77.Text = "Somar Valor ICMS Total NF"
        '
        'cmb_Soma_ICMS_Total_NF
        '
        cmb_Soma_ICMS_Total_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Soma_ICMS_Total_NF.FormattingEnabled = True
        cmb_Soma_ICMS_Total_NF.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Soma_ICMS_Total_NF.Location = New System.Drawing.Point(272, 159)
        cmb_Soma_ICMS_Total_NF.Name = "cmb_Soma_ICMS_Total_NF"
        cmb_Soma_ICMS_Total_NF.Size = New System.Drawing.Size(60, 21)
        cmb_Soma_ICMS_Total_NF.TabIndex = 17
        '
        'Label76
        '
        Label76.AutoSize = True
        Label76.Location = New System.Drawing.Point(115, 68)
        Label76.Name = "Label76"
        Label76.Size = New System.Drawing.Size(136, 13)
        Label76.TabIndex = 323
        Label76.Text = "Somar Valor Frete Base IPI"
        '
        'cmb_Soma_Frete_BIPI
        '
        cmb_Soma_Frete_BIPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Soma_Frete_BIPI.FormattingEnabled = True
        cmb_Soma_Frete_BIPI.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Soma_Frete_BIPI.Location = New System.Drawing.Point(270, 64)
        cmb_Soma_Frete_BIPI.Name = "cmb_Soma_Frete_BIPI"
        cmb_Soma_Frete_BIPI.Size = New System.Drawing.Size(60, 21)
        cmb_Soma_Frete_BIPI.TabIndex = 2
        '
        'Label75
        '
        Label75.AutoSize = True
        Label75.Location = New System.Drawing.Point(89, 155)
        Label75.Name = "Label75"
        Label75.Size = New System.Drawing.Size(164, 13)
        Label75.TabIndex = 321
        Label75.Text = "Calcular Pauta Somente ICMS ST"
        '
        'cmb_Pauta_Somente_ICMSST
        '
        cmb_Pauta_Somente_ICMSST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Pauta_Somente_ICMSST.FormattingEnabled = True
        cmb_Pauta_Somente_ICMSST.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Pauta_Somente_ICMSST.Location = New System.Drawing.Point(272, 151)
        cmb_Pauta_Somente_ICMSST.Name = "cmb_Pauta_Somente_ICMSST"
        cmb_Pauta_Somente_ICMSST.Size = New System.Drawing.Size(60, 21)
        cmb_Pauta_Somente_ICMSST.TabIndex = 10
        '
        'Label72
        '
        Label72.AutoSize = True
        Label72.Location = New System.Drawing.Point(88, 115)
        Label72.Name = "Label72"
        Label72.Size = New System.Drawing.Size(165, 13)
        Label72.TabIndex = 316
        Label72.Text = "Somar Outros Valores Base ICMS"
        '
        'cmb_Outros_Valores_BaseICMS
        '
        cmb_Outros_Valores_BaseICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Outros_Valores_BaseICMS.FormattingEnabled = True
        cmb_Outros_Valores_BaseICMS.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Outros_Valores_BaseICMS.Location = New System.Drawing.Point(272, 111)
        cmb_Outros_Valores_BaseICMS.Name = "cmb_Outros_Valores_BaseICMS"
        cmb_Outros_Valores_BaseICMS.Size = New System.Drawing.Size(60, 21)
        cmb_Outros_Valores_BaseICMS.TabIndex = 13
        '
        'Label70
        '
        Label70.AutoSize = True
        Label70.Location = New System.Drawing.Point(106, 67)
        Label70.Name = "Label70"
        Label70.Size = New System.Drawing.Size(147, 13)
        Label70.TabIndex = 314
        Label70.Text = "Somar Valor Frete Base ICMS"
        '
        'cmb_Frete_BaseICMS
        '
        cmb_Frete_BaseICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Frete_BaseICMS.FormattingEnabled = True
        cmb_Frete_BaseICMS.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Frete_BaseICMS.Location = New System.Drawing.Point(272, 63)
        cmb_Frete_BaseICMS.Name = "cmb_Frete_BaseICMS"
        cmb_Frete_BaseICMS.Size = New System.Drawing.Size(60, 21)
        cmb_Frete_BaseICMS.TabIndex = 9
        '
        'Label29
        '
        Label29.AutoSize = True
        Label29.Location = New System.Drawing.Point(130, 107)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(123, 13)
        Label29.TabIndex = 253
        Label29.Text = "Somar IPI Base ICMS ST"
        '
        'cmb_IPI_BaseICMSST
        '
        cmb_IPI_BaseICMSST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_IPI_BaseICMSST.FormattingEnabled = True
        cmb_IPI_BaseICMSST.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_IPI_BaseICMSST.Location = New System.Drawing.Point(272, 103)
        cmb_IPI_BaseICMSST.Name = "cmb_IPI_BaseICMSST"
        cmb_IPI_BaseICMSST.Size = New System.Drawing.Size(60, 21)
        cmb_IPI_BaseICMSST.TabIndex = 6
        '
        'Label62
        '
        Label62.AutoSize = True
        Label62.Location = New System.Drawing.Point(192, 44)
        Label62.Name = "Label62"
        Label62.Size = New System.Drawing.Size(59, 13)
        Label62.TabIndex = 245
        Label62.Text = "Credita IPI"
        '
        'cmb_Credito_IPI
        '
        cmb_Credito_IPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Credito_IPI.FormattingEnabled = True
        cmb_Credito_IPI.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Credito_IPI.Location = New System.Drawing.Point(270, 40)
        cmb_Credito_IPI.Name = "cmb_Credito_IPI"
        cmb_Credito_IPI.Size = New System.Drawing.Size(60, 21)
        cmb_Credito_IPI.TabIndex = 1
        '
        'Label58
        '
        Label58.AutoSize = True
        Label58.Location = New System.Drawing.Point(114, 210)
        Label58.Name = "Label58"
        Label58.Size = New System.Drawing.Size(139, 13)
        Label58.TabIndex = 182
        Label58.Text = "Diferimento Parcial de ICMS"
        '
        'cmb_Diferimento_ICMS
        '
        cmb_Diferimento_ICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Diferimento_ICMS.FormattingEnabled = True
        cmb_Diferimento_ICMS.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Diferimento_ICMS.Location = New System.Drawing.Point(272, 207)
        cmb_Diferimento_ICMS.Name = "cmb_Diferimento_ICMS"
        cmb_Diferimento_ICMS.Size = New System.Drawing.Size(60, 21)
        cmb_Diferimento_ICMS.TabIndex = 19
        '
        'Label39
        '
        Label39.AutoSize = True
        Label39.Location = New System.Drawing.Point(156, 139)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(97, 13)
        Label39.TabIndex = 160
        Label39.Text = "ICMS Pró-Emprego"
        '
        'cmb_PreEmprego
        '
        cmb_PreEmprego.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_PreEmprego.FormattingEnabled = True
        cmb_PreEmprego.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_PreEmprego.Location = New System.Drawing.Point(272, 135)
        cmb_PreEmprego.Name = "cmb_PreEmprego"
        cmb_PreEmprego.Size = New System.Drawing.Size(60, 21)
        cmb_PreEmprego.TabIndex = 15
        '
        'Label15
        '
        Label15.AutoSize = True
        Label15.Location = New System.Drawing.Point(98, 35)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(155, 13)
        Label15.TabIndex = 147
        Label15.Text = "Calcular Substituição Tributária"
        '
        'cmb_SubTributaria
        '
        cmb_SubTributaria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_SubTributaria.FormattingEnabled = True
        cmb_SubTributaria.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_SubTributaria.Location = New System.Drawing.Point(272, 31)
        cmb_SubTributaria.Name = "cmb_SubTributaria"
        cmb_SubTributaria.Size = New System.Drawing.Size(60, 21)
        cmb_SubTributaria.TabIndex = 0
        '
        'Label32
        '
        Label32.AutoSize = True
        Label32.Location = New System.Drawing.Point(145, 91)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(108, 13)
        Label32.TabIndex = 139
        Label32.Text = "Somar IPI Base ICMS"
        '
        'cmb_IPI_BaseICMS
        '
        cmb_IPI_BaseICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_IPI_BaseICMS.FormattingEnabled = True
        cmb_IPI_BaseICMS.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_IPI_BaseICMS.Location = New System.Drawing.Point(272, 87)
        cmb_IPI_BaseICMS.Name = "cmb_IPI_BaseICMS"
        cmb_IPI_BaseICMS.Size = New System.Drawing.Size(60, 21)
        cmb_IPI_BaseICMS.TabIndex = 11
        '
        'Label26
        '
        Label26.AutoSize = True
        Label26.Location = New System.Drawing.Point(176, 43)
        Label26.Name = "Label26"
        Label26.Size = New System.Drawing.Size(77, 13)
        Label26.TabIndex = 133
        Label26.Text = "Redução ICMS"
        '
        'cmb_RedICMS
        '
        cmb_RedICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_RedICMS.FormattingEnabled = True
        cmb_RedICMS.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_RedICMS.Location = New System.Drawing.Point(272, 39)
        cmb_RedICMS.Name = "cmb_RedICMS"
        cmb_RedICMS.Size = New System.Drawing.Size(60, 21)
        cmb_RedICMS.TabIndex = 7
        '
        'Label21
        '
        Label21.AutoSize = True
        Label21.Location = New System.Drawing.Point(173, 18)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(78, 13)
        Label21.TabIndex = 129
        Label21.Text = "Calcular Cofins"
        '
        'cmb_Cofins
        '
        cmb_Cofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Cofins.FormattingEnabled = True
        cmb_Cofins.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Cofins.Location = New System.Drawing.Point(270, 14)
        cmb_Cofins.Name = "cmb_Cofins"
        cmb_Cofins.Size = New System.Drawing.Size(60, 21)
        cmb_Cofins.TabIndex = 0
        '
        'Label22
        '
        Label22.AutoSize = True
        Label22.Location = New System.Drawing.Point(189, 20)
        Label22.Name = "Label22"
        Label22.Size = New System.Drawing.Size(62, 13)
        Label22.TabIndex = 127
        Label22.Text = "Calcular IPI"
        '
        'cmb_IPI
        '
        cmb_IPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_IPI.FormattingEnabled = True
        cmb_IPI.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_IPI.Location = New System.Drawing.Point(270, 16)
        cmb_IPI.Name = "cmb_IPI"
        cmb_IPI.Size = New System.Drawing.Size(60, 21)
        cmb_IPI.TabIndex = 0
        '
        'Label19
        '
        Label19.AutoSize = True
        Label19.Location = New System.Drawing.Point(190, 19)
        Label19.Name = "Label19"
        Label19.Size = New System.Drawing.Size(64, 13)
        Label19.TabIndex = 123
        Label19.Text = "Calcular PIS"
        '
        'cmb_PIS
        '
        cmb_PIS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_PIS.FormattingEnabled = True
        cmb_PIS.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_PIS.Location = New System.Drawing.Point(273, 15)
        cmb_PIS.Name = "cmb_PIS"
        cmb_PIS.Size = New System.Drawing.Size(60, 21)
        cmb_PIS.TabIndex = 0
        '
        'Label20
        '
        Label20.AutoSize = True
        Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label20.Location = New System.Drawing.Point(214, 172)
        Label20.Name = "Label20"
        Label20.Size = New System.Drawing.Size(37, 13)
        Label20.TabIndex = 121
        Label20.Text = "Ativo"
        '
        'cmb_Ativo
        '
        cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Ativo.FormattingEnabled = True
        cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Ativo.Location = New System.Drawing.Point(277, 169)
        cmb_Ativo.Name = "cmb_Ativo"
        cmb_Ativo.Size = New System.Drawing.Size(57, 21)
        cmb_Ativo.TabIndex = 8
        '
        'Label60
        '
        Label60.AutoSize = True
        Label60.Location = New System.Drawing.Point(61, 24)
        Label60.Name = "Label60"
        Label60.Size = New System.Drawing.Size(190, 13)
        Label60.TabIndex = 241
        Label60.Tag = "tag_Zera_Base_Valor_ICMS"
        Label60.Text = "Zerar Base de Cálculo e Valor do ICMS"
        '
        'cmb_Zera_Base_Valor_ICMS
        '
        cmb_Zera_Base_Valor_ICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Zera_Base_Valor_ICMS.FormattingEnabled = True
        cmb_Zera_Base_Valor_ICMS.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Zera_Base_Valor_ICMS.Location = New System.Drawing.Point(270, 20)
        cmb_Zera_Base_Valor_ICMS.Name = "cmb_Zera_Base_Valor_ICMS"
        cmb_Zera_Base_Valor_ICMS.Size = New System.Drawing.Size(60, 21)
        cmb_Zera_Base_Valor_ICMS.TabIndex = 0
        cmb_Zera_Base_Valor_ICMS.Tag = "tag_Zera_Base_Valor_ICMS"
        '
        'Label63
        '
        Label63.AutoSize = True
        Label63.Location = New System.Drawing.Point(137, 93)
        Label63.Name = "Label63"
        Label63.Size = New System.Drawing.Size(111, 13)
        Label63.TabIndex = 247
        Label63.Text = "Tipo Débito Pis/Cofins"
        '
        'gb_Opcoes_Integracao
        '
        gb_Opcoes_Integracao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        gb_Opcoes_Integracao.Controls.Add(Me.lblDescricaoContaContabilEDF)
        gb_Opcoes_Integracao.Controls.Add(Me.txt_ContaContabilEDF)
        gb_Opcoes_Integracao.Controls.Add(Me.btn_ContaContabilEDF)
        gb_Opcoes_Integracao.Controls.Add(Me.Label192)
        gb_Opcoes_Integracao.Controls.Add(Me.txtCodigoBeneficioPresumido)
        gb_Opcoes_Integracao.Controls.Add(Me.btnBeneficioPresumido)
        gb_Opcoes_Integracao.Controls.Add(Me.txt_Operacao)
        gb_Opcoes_Integracao.Controls.Add(Me.lblBeneficioPresumido)
        gb_Opcoes_Integracao.Controls.Add(Me.btn_Operacao)
        gb_Opcoes_Integracao.Controls.Add(Me.Label183)
        gb_Opcoes_Integracao.Controls.Add(Me.lbl_Operacao)
        gb_Opcoes_Integracao.Controls.Add(Me.Label157)
        gb_Opcoes_Integracao.Controls.Add(Me.Label152)
        gb_Opcoes_Integracao.Controls.Add(Me.Label151)
        gb_Opcoes_Integracao.Controls.Add(Me.lbl_DescricaoAnexo)
        gb_Opcoes_Integracao.Controls.Add(Me.btn_Anexo)
        gb_Opcoes_Integracao.Controls.Add(Me.txt_Anexo)
        gb_Opcoes_Integracao.Controls.Add(Me.cmb_TipoAnexo)
        gb_Opcoes_Integracao.Controls.Add(Me.Label130)
        gb_Opcoes_Integracao.Controls.Add(Me.cmbGerarDadosCreditoPresumido)
        gb_Opcoes_Integracao.Controls.Add(Me.cmb_Gerar_C197_Automatico)
        gb_Opcoes_Integracao.Controls.Add(Me.Label172)
        gb_Opcoes_Integracao.Controls.Add(Me.Label129)
        gb_Opcoes_Integracao.Controls.Add(Me.Label108)
        gb_Opcoes_Integracao.Controls.Add(Me.cmb_TipoImpostoIntegracao)
        gb_Opcoes_Integracao.Controls.Add(Me.Label101)
        gb_Opcoes_Integracao.Controls.Add(Me.cmb_Antecipacao_ST)
        gb_Opcoes_Integracao.Controls.Add(Me.lbl_Operacao_ST)
        gb_Opcoes_Integracao.Controls.Add(Me.txt_Operacao_ST)
        gb_Opcoes_Integracao.Controls.Add(Me.btn_Operacao_ST)
        gb_Opcoes_Integracao.Controls.Add(Me.Label103)
        gb_Opcoes_Integracao.Controls.Add(Me.Label38)
        gb_Opcoes_Integracao.Controls.Add(Me.cmb_Diferenca_Base_Valor_Contabil)
        gb_Opcoes_Integracao.Controls.Add(Me.Label37)
        gb_Opcoes_Integracao.Controls.Add(Me.cmb_Base_Icms_Zero)
        gb_Opcoes_Integracao.Controls.Add(Me.txtPercentualCreditoPresumido)
        gb_Opcoes_Integracao.Controls.Add(Me.Label173)
        gb_Opcoes_Integracao.Location = New System.Drawing.Point(13, 3)
        gb_Opcoes_Integracao.Name = "gb_Opcoes_Integracao"
        gb_Opcoes_Integracao.Size = New System.Drawing.Size(1148, 335)
        gb_Opcoes_Integracao.TabIndex = 0
        gb_Opcoes_Integracao.TabStop = False
        gb_Opcoes_Integracao.Tag = "tag_Opcoes_Integracao_Fiscal"
        gb_Opcoes_Integracao.Text = " Opções de Integração Fiscal"
        '
        'lblDescricaoContaContabilEDF
        '
        Me.lblDescricaoContaContabilEDF.AutoSize = True
        Me.lblDescricaoContaContabilEDF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricaoContaContabilEDF.Location = New System.Drawing.Point(358, 165)
        Me.lblDescricaoContaContabilEDF.Name = "lblDescricaoContaContabilEDF"
        Me.lblDescricaoContaContabilEDF.Size = New System.Drawing.Size(291, 13)
        Me.lblDescricaoContaContabilEDF.TabIndex = 430
        Me.lblDescricaoContaContabilEDF.Text = "CONTA CONTÁBIL DEBITADA/CREDITADA EFD CONT."
        '
        'txt_ContaContabilEDF
        '
        Me.txt_ContaContabilEDF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContaContabilEDF.Location = New System.Drawing.Point(270, 161)
        Me.txt_ContaContabilEDF.Name = "txt_ContaContabilEDF"
        Me.txt_ContaContabilEDF.Size = New System.Drawing.Size(60, 21)
        Me.txt_ContaContabilEDF.TabIndex = 428
        Me.txt_ContaContabilEDF.Tag = "tag_Operacao_ST"
        Me.txt_ContaContabilEDF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_ContaContabilEDF
        '
        Me.btn_ContaContabilEDF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ContaContabilEDF.Location = New System.Drawing.Point(331, 160)
        Me.btn_ContaContabilEDF.Name = "btn_ContaContabilEDF"
        Me.btn_ContaContabilEDF.Size = New System.Drawing.Size(25, 23)
        Me.btn_ContaContabilEDF.TabIndex = 429
        Me.btn_ContaContabilEDF.TabStop = False
        Me.btn_ContaContabilEDF.Tag = "tag_Operacao_ST"
        Me.btn_ContaContabilEDF.Text = "..."
        Me.btn_ContaContabilEDF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_ContaContabilEDF.UseVisualStyleBackColor = True
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label192.Location = New System.Drawing.Point(24, 165)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(227, 13)
        Me.Label192.TabIndex = 431
        Me.Label192.Tag = ""
        Me.Label192.Text = "Conta Contábil Debitada/Creditada EFD Cont."
        '
        'txtCodigoBeneficioPresumido
        '
        Me.txtCodigoBeneficioPresumido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoBeneficioPresumido.Location = New System.Drawing.Point(270, 311)
        Me.txtCodigoBeneficioPresumido.Name = "txtCodigoBeneficioPresumido"
        Me.txtCodigoBeneficioPresumido.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigoBeneficioPresumido.TabIndex = 424
        Me.txtCodigoBeneficioPresumido.Tag = "tag_Operacao"
        Me.txtCodigoBeneficioPresumido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnBeneficioPresumido
        '
        Me.btnBeneficioPresumido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBeneficioPresumido.Location = New System.Drawing.Point(331, 310)
        Me.btnBeneficioPresumido.Name = "btnBeneficioPresumido"
        Me.btnBeneficioPresumido.Size = New System.Drawing.Size(25, 23)
        Me.btnBeneficioPresumido.TabIndex = 425
        Me.btnBeneficioPresumido.Tag = "tag_Operacao"
        Me.btnBeneficioPresumido.Text = "..."
        Me.btnBeneficioPresumido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBeneficioPresumido.UseVisualStyleBackColor = True
        '
        'txt_Operacao
        '
        Me.txt_Operacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Operacao.Location = New System.Drawing.Point(270, 234)
        Me.txt_Operacao.Name = "txt_Operacao"
        Me.txt_Operacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Operacao.TabIndex = 424
        Me.txt_Operacao.Tag = "tag_Operacao"
        Me.txt_Operacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblBeneficioPresumido
        '
        Me.lblBeneficioPresumido.AutoSize = True
        Me.lblBeneficioPresumido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBeneficioPresumido.Location = New System.Drawing.Point(358, 316)
        Me.lblBeneficioPresumido.Name = "lblBeneficioPresumido"
        Me.lblBeneficioPresumido.Size = New System.Drawing.Size(67, 13)
        Me.lblBeneficioPresumido.TabIndex = 427
        Me.lblBeneficioPresumido.Text = "OPERACAO"
        '
        'btn_Operacao
        '
        Me.btn_Operacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Operacao.Location = New System.Drawing.Point(331, 233)
        Me.btn_Operacao.Name = "btn_Operacao"
        Me.btn_Operacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Operacao.TabIndex = 425
        Me.btn_Operacao.Tag = "tag_Operacao"
        Me.btn_Operacao.Text = "..."
        Me.btn_Operacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Operacao.UseVisualStyleBackColor = True
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label183.Location = New System.Drawing.Point(118, 315)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(130, 13)
        Me.Label183.TabIndex = 426
        Me.Label183.Tag = "tag_Operacao"
        Me.Label183.Text = "Código Crédito Presumido"
        '
        'lbl_Operacao
        '
        Me.lbl_Operacao.AutoSize = True
        Me.lbl_Operacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Operacao.Location = New System.Drawing.Point(358, 238)
        Me.lbl_Operacao.Name = "lbl_Operacao"
        Me.lbl_Operacao.Size = New System.Drawing.Size(67, 13)
    End Sub

End Class
