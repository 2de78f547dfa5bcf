Partial Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.GroupBox1.Controls.Add(Me.ed_VlTotal_Qtde)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.ed_VlICMS_Subst)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.ed_VlTotal_Desconto)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.ed_VlServicos)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.ed_VlIPI)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.ed_VlProdutos)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.ed_NrItens)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 630)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1444, 111)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " VALORES TOTAIS "
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(370, 62)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(99, 13)
        Me.Label19.TabIndex = 151
        Me.Label19.Text = "VL. IBS MUNICIPAL"
        '
        'ed_ValorIbsMunicipal
        '
        Me.ed_ValorIbsMunicipal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_ValorIbsMunicipal.Location = New System.Drawing.Point(364, 78)
        Me.ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
        Me.ed_ValorIbsMunicipal.Size = New System.Drawing.Size(105, 21)
        Me.ed_ValorIbsMunicipal.TabIndex = 150
        Me.ed_ValorIbsMunicipal.Text = "0,00"
        Me.ed_ValorIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(164, 62)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(83, 13)
        Me.Label30.TabIndex = 149
        Me.Label30.Text = "VL. IMP. SELET."
        '
        'ed_ValorImpostoSeletivo
        '
        Me.ed_ValorImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_ValorImpostoSeletivo.Location = New System.Drawing.Point(157, 78)
        Me.ed_ValorImpostoSeletivo.Name = "ed_ValorImpostoSeletivo"
        Me.ed_ValorImpostoSeletivo.Size = New System.Drawing.Size(90, 21)
        Me.ed_ValorImpostoSeletivo.TabIndex = 148
        Me.ed_ValorImpostoSeletivo.Text = "0,00"
        Me.ed_ValorImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(485, 62)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(95, 13)
        Me.Label31.TabIndex = 147
        Me.Label31.Text = "VL. IBS ESTADUAL"
        '
        'ed_ValorIbsEstadual
        '
        Me.ed_ValorIbsEstadual.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_ValorIbsEstadual.Location = New System.Drawing.Point(475, 78)
        Me.ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
        Me.ed_ValorIbsEstadual.Size = New System.Drawing.Size(105, 21)
        Me.ed_ValorIbsEstadual.TabIndex = 146
        Me.ed_ValorIbsEstadual.Text = "0,00"
        Me.ed_ValorIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(266, 62)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(92, 13)
        Me.Label32.TabIndex = 145
        Me.Label32.Text = "VL. BASE IBS/CBS"
        '
        'ed_ValorBaseIbsCbs
        '
        Me.ed_ValorBaseIbsCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseIbsCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_ValorBaseIbsCbs.Location = New System.Drawing.Point(253, 78)
        Me.ed_ValorBaseIbsCbs.Name = "ed_ValorBaseIbsCbs"
        Me.ed_ValorBaseIbsCbs.Size = New System.Drawing.Size(105, 21)
        Me.ed_ValorBaseIbsCbs.TabIndex = 144
        Me.ed_ValorBaseIbsCbs.Text = "0,00"
        Me.ed_ValorBaseIbsCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(40, 62)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(111, 13)
        Me.Label33.TabIndex = 143
        Me.Label33.Text = "VL. BASE IMP. SELET."
        '
        'ed_ValorBaseImpostoSeletivo
        '
        Me.ed_ValorBaseImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_ValorBaseImpostoSeletivo.Location = New System.Drawing.Point(46, 78)
        Me.ed_ValorBaseImpostoSeletivo.Name = "ed_ValorBaseImpostoSeletivo"
        Me.ed_ValorBaseImpostoSeletivo.Size = New System.Drawing.Size(105, 21)
        Me.ed_ValorBaseImpostoSeletivo.TabIndex = 140
        Me.ed_ValorBaseImpostoSeletivo.Text = "0,00"
        Me.ed_ValorBaseImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(647, 62)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(44, 13)
        Me.Label34.TabIndex = 142
        Me.Label34.Text = "VL. CBS"
        '
        'ed_ValorCbs
        '
        Me.ed_ValorCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_ValorCbs.Location = New System.Drawing.Point(586, 78)
        Me.ed_ValorCbs.Name = "ed_ValorCbs"
        Me.ed_ValorCbs.Size = New System.Drawing.Size(105, 21)
        Me.ed_ValorCbs.TabIndex = 141
        Me.ed_ValorCbs.Text = "0,00"
        Me.ed_ValorCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(365, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 139
        Me.Label16.Text = "VL. FCP ST"
        '
        'edVlFcpSt
        '
        Me.edVlFcpSt.BackColor = System.Drawing.SystemColors.Window
        Me.edVlFcpSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.edVlFcpSt.Location = New System.Drawing.Point(334, 35)
        Me.edVlFcpSt.Name = "edVlFcpSt"
        Me.edVlFcpSt.Size = New System.Drawing.Size(90, 21)
        Me.edVlFcpSt.TabIndex = 138
        Me.edVlFcpSt.Text = "0,00"
        Me.edVlFcpSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(198, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(32, 13)
        Me.Label9.TabIndex = 137
        Me.Label9.Text = "ICMS"
        '
        'ed_VlICMS
        '
        Me.ed_VlICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_VlICMS.Location = New System.Drawing.Point(142, 35)
        Me.ed_VlICMS.Name = "ed_VlICMS"
        Me.ed_VlICMS.Size = New System.Drawing.Size(90, 21)
        Me.ed_VlICMS.TabIndex = 136
        Me.ed_VlICMS.Text = "0,00"
        Me.ed_VlICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnl_Media_Valores
        '
        Me.pnl_Media_Valores.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_Media_Valores.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Media_Valores.Controls.Add(Me.ed_PrTotal_Media_Margem)
        Me.pnl_Media_Valores.Controls.Add(Me.lab_VlTotal_Media_Margem)
        Me.pnl_Media_Valores.Controls.Add(Me.lab_PrTotal_Media_Margem)
        Me.pnl_Media_Valores.Controls.Add(Me.ed_VlTotal_Media_Margem)
        Me.pnl_Media_Valores.Controls.Add(Me.ed_VlTotal_Media_Lucro)
        Me.pnl_Media_Valores.Controls.Add(Me.lab_VlTotal_Media_Lucro)
        Me.pnl_Media_Valores.Location = New System.Drawing.Point(1082, 24)
        Me.pnl_Media_Valores.Name = "pnl_Media_Valores"
        Me.pnl_Media_Valores.Size = New System.Drawing.Size(354, 75)
        Me.pnl_Media_Valores.TabIndex = 135
        '
        'ed_PrTotal_Media_Margem
        '
        Me.ed_PrTotal_Media_Margem.BackColor = System.Drawing.SystemColors.Window
        Me.ed_PrTotal_Media_Margem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_PrTotal_Media_Margem.Location = New System.Drawing.Point(231, 34)
        Me.ed_PrTotal_Media_Margem.Name = "ed_PrTotal_Media_Margem"
        Me.ed_PrTotal_Media_Margem.Size = New System.Drawing.Size(110, 21)
        Me.ed_PrTotal_Media_Margem.TabIndex = 125
        Me.ed_PrTotal_Media_Margem.Text = "0,00"
        Me.ed_PrTotal_Media_Margem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlTotal_Media_Margem
        '
        Me.lab_VlTotal_Media_Margem.AutoSize = True
        Me.lab_VlTotal_Media_Margem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlTotal_Media_Margem.Location = New System.Drawing.Point(128, 18)
        Me.lab_VlTotal_Media_Margem.Name = "lab_VlTotal_Media_Margem"
        Me.lab_VlTotal_Media_Margem.Size = New System.Drawing.Size(100, 13)
        Me.lab_VlTotal_Media_Margem.TabIndex = 128
        Me.lab_VlTotal_Media_Margem.Text = "Média Margem (R$)"
        '
        'lab_PrTotal_Media_Margem
        '
        Me.lab_PrTotal_Media_Margem.AutoSize = True
        Me.lab_PrTotal_Media_Margem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrTotal_Media_Margem.Location = New System.Drawing.Point(243, 18)
        Me.lab_PrTotal_Media_Margem.Name = "lab_PrTotal_Media_Margem"
        Me.lab_PrTotal_Media_Margem.Size = New System.Drawing.Size(98, 13)
        Me.lab_PrTotal_Media_Margem.TabIndex = 126
        Me.lab_PrTotal_Media_Margem.Text = "Média Margem (%)"
        '
        'ed_VlTotal_Media_Margem
        '
        Me.ed_VlTotal_Media_Margem.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal_Media_Margem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Media_Margem.Location = New System.Drawing.Point(118, 34)
        Me.ed_VlTotal_Media_Margem.Name = "ed_VlTotal_Media_Margem"
        Me.ed_VlTotal_Media_Margem.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlTotal_Media_Margem.TabIndex = 124
        Me.ed_VlTotal_Media_Margem.Text = "0,00"
        Me.ed_VlTotal_Media_Margem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlTotal_Media_Lucro
        '
        Me.ed_VlTotal_Media_Lucro.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal_Media_Lucro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Media_Lucro.Location = New System.Drawing.Point(5, 34)
        Me.ed_VlTotal_Media_Lucro.Name = "ed_VlTotal_Media_Lucro"
        Me.ed_VlTotal_Media_Lucro.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlTotal_Media_Lucro.TabIndex = 123
        Me.ed_VlTotal_Media_Lucro.Text = "0,00"
        Me.ed_VlTotal_Media_Lucro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlTotal_Media_Lucro
        '
        Me.lab_VlTotal_Media_Lucro.AutoSize = True
        Me.lab_VlTotal_Media_Lucro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlTotal_Media_Lucro.Location = New System.Drawing.Point(29, 18)
        Me.lab_VlTotal_Media_Lucro.Name = "lab_VlTotal_Media_Lucro"
        Me.lab_VlTotal_Media_Lucro.Size = New System.Drawing.Size(86, 13)
        Me.lab_VlTotal_Media_Lucro.TabIndex = 127
        Me.lab_VlTotal_Media_Lucro.Text = "Média Lucro (%)"
        '
        'ed_VlTotalNF
        '
        Me.ed_VlTotalNF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotalNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_VlTotalNF.Location = New System.Drawing.Point(697, 78)
        Me.ed_VlTotalNF.Name = "ed_VlTotalNF"
        Me.ed_VlTotalNF.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlTotalNF.TabIndex = 134
        Me.ed_VlTotalNF.Text = "0,00"
        Me.ed_VlTotalNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label25.Location = New System.Drawing.Point(751, 62)
        Me.Label25.Margin = New System.Windows.Forms.Padding(0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(57, 13)
        Me.Label25.TabIndex = 133
        Me.Label25.Text = "VL. TOTAL"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(447, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(73, 13)
        Me.Label13.TabIndex = 131
        Me.Label13.Text = "TOTAL QTDE."
        '
        'ed_VlTotal_Qtde
        '
        Me.ed_VlTotal_Qtde.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal_Qtde.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_VlTotal_Qtde.Location = New System.Drawing.Point(430, 35)
        Me.ed_VlTotal_Qtde.Name = "ed_VlTotal_Qtde"
        Me.ed_VlTotal_Qtde.Size = New System.Drawing.Size(90, 21)
        Me.ed_VlTotal_Qtde.TabIndex = 130
        Me.ed_VlTotal_Qtde.Text = "0,00"
        Me.ed_VlTotal_Qtde.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(258, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 13)
        Me.Label12.TabIndex = 122
        Me.Label12.Text = "ICMS SUBST."
        '
        'ed_VlICMS_Subst
        '
        Me.ed_VlICMS_Subst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS_Subst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_VlICMS_Subst.Location = New System.Drawing.Point(238, 35)
        Me.ed_VlICMS_Subst.Name = "ed_VlICMS_Subst"
        Me.ed_VlICMS_Subst.Size = New System.Drawing.Size(90, 21)
        Me.ed_VlICMS_Subst.TabIndex = 121
        Me.ed_VlICMS_Subst.Text = "0,00"
        Me.ed_VlICMS_Subst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(739, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(69, 13)
        Me.Label21.TabIndex = 120
        Me.Label21.Text = "DESC. ITENS"
        '
        'ed_VlTotal_Desconto
        '
        Me.ed_VlTotal_Desconto.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal_Desconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_VlTotal_Desconto.Location = New System.Drawing.Point(718, 35)
        Me.ed_VlTotal_Desconto.Name = "ed_VlTotal_Desconto"
        Me.ed_VlTotal_Desconto.Size = New System.Drawing.Size(90, 21)
        Me.ed_VlTotal_Desconto.TabIndex = 119
        Me.ed_VlTotal_Desconto.Text = "0,00"
        Me.ed_VlTotal_Desconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(655, 19)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(57, 13)
        Me.Label20.TabIndex = 118
        Me.Label20.Text = "SERVIÇOS"
        '
        'ed_VlServicos
        '
        Me.ed_VlServicos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlServicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_VlServicos.Location = New System.Drawing.Point(622, 35)
        Me.ed_VlServicos.Name = "ed_VlServicos"
        Me.ed_VlServicos.Size = New System.Drawing.Size(90, 21)
        Me.ed_VlServicos.TabIndex = 2
        Me.ed_VlServicos.Text = "0,00"
        Me.ed_VlServicos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(115, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(21, 13)
        Me.Label18.TabIndex = 116
        Me.Label18.Text = "IPI"
        '
        'ed_VlIPI
        '
        Me.ed_VlIPI.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_VlIPI.Location = New System.Drawing.Point(46, 35)
        Me.ed_VlIPI.Name = "ed_VlIPI"
        Me.ed_VlIPI.Size = New System.Drawing.Size(90, 21)
        Me.ed_VlIPI.TabIndex = 0
        Me.ed_VlIPI.Text = "0,00"
        Me.ed_VlIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(554, 19)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(62, 13)
        Me.Label28.TabIndex = 114
        Me.Label28.Text = "PRODUTOS"
        '
        'ed_VlProdutos
        '
        Me.ed_VlProdutos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_VlProdutos.Location = New System.Drawing.Point(526, 35)
        Me.ed_VlProdutos.Name = "ed_VlProdutos"
        Me.ed_VlProdutos.Size = New System.Drawing.Size(90, 21)
        Me.ed_VlProdutos.TabIndex = 1
        Me.ed_VlProdutos.Text = "0,00"
        Me.ed_VlProdutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(20, 15)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(17, 13)
        Me.Label27.TabIndex = 86
        Me.Label27.Text = "IT"
        '
        'ed_NrItens
        '
        Me.ed_NrItens.BackColor = System.Drawing.SystemColors.Window
        Me.ed_NrItens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ed_NrItens.Location = New System.Drawing.Point(11, 35)
        Me.ed_NrItens.Name = "ed_NrItens"
        Me.ed_NrItens.Size = New System.Drawing.Size(29, 21)
        Me.ed_NrItens.TabIndex = 83
        Me.ed_NrItens.Text = "0"
        Me.ed_NrItens.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Principal
        '
        Me.pnl_Principal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Principal.Controls.Add(Me.pnl_Dados_Direita)
        Me.pnl_Principal.Controls.Add(Me.tab_Principal)
        Me.pnl_Principal.Controls.Add(Me.pnl_Dados_Esquerda)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1444, 263)
        Me.pnl_Principal.TabIndex = 4
        '
        'pnl_Dados_Direita
        '
        Me.pnl_Dados_Direita.Controls.Add(Me.Panel1)
        Me.pnl_Dados_Direita.Controls.Add(Me.pnl_Tabela_Preco)
        Me.pnl_Dados_Direita.Controls.Add(Me.pnl_Volume_PesoL_PesoB)
        Me.pnl_Dados_Direita.Controls.Add(Me.pnl_VlFrete_Impostos_Validade)
        Me.pnl_Dados_Direita.Controls.Add(Me.pnl_VlOutros_VlDesconto_PrDesconto)
        Me.pnl_Dados_Direita.Controls.Add(Me.pnl_Obra_OrdemCompra)
        Me.pnl_Dados_Direita.Controls.Add(Me.pnl_Indicador_Venda)
        Me.pnl_Dados_Direita.Controls.Add(Me.pnl_Transportador_TipoAutorizacao)
        Me.pnl_Dados_Direita.Controls.Add(Me.pnl_Situacao_Vencimento)
        Me.pnl_Dados_Direita.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Dados_Direita.Location = New System.Drawing.Point(435, 22)
        Me.pnl_Dados_Direita.Name = "pnl_Dados_Direita"
        Me.pnl_Dados_Direita.Size = New System.Drawing.Size(537, 239)
        Me.pnl_Dados_Direita.TabIndex = 286
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.pnl_Obs)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 192)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(537, 47)
        Me.Panel1.TabIndex = 19
        Me.Panel1.Tag = "tag_Informacoes_Diversas"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txt_Atencao)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(515, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(312, 47)
        Me.Panel2.TabIndex = 18
        Me.Panel2.Tag = "pnl_ATT"
        '
        'txt_Atencao
        '
        Me.txt_Atencao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Atencao.Location = New System.Drawing.Point(110, 3)
        Me.txt_Atencao.MaxLength = 100
        Me.txt_Atencao.Name = "txt_Atencao"
        Me.txt_Atencao.Size = New System.Drawing.Size(178, 21)
        Me.txt_Atencao.TabIndex = 267
        Me.txt_Atencao.Tag = "tag_Atencao"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(69, 7)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(34, 13)
        Me.Label26.TabIndex = 268
        Me.Label26.Tag = "tag_Atencao"
        Me.Label26.Text = "ATT.:"
        '
        'pnl_Obs
        '
        Me.pnl_Obs.Controls.Add(Me.txt_OBS)
        Me.pnl_Obs.Controls.Add(Me.Label2)
        Me.pnl_Obs.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_Obs.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Obs.Name = "pnl_Obs"
        Me.pnl_Obs.Size = New System.Drawing.Size(515, 47)
        Me.pnl_Obs.TabIndex = 19
        Me.pnl_Obs.Tag = "tag_OBS"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(110, 2)
        Me.txt_OBS.MaxLength = 1500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(368, 21)
        Me.txt_OBS.TabIndex = 66
        Me.txt_OBS.Tag = "tag_OBS"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(23, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 67
        Me.Label2.Tag = "tag_OBS"
        Me.Label2.Text = "OBSERVAÇÕES"
        '
        'pnl_Tabela_Preco
        '
        Me.pnl_Tabela_Preco.Controls.Add(Me.txt_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.lab_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.btn_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.lbl_Tabela_Preco_Cabecalho)
        Me.pnl_Tabela_Preco.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tabela_Preco.Location = New System.Drawing.Point(0, 168)
        Me.pnl_Tabela_Preco.Name = "pnl_Tabela_Preco"
        Me.pnl_Tabela_Preco.Size = New System.Drawing.Size(537, 24)
        Me.pnl_Tabela_Preco.TabIndex = 17
        Me.pnl_Tabela_Preco.Tag = "tag_Tabela_Preco_Cabecalho"
        '
        'txt_Tabela_Preco
        '
        Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela_Preco.Location = New System.Drawing.Point(110, 2)
        Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tabela_Preco.TabIndex = 289
        Me.txt_Tabela_Preco.Tag = "tag_Tabela_Preco_Cabecalho"
        Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tabela_Preco
        '
        Me.lab_Tabela_Preco.AutoSize = True
        Me.lab_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tabela_Preco.Location = New System.Drawing.Point(22, 6)
        Me.lab_Tabela_Preco.Name = "lab_Tabela_Preco"
        Me.lab_Tabela_Preco.Size = New System.Drawing.Size(81, 13)
        Me.lab_Tabela_Preco.TabIndex = 291
        Me.lab_Tabela_Preco.Tag = "tag_Tabela_Preco_Cabecalho"
        Me.lab_Tabela_Preco.Text = "TABELA PREÇO"
        '
        'btn_Tabela_Preco
        '
        Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tabela_Preco.Location = New System.Drawing.Point(172, 1)
        Me.btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        Me.btn_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tabela_Preco.TabIndex = 290
        Me.btn_Tabela_Preco.TabStop = False
        Me.btn_Tabela_Preco.Tag = "tag_Tabela_Preco_Cabecalho"
        Me.btn_Tabela_Preco.Text = "..."
        Me.btn_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tabela_Preco.UseVisualStyleBackColor = True
        '
        'lbl_Tabela_Preco_Cabecalho
        '
        Me.lbl_Tabela_Preco_Cabecalho.AutoSize = True
        Me.lbl_Tabela_Preco_Cabecalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco_Cabecalho.Location = New System.Drawing.Point(200, 7)
        Me.lbl_Tabela_Preco_Cabecalho.Name = "lbl_Tabela_Preco_Cabecalho"
        Me.lbl_Tabela_Preco_Cabecalho.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Tabela_Preco_Cabecalho.TabIndex = 292
        Me.lbl_Tabela_Preco_Cabecalho.Text = "TABELA PRECO"
        '
        'pnl_Volume_PesoL_PesoB
        '
        Me.pnl_Volume_PesoL_PesoB.Controls.Add(Me.Panel5)
        Me.pnl_Volume_PesoL_PesoB.Controls.Add(Me.Panel4)
        Me.pnl_Volume_PesoL_PesoB.Controls.Add(Me.Panel3)
        Me.pnl_Volume_PesoL_PesoB.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Volume_PesoL_PesoB.Location = New System.Drawing.Point(0, 144)
        Me.pnl_Volume_PesoL_PesoB.Name = "pnl_Volume_PesoL_PesoB"
        Me.pnl_Volume_PesoL_PesoB.Size = New System.Drawing.Size(537, 24)
        Me.pnl_Volume_PesoL_PesoB.TabIndex = 16
        Me.pnl_Volume_PesoL_PesoB.Tag = "tag_nrpeso_bruto"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_NrPeso_Bruto)
        Me.Panel5.Controls.Add(Me.Label41)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(460, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(256, 24)
        Me.Panel5.TabIndex = 16
        Me.Panel5.Tag = "tag_nrpeso_bruto"
        '
        'txt_NrPeso_Bruto
        '
        Me.txt_NrPeso_Bruto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Bruto.Location = New System.Drawing.Point(75, 2)
        Me.txt_NrPeso_Bruto.Name = "txt_NrPeso_Bruto"
        Me.txt_NrPeso_Bruto.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Bruto.TabIndex = 307
        Me.txt_NrPeso_Bruto.Tag = "tag_nrpeso_bruto"
        Me.txt_NrPeso_Bruto.Text = "0,00"
        Me.txt_NrPeso_Bruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(0, 6)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(70, 13)
        Me.Label41.TabIndex = 308
        Me.Label41.Tag = "tag_nrpeso_bruto"
        Me.Label41.Text = "PESO BRUTO"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_NrPeso_Liquido)
        Me.Panel4.Controls.Add(Me.Label40)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(204, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(256, 24)
        Me.Panel4.TabIndex = 15
        Me.Panel4.Tag = "tag_nrpeso_liquido"
        '
        'txt_NrPeso_Liquido
        '
        Me.txt_NrPeso_Liquido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Liquido.Location = New System.Drawing.Point(88, 2)
        Me.txt_NrPeso_Liquido.Name = "txt_NrPeso_Liquido"
        Me.txt_NrPeso_Liquido.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Liquido.TabIndex = 308
        Me.txt_NrPeso_Liquido.Tag = "tag_nrpeso_liquido"
        Me.txt_NrPeso_Liquido.Text = "0,00"
        Me.txt_NrPeso_Liquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(1, 6)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(79, 13)
        Me.Label40.TabIndex = 309
        Me.Label40.Tag = "tag_nrpeso_liquido"
        Me.Label40.Text = "PESO LIQUIDO"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_NrVolumes)
        Me.Panel3.Controls.Add(Me.Label42)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(204, 24)
        Me.Panel3.TabIndex = 12
        Me.Panel3.Tag = "tag_QtdeVolumes"
        '
        'txt_NrVolumes
        '
        Me.txt_NrVolumes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrVolumes.Location = New System.Drawing.Point(110, 2)
        Me.txt_NrVolumes.Name = "txt_NrVolumes"
        Me.txt_NrVolumes.Size = New System.Drawing.Size(84, 21)
        Me.txt_NrVolumes.TabIndex = 36
        Me.txt_NrVolumes.Tag = "tag_QtdeVolumes"
        Me.txt_NrVolumes.Text = "0,00"
        Me.txt_NrVolumes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(20, 6)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(83, 13)
        Me.Label42.TabIndex = 35
        Me.Label42.Tag = "tag_QtdeVolumes"
        Me.Label42.Text = "QTDE VOLUMES"
        '
        'pnl_VlFrete_Impostos_Validade
        '
        Me.pnl_VlFrete_Impostos_Validade.Controls.Add(Me.pnl_Impostos)
        Me.pnl_VlFrete_Impostos_Validade.Controls.Add(Me.pnl_VlOutros)
        Me.pnl_VlFrete_Impostos_Validade.Controls.Add(Me.pnl_VlFrete)
        Me.pnl_VlFrete_Impostos_Validade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_VlFrete_Impostos_Validade.Location = New System.Drawing.Point(0, 120)
        Me.pnl_VlFrete_Impostos_Validade.Name = "pnl_VlFrete_Impostos_Validade"
        Me.pnl_VlFrete_Impostos_Validade.Size = New System.Drawing.Size(537, 24)
        Me.pnl_VlFrete_Impostos_Validade.TabIndex = 15
        '
        'pnl_Impostos
        '
        Me.pnl_Impostos.Controls.Add(Me.Label8)
        Me.pnl_Impostos.Controls.Add(Me.txt_Impostos)
        Me.pnl_Impostos.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_Impostos.Location = New System.Drawing.Point(460, 0)
        Me.pnl_Impostos.Name = "pnl_Impostos"
        Me.pnl_Impostos.Size = New System.Drawing.Size(450, 24)
        Me.pnl_Impostos.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(4, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 236
        Me.Label8.Tag = ""
        Me.Label8.Text = "IMPOSTOS"
        '
        'txt_Impostos
        '
        Me.txt_Impostos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Impostos.Location = New System.Drawing.Point(75, 2)
        Me.txt_Impostos.Name = "txt_Impostos"
        Me.txt_Impostos.Size = New System.Drawing.Size(135, 21)
        Me.txt_Impostos.TabIndex = 235
        Me.txt_Impostos.Tag = ""
        '
        'pnl_VlOutros
        '
        Me.pnl_VlOutros.Controls.Add(Me.lab_VlOutros)
        Me.pnl_VlOutros.Controls.Add(Me.txt_VlOutras)
        Me.pnl_VlOutros.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_VlOutros.Location = New System.Drawing.Point(204, 0)
        Me.pnl_VlOutros.Name = "pnl_VlOutros"
        Me.pnl_VlOutros.Size = New System.Drawing.Size(256, 24)
        Me.pnl_VlOutros.TabIndex = 14
        Me.pnl_VlOutros.Tag = "tag_VlOutros"
        '
        'lab_VlOutros
        '
        Me.lab_VlOutros.AutoSize = True
        Me.lab_VlOutros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlOutros.Location = New System.Drawing.Point(17, 6)
        Me.lab_VlOutros.Name = "lab_VlOutros"
        Me.lab_VlOutros.Size = New System.Drawing.Size(63, 13)
        Me.lab_VlOutros.TabIndex = 223
        Me.lab_VlOutros.Tag = "tag_VlOutros"
        Me.lab_VlOutros.Text = "VL OUTROS"
        '
        'txt_VlOutras
        '
        Me.txt_VlOutras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlOutras.Location = New System.Drawing.Point(88, 2)
        Me.txt_VlOutras.Name = "txt_VlOutras"
        Me.txt_VlOutras.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlOutras.TabIndex = 222
        Me.txt_VlOutras.Tag = "tag_VlOutros"
        Me.txt_VlOutras.Text = "0,00"
        Me.txt_VlOutras.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnl_VlFrete
        '
        Me.pnl_VlFrete.Controls.Add(Me.txt_VlFrete)
        Me.pnl_VlFrete.Controls.Add(Me.lab_VlFrete)
        Me.pnl_VlFrete.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_VlFrete.Location = New System.Drawing.Point(0, 0)
        Me.pnl_VlFrete.Name = "pnl_VlFrete"
        Me.pnl_VlFrete.Size = New System.Drawing.Size(204, 24)
        Me.pnl_VlFrete.TabIndex = 11
        Me.pnl_VlFrete.Tag = "tag_VlFrete"
        '
        'txt_VlFrete
        '
        Me.txt_VlFrete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete.Location = New System.Drawing.Point(110, 2)
        Me.txt_VlFrete.Name = "txt_VlFrete"
        Me.txt_VlFrete.Size = New System.Drawing.Size(84, 21)
        Me.txt_VlFrete.TabIndex = 30
        Me.txt_VlFrete.Tag = "tag_VlFrete"
        Me.txt_VlFrete.Text = "0,00"
        Me.txt_VlFrete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlFrete
        '
        Me.lab_VlFrete.AutoSize = True
        Me.lab_VlFrete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlFrete.Location = New System.Drawing.Point(29, 6)
        Me.lab_VlFrete.Name = "lab_VlFrete"
        Me.lab_VlFrete.Size = New System.Drawing.Size(74, 13)
        Me.lab_VlFrete.TabIndex = 29
        Me.lab_VlFrete.Tag = "tag_VlFrete"
        Me.lab_VlFrete.Text = "VALOR FRETE"
        '
        'pnl_VlOutros_VlDesconto_PrDesconto
        '
        Me.pnl_VlOutros_VlDesconto_PrDesconto.Controls.Add(Me.pnl_Validade)
        Me.pnl_VlOutros_VlDesconto_PrDesconto.Controls.Add(Me.pnl_PrDesconto)
        Me.pnl_VlOutros_VlDesconto_PrDesconto.Controls.Add(Me.pnl_VlDesconto)
        Me.pnl_VlOutros_VlDesconto_PrDesconto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_VlOutros_VlDesconto_PrDesconto.Location = New System.Drawing.Point(0, 96)
        Me.pnl_VlOutros_VlDesconto_PrDesconto.Name = "pnl_VlOutros_VlDesconto_PrDesconto"
        Me.pnl_VlOutros_VlDesconto_PrDesconto.Size = New System.Drawing.Size(537, 24)
        Me.pnl_VlOutros_VlDesconto_PrDesconto.TabIndex = 14
        '
        'pnl_Validade
        '
        Me.pnl_Validade.Controls.Add(Me.txt_Validade)
        Me.pnl_Validade.Controls.Add(Me.Label11)
        Me.pnl_Validade.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_Validade.Location = New System.Drawing.Point(460, 0)
        Me.pnl_Validade.Name = "pnl_Validade"
        Me.pnl_Validade.Size = New System.Drawing.Size(233, 24)
        Me.pnl_Validade.TabIndex = 14
        '
        'txt_Validade
        '
        Me.txt_Validade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Validade.Location = New System.Drawing.Point(74, 2)
        Me.txt_Validade.Name = "txt_Validade"
        Me.txt_Validade.Size = New System.Drawing.Size(135, 21)
        Me.txt_Validade.TabIndex = 32
        Me.txt_Validade.Tag = ""
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 13)
        Me.Label11.TabIndex = 33
        Me.Label11.Tag = ""
        Me.Label11.Text = "VALIDADE"
        '
        'pnl_PrDesconto
        '
        Me.pnl_PrDesconto.Controls.Add(Me.lbl_PrDesconto_Cascata)
        Me.pnl_PrDesconto.Controls.Add(Me.lab_PrDesconto_Cabecalho)
        Me.pnl_PrDesconto.Controls.Add(Me.txt_PrDesconto)
        Me.pnl_PrDesconto.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_PrDesconto.Location = New System.Drawing.Point(204, 0)
        Me.pnl_PrDesconto.Name = "pnl_PrDesconto"
        Me.pnl_PrDesconto.Size = New System.Drawing.Size(256, 24)
        Me.pnl_PrDesconto.TabIndex = 13
        Me.pnl_PrDesconto.Tag = "tag_PrDesconto_Cabecalho"
        '
        'lbl_PrDesconto_Cascata
        '
        Me.lbl_PrDesconto_Cascata.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PrDesconto_Cascata.Location = New System.Drawing.Point(179, 6)
        Me.lbl_PrDesconto_Cascata.Name = "lbl_PrDesconto_Cascata"
        Me.lbl_PrDesconto_Cascata.Size = New System.Drawing.Size(76, 13)
        Me.lbl_PrDesconto_Cascata.TabIndex = 278
        Me.lbl_PrDesconto_Cascata.Text = "0,00"
        '
        'lab_PrDesconto_Cabecalho
        '
        Me.lab_PrDesconto_Cabecalho.AutoSize = True
        Me.lab_PrDesconto_Cabecalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrDesconto_Cabecalho.Location = New System.Drawing.Point(4, 6)
        Me.lab_PrDesconto_Cabecalho.Name = "lab_PrDesconto_Cabecalho"
        Me.lab_PrDesconto_Cabecalho.Size = New System.Drawing.Size(76, 13)
        Me.lab_PrDesconto_Cabecalho.TabIndex = 277
        Me.lab_PrDesconto_Cabecalho.Tag = "tag_PrDesconto_Cabecalho"
        Me.lab_PrDesconto_Cabecalho.Text = "% DESCONTO"
        '
        'txt_PrDesconto
        '
        Me.txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto.Location = New System.Drawing.Point(88, 2)
        Me.txt_PrDesconto.Name = "txt_PrDesconto"
        Me.txt_PrDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDesconto.TabIndex = 276
        Me.txt_PrDesconto.Tag = "tag_PrDesconto_Cabecalho"
        Me.txt_PrDesconto.Text = "0,00"
        Me.txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnl_VlDesconto
        '
        Me.pnl_VlDesconto.Controls.Add(Me.txt_VlDesconto)
        Me.pnl_VlDesconto.Controls.Add(Me.lab_VlDesconto_Cabecalho)
        Me.pnl_VlDesconto.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_VlDesconto.Location = New System.Drawing.Point(0, 0)
        Me.pnl_VlDesconto.Name = "pnl_VlDesconto"
        Me.pnl_VlDesconto.Size = New System.Drawing.Size(204, 24)
        Me.pnl_VlDesconto.TabIndex = 12
        Me.pnl_VlDesconto.Tag = "tag_VlDesconto_Cabecalho"
        '
        'txt_VlDesconto
        '
        Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto.Location = New System.Drawing.Point(110, 2)
        Me.txt_VlDesconto.Name = "txt_VlDesconto"
        Me.txt_VlDesconto.Size = New System.Drawing.Size(84, 21)
        Me.txt_VlDesconto.TabIndex = 27
        Me.txt_VlDesconto.Tag = "tag_VlDesconto_Cabecalho"
        Me.txt_VlDesconto.Text = "0,00"
        Me.txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlDesconto_Cabecalho
        '
        Me.lab_VlDesconto_Cabecalho.AutoSize = True
        Me.lab_VlDesconto_Cabecalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlDesconto_Cabecalho.Location = New System.Drawing.Point(23, 6)
        Me.lab_VlDesconto_Cabecalho.Name = "lab_VlDesconto_Cabecalho"
        Me.lab_VlDesconto_Cabecalho.Size = New System.Drawing.Size(80, 13)
        Me.lab_VlDesconto_Cabecalho.TabIndex = 28
        Me.lab_VlDesconto_Cabecalho.Tag = "tag_VlDesconto_Cabecalho"
        Me.lab_VlDesconto_Cabecalho.Text = "VL. DESCONTO"
        '
        'pnl_Obra_OrdemCompra
        '
        Me.pnl_Obra_OrdemCompra.Controls.Add(Me.Pnl_OrdemCompra)
        Me.pnl_Obra_OrdemCompra.Controls.Add(Me.pnlObraCabecalho)
        Me.pnl_Obra_OrdemCompra.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Obra_OrdemCompra.Location = New System.Drawing.Point(0, 72)
        Me.pnl_Obra_OrdemCompra.Name = "pnl_Obra_OrdemCompra"
        Me.pnl_Obra_OrdemCompra.Size = New System.Drawing.Size(537, 24)
        Me.pnl_Obra_OrdemCompra.TabIndex = 13
        Me.pnl_Obra_OrdemCompra.Tag = "tag_Obra_OrdemCompra"
        '
        'Pnl_OrdemCompra
        '
        Me.Pnl_OrdemCompra.Controls.Add(Me.txt_NrOrdemCompra)
        Me.Pnl_OrdemCompra.Controls.Add(Me.lab_NrOrdemCompra)
        Me.Pnl_OrdemCompra.Location = New System.Drawing.Point(0, 0)
        Me.Pnl_OrdemCompra.Name = "Pnl_OrdemCompra"
        Me.Pnl_OrdemCompra.Size = New System.Drawing.Size(378, 24)
        Me.Pnl_OrdemCompra.TabIndex = 15
        '
        'txt_NrOrdemCompra
        '
        Me.txt_NrOrdemCompra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrOrdemCompra.Location = New System.Drawing.Point(110, 2)
        Me.txt_NrOrdemCompra.MaxLength = 100
        Me.txt_NrOrdemCompra.Name = "txt_NrOrdemCompra"
        Me.txt_NrOrdemCompra.Size = New System.Drawing.Size(268, 21)
        Me.txt_NrOrdemCompra.TabIndex = 306
        Me.txt_NrOrdemCompra.Tag = "tag_nrordemcompra"
        '
        'lab_NrOrdemCompra
        '
        Me.lab_NrOrdemCompra.AutoSize = True
        Me.lab_NrOrdemCompra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrOrdemCompra.Location = New System.Drawing.Point(-3, 7)
        Me.lab_NrOrdemCompra.Name = "lab_NrOrdemCompra"
        Me.lab_NrOrdemCompra.Size = New System.Drawing.Size(106, 13)
        Me.lab_NrOrdemCompra.TabIndex = 305
        Me.lab_NrOrdemCompra.Tag = "tag_nrordemcompra"
        Me.lab_NrOrdemCompra.Text = "NR ORDEM COMPRA"
        '
        'pnlObraCabecalho
        '
        Me.pnlObraCabecalho.Controls.Add(Me.label100)
        Me.pnlObraCabecalho.Controls.Add(Me.lblObraCabecalho)
        Me.pnlObraCabecalho.Controls.Add(Me.txtObraCabecalho)
        Me.pnlObraCabecalho.Controls.Add(Me.btnObraCabecalho)
        Me.pnlObraCabecalho.Location = New System.Drawing.Point(460, 0)
        Me.pnlObraCabecalho.Name = "pnlObraCabecalho"
        Me.pnlObraCabecalho.Size = New System.Drawing.Size(365, 24)
        Me.pnlObraCabecalho.TabIndex = 13
        Me.pnlObraCabecalho.Tag = "tag_Obra_Cabecalho"
        '
        'label100
        '
        Me.label100.AutoSize = True
        Me.label100.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.label100.LinkColor = System.Drawing.Color.Black
        Me.label100.Location = New System.Drawing.Point(32, 5)
        Me.label100.Name = "label100"
        Me.label100.Size = New System.Drawing.Size(35, 13)
        Me.label100.TabIndex = 303
        Me.label100.TabStop = True
        Me.label100.Tag = "tag_Obra_Cabecalho"
        Me.label100.Text = "OBRA"
        '
        'lblObraCabecalho
        '
        Me.lblObraCabecalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObraCabecalho.Location = New System.Drawing.Point(164, 4)
        Me.lblObraCabecalho.Name = "lblObraCabecalho"
        Me.lblObraCabecalho.Size = New System.Drawing.Size(193, 15)
        Me.lblObraCabecalho.TabIndex = 306
        Me.lblObraCabecalho.Tag = "tag_Obra_Cabecalho"
        Me.lblObraCabecalho.Text = "OBRA"
        '
        'txtObraCabecalho
        '
        Me.txtObraCabecalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObraCabecalho.Location = New System.Drawing.Point(74, 1)
        Me.txtObraCabecalho.Name = "txtObraCabecalho"
        Me.txtObraCabecalho.Size = New System.Drawing.Size(60, 21)
        Me.txtObraCabecalho.TabIndex = 304
        Me.txtObraCabecalho.Tag = "tag_Obra_Cabecalho"
        Me.txtObraCabecalho.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnObraCabecalho
        '
        Me.btnObraCabecalho.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnObraCabecalho.Location = New System.Drawing.Point(136, 0)
        Me.btnObraCabecalho.Name = "btnObraCabecalho"
        Me.btnObraCabecalho.Size = New System.Drawing.Size(25, 23)
        Me.btnObraCabecalho.TabIndex = 305
        Me.btnObraCabecalho.TabStop = False
        Me.btnObraCabecalho.Tag = "tag_Obra_Cabecalho"
        Me.btnObraCabecalho.Text = "..."
        Me.btnObraCabecalho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnObraCabecalho.UseVisualStyleBackColor = True
        '
        'pnl_Indicador_Venda
        '
        Me.pnl_Indicador_Venda.Controls.Add(Me.lkb_Indicador_Venda)
        Me.pnl_Indicador_Venda.Controls.Add(Me.lbl_Vendedor_Indicador_Venda)
        Me.pnl_Indicador_Venda.Controls.Add(Me.btn_Indicador_Venda)
        Me.pnl_Indicador_Venda.Controls.Add(Me.txt_Vendedor_Indicador_Venda)
        Me.pnl_Indicador_Venda.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Indicador_Venda.Location = New System.Drawing.Point(0, 48)
        Me.pnl_Indicador_Venda.Name = "pnl_Indicador_Venda"
        Me.pnl_Indicador_Venda.Size = New System.Drawing.Size(537, 24)
        Me.pnl_Indicador_Venda.TabIndex = 12
        Me.pnl_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        '
        'lkb_Indicador_Venda
        '
        Me.lkb_Indicador_Venda.AutoSize = True
        Me.lkb_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Indicador_Venda.LinkColor = System.Drawing.Color.Black
        Me.lkb_Indicador_Venda.Location = New System.Drawing.Point(2, 6)
        Me.lkb_Indicador_Venda.Name = "lkb_Indicador_Venda"
        Me.lkb_Indicador_Venda.Size = New System.Drawing.Size(101, 13)
        Me.lkb_Indicador_Venda.TabIndex = 299
        Me.lkb_Indicador_Venda.TabStop = True
        Me.lkb_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.lkb_Indicador_Venda.Text = "INDICADOR VENDA"
        '
        'lbl_Vendedor_Indicador_Venda
        '
        Me.lbl_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(200, 6)
        Me.lbl_Vendedor_Indicador_Venda.Name = "lbl_Vendedor_Indicador_Venda"
        Me.lbl_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Vendedor_Indicador_Venda.TabIndex = 298
        Me.lbl_Vendedor_Indicador_Venda.Text = "VENDEDOR INDICADOR VENDA"
        '
        'btn_Indicador_Venda
        '
        Me.btn_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Indicador_Venda.Location = New System.Drawing.Point(172, 1)
        Me.btn_Indicador_Venda.Name = "btn_Indicador_Venda"
        Me.btn_Indicador_Venda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Indicador_Venda.TabIndex = 297
        Me.btn_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.btn_Indicador_Venda.Text = "..."
        Me.btn_Indicador_Venda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Indicador_Venda.UseVisualStyleBackColor = True
        '
        'txt_Vendedor_Indicador_Venda
        '
        Me.txt_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(110, 2)
        Me.txt_Vendedor_Indicador_Venda.Name = "txt_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor_Indicador_Venda.TabIndex = 296
        Me.txt_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Transportador_TipoAutorizacao
        '
        Me.pnl_Transportador_TipoAutorizacao.Controls.Add(Me.pnl_TipoAutorizacao)
        Me.pnl_Transportador_TipoAutorizacao.Controls.Add(Me.pnl_Transportador)
        Me.pnl_Transportador_TipoAutorizacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Transportador_TipoAutorizacao.Location = New System.Drawing.Point(0, 24)
        Me.pnl_Transportador_TipoAutorizacao.Name = "pnl_Transportador_TipoAutorizacao"
        Me.pnl_Transportador_TipoAutorizacao.Size = New System.Drawing.Size(537, 24)
        Me.pnl_Transportador_TipoAutorizacao.TabIndex = 11
        '
        'pnl_TipoAutorizacao
        '
        Me.pnl_TipoAutorizacao.Controls.Add(Me.lbl_Tipo_Autorizacao)
        Me.pnl_TipoAutorizacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TipoAutorizacao.Location = New System.Drawing.Point(425, 0)
        Me.pnl_TipoAutorizacao.Name = "pnl_TipoAutorizacao"
        Me.pnl_TipoAutorizacao.Size = New System.Drawing.Size(112, 24)
        Me.pnl_TipoAutorizacao.TabIndex = 14
        '
        'lbl_Tipo_Autorizacao
        '
        Me.lbl_Tipo_Autorizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Autorizacao.ForeColor = System.Drawing.SystemColors.HotTrack
    End Sub

End Class
