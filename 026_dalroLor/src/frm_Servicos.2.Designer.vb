Partial Class frm_Servicos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'btn_Tipo
        '
        Me.btn_Tipo.Name = "btn_Tipo"
        Me.btn_Tipo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo.TabIndex = 8
        Me.btn_Tipo.Text = "..."
        Me.btn_Tipo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo.UseVisualStyleBackColor = True
        '
        'lbl_Tipo
        '
        Me.lbl_Tipo.AutoSize = True
        Me.lbl_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo.Location = New System.Drawing.Point(354, 126)
        Me.lbl_Tipo.Name = "lbl_Tipo"
        Me.lbl_Tipo.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Tipo.TabIndex = 8
        Me.lbl_Tipo.Text = "TIPO"
        '
        'txt_Genero
        '
        Me.txt_Genero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Genero.Location = New System.Drawing.Point(266, 170)
        Me.txt_Genero.MaxLength = 9
        Me.txt_Genero.Name = "txt_Genero"
        Me.txt_Genero.Size = New System.Drawing.Size(60, 21)
        Me.txt_Genero.TabIndex = 11
        Me.txt_Genero.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Genero
        '
        Me.btn_Genero.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Genero.Location = New System.Drawing.Point(327, 169)
        Me.btn_Genero.Name = "btn_Genero"
        Me.btn_Genero.Size = New System.Drawing.Size(25, 23)
        Me.btn_Genero.TabIndex = 12
        Me.btn_Genero.Text = "..."
        Me.btn_Genero.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Genero.UseVisualStyleBackColor = True
        '
        'lbl_Genero
        '
        Me.lbl_Genero.AutoSize = True
        Me.lbl_Genero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Genero.Location = New System.Drawing.Point(354, 174)
        Me.lbl_Genero.Name = "lbl_Genero"
        Me.lbl_Genero.Size = New System.Drawing.Size(50, 13)
        Me.lbl_Genero.TabIndex = 14
        Me.lbl_Genero.Text = "GENERO"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(195, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 13)
        Me.Label13.TabIndex = 178
        Me.Label13.Text = "Reter ISS"
        '
        'cmb_Reter_ISS
        '
        Me.cmb_Reter_ISS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Reter_ISS.FormattingEnabled = True
        Me.cmb_Reter_ISS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Reter_ISS.Location = New System.Drawing.Point(267, 3)
        Me.cmb_Reter_ISS.Name = "cmb_Reter_ISS"
        Me.cmb_Reter_ISS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Reter_ISS.TabIndex = 64
        '
        'txt_Vl_Minimo_Ret_INSS
        '
        Me.txt_Vl_Minimo_Ret_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_Minimo_Ret_INSS.Location = New System.Drawing.Point(267, 2)
        Me.txt_Vl_Minimo_Ret_INSS.Name = "txt_Vl_Minimo_Ret_INSS"
        Me.txt_Vl_Minimo_Ret_INSS.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vl_Minimo_Ret_INSS.TabIndex = 29
        Me.txt_Vl_Minimo_Ret_INSS.Tag = "tag_Vl_Minimo_Ret_INSS"
        Me.txt_Vl_Minimo_Ret_INSS.Text = "0,00"
        Me.txt_Vl_Minimo_Ret_INSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(101, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(147, 13)
        Me.Label24.TabIndex = 221
        Me.Label24.Tag = "tag_Vl_Minimo_Ret_INSS"
        Me.Label24.Text = "Vlr. Mínimo Retenção INSS PJ"
        '
        'txt_Vl_Minimo_Ret_INSS_PF
        '
        Me.txt_Vl_Minimo_Ret_INSS_PF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_Minimo_Ret_INSS_PF.Location = New System.Drawing.Point(267, 3)
        Me.txt_Vl_Minimo_Ret_INSS_PF.Name = "txt_Vl_Minimo_Ret_INSS_PF"
        Me.txt_Vl_Minimo_Ret_INSS_PF.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vl_Minimo_Ret_INSS_PF.TabIndex = 30
        Me.txt_Vl_Minimo_Ret_INSS_PF.Tag = "tag_Vl_Minimo_Ret_INSS_PF"
        Me.txt_Vl_Minimo_Ret_INSS_PF.Text = "0,00"
        Me.txt_Vl_Minimo_Ret_INSS_PF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(100, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(148, 13)
        Me.Label4.TabIndex = 223
        Me.Label4.Tag = "tag_Vl_Minimo_Ret_INSS_PF"
        Me.Label4.Text = "Vlr. Mínimo Retenção INSS PF"
        '
        'lbl_Centro_Custo_Csll_Retido
        '
        Me.lbl_Centro_Custo_Csll_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Csll_Retido.Location = New System.Drawing.Point(354, 7)
        Me.lbl_Centro_Custo_Csll_Retido.Name = "lbl_Centro_Custo_Csll_Retido"
        Me.lbl_Centro_Custo_Csll_Retido.Size = New System.Drawing.Size(164, 13)
        Me.lbl_Centro_Custo_Csll_Retido.TabIndex = 441
        Me.lbl_Centro_Custo_Csll_Retido.Text = "CENTRO CUSTO CSLL RETIDO"
        Me.lbl_Centro_Custo_Csll_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Csll_Retido
        '
        Me.btn_Centro_Custo_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Csll_Retido.Location = New System.Drawing.Point(328, 2)
        Me.btn_Centro_Custo_Csll_Retido.Name = "btn_Centro_Custo_Csll_Retido"
        Me.btn_Centro_Custo_Csll_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Csll_Retido.TabIndex = 61
        Me.btn_Centro_Custo_Csll_Retido.Tag = "tag_Centro_Custo_Csll_Retido"
        Me.btn_Centro_Custo_Csll_Retido.Text = "..."
        Me.btn_Centro_Custo_Csll_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Csll_Retido.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(106, 8)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(142, 13)
        Me.Label43.TabIndex = 440
        Me.Label43.Tag = "tag_Centro_Custo_Csll_Retido"
        Me.Label43.Text = "Centro de Custo  Csll Retido"
        '
        'txt_Centro_Custo_Csll_Retido
        '
        Me.txt_Centro_Custo_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Csll_Retido.Location = New System.Drawing.Point(267, 3)
        Me.txt_Centro_Custo_Csll_Retido.Name = "txt_Centro_Custo_Csll_Retido"
        Me.txt_Centro_Custo_Csll_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Csll_Retido.TabIndex = 60
        Me.txt_Centro_Custo_Csll_Retido.Tag = "tag_Centro_Custo_Csll_Retido"
        Me.txt_Centro_Custo_Csll_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Csll_Retido
        '
        Me.lbl_Conta_Gerencial_Csll_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Csll_Retido.Location = New System.Drawing.Point(354, 7)
        Me.lbl_Conta_Gerencial_Csll_Retido.Name = "lbl_Conta_Gerencial_Csll_Retido"
        Me.lbl_Conta_Gerencial_Csll_Retido.Size = New System.Drawing.Size(182, 13)
        Me.lbl_Conta_Gerencial_Csll_Retido.TabIndex = 439
        Me.lbl_Conta_Gerencial_Csll_Retido.Text = "CONTA GERENCIAL CSLL RETIDO"
        Me.lbl_Conta_Gerencial_Csll_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Csll_Retido
        '
        Me.btn_Conta_Gerencial_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Csll_Retido.Location = New System.Drawing.Point(328, 2)
        Me.btn_Conta_Gerencial_Csll_Retido.Name = "btn_Conta_Gerencial_Csll_Retido"
        Me.btn_Conta_Gerencial_Csll_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Csll_Retido.TabIndex = 63
        Me.btn_Conta_Gerencial_Csll_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Csll_Retido.Tag = "tag_Conta_Gerencial_Csll_Retido"
        Me.btn_Conta_Gerencial_Csll_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Csll_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Csll_Retido.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(112, 8)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(136, 13)
        Me.Label45.TabIndex = 438
        Me.Label45.Tag = "tag_Conta_Gerencial_Csll_Retido"
        Me.Label45.Text = "Conta Gerencial Csll Retido"
        '
        'txt_Conta_Gerencial_Csll_Retido
        '
        Me.txt_Conta_Gerencial_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Csll_Retido.Location = New System.Drawing.Point(267, 3)
        Me.txt_Conta_Gerencial_Csll_Retido.Name = "txt_Conta_Gerencial_Csll_Retido"
        Me.txt_Conta_Gerencial_Csll_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Csll_Retido.TabIndex = 62
        Me.txt_Conta_Gerencial_Csll_Retido.Tag = "tag_Conta_Gerencial_Csll_Retido"
        Me.txt_Conta_Gerencial_Csll_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Inss_Retido
        '
        Me.lbl_Centro_Custo_Inss_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Inss_Retido.Location = New System.Drawing.Point(354, 6)
        Me.lbl_Centro_Custo_Inss_Retido.Name = "lbl_Centro_Custo_Inss_Retido"
        Me.lbl_Centro_Custo_Inss_Retido.Size = New System.Drawing.Size(164, 13)
        Me.lbl_Centro_Custo_Inss_Retido.TabIndex = 433
        Me.lbl_Centro_Custo_Inss_Retido.Text = "CENTRO CUSTO INSS RETIDO"
        Me.lbl_Centro_Custo_Inss_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Inss_Retido
        '
        Me.btn_Centro_Custo_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Inss_Retido.Location = New System.Drawing.Point(328, 1)
        Me.btn_Centro_Custo_Inss_Retido.Name = "btn_Centro_Custo_Inss_Retido"
        Me.btn_Centro_Custo_Inss_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Inss_Retido.TabIndex = 46
        Me.btn_Centro_Custo_Inss_Retido.Tag = "tag_Centro_Custo_Inss_Retido"
        Me.btn_Centro_Custo_Inss_Retido.Text = "..."
        Me.btn_Centro_Custo_Inss_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Inss_Retido.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(102, 7)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(146, 13)
        Me.Label46.TabIndex = 432
        Me.Label46.Tag = "tag_Centro_Custo_Inss_Retido"
        Me.Label46.Text = "Centro de Custo  Inss Retido"
        '
        'txt_Centro_Custo_Inss_Retido
        '
        Me.txt_Centro_Custo_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Inss_Retido.Location = New System.Drawing.Point(267, 2)
        Me.txt_Centro_Custo_Inss_Retido.Name = "txt_Centro_Custo_Inss_Retido"
        Me.txt_Centro_Custo_Inss_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Inss_Retido.TabIndex = 45
        Me.txt_Centro_Custo_Inss_Retido.Tag = "tag_Centro_Custo_Inss_Retido"
        Me.txt_Centro_Custo_Inss_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Inss_Retido
        '
        Me.lbl_Conta_Gerencial_Inss_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Inss_Retido.Location = New System.Drawing.Point(354, 6)
        Me.lbl_Conta_Gerencial_Inss_Retido.Name = "lbl_Conta_Gerencial_Inss_Retido"
        Me.lbl_Conta_Gerencial_Inss_Retido.Size = New System.Drawing.Size(182, 13)
        Me.lbl_Conta_Gerencial_Inss_Retido.TabIndex = 431
        Me.lbl_Conta_Gerencial_Inss_Retido.Text = "CONTA GERENCIAL INSS RETIDO"
        Me.lbl_Conta_Gerencial_Inss_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Inss_Retido
        '
        Me.btn_Conta_Gerencial_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Inss_Retido.Location = New System.Drawing.Point(328, 1)
        Me.btn_Conta_Gerencial_Inss_Retido.Name = "btn_Conta_Gerencial_Inss_Retido"
        Me.btn_Conta_Gerencial_Inss_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Inss_Retido.TabIndex = 48
        Me.btn_Conta_Gerencial_Inss_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Inss_Retido.Tag = "tag_Conta_Gerencial_Inss_Retido"
        Me.btn_Conta_Gerencial_Inss_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Inss_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Inss_Retido.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(108, 7)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(140, 13)
        Me.Label47.TabIndex = 430
        Me.Label47.Tag = "tag_Conta_Gerencial_Inss_Retido"
        Me.Label47.Text = "Conta Gerencial Inss Retido"
        '
        'txt_Conta_Gerencial_Inss_Retido
        '
        Me.txt_Conta_Gerencial_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Inss_Retido.Location = New System.Drawing.Point(267, 2)
        Me.txt_Conta_Gerencial_Inss_Retido.Name = "txt_Conta_Gerencial_Inss_Retido"
        Me.txt_Conta_Gerencial_Inss_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Inss_Retido.TabIndex = 47
        Me.txt_Conta_Gerencial_Inss_Retido.Tag = "tag_Conta_Gerencial_Inss_Retido"
        Me.txt_Conta_Gerencial_Inss_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Irrf_Retido
        '
        Me.lbl_Centro_Custo_Irrf_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Irrf_Retido.Location = New System.Drawing.Point(354, 6)
        Me.lbl_Centro_Custo_Irrf_Retido.Name = "lbl_Centro_Custo_Irrf_Retido"
        Me.lbl_Centro_Custo_Irrf_Retido.Size = New System.Drawing.Size(165, 13)
        Me.lbl_Centro_Custo_Irrf_Retido.TabIndex = 425
        Me.lbl_Centro_Custo_Irrf_Retido.Text = "CENTRO CUSTO IRRF RETIDO"
        Me.lbl_Centro_Custo_Irrf_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Irrf_Retido
        '
        Me.btn_Centro_Custo_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Irrf_Retido.Location = New System.Drawing.Point(328, 1)
        Me.btn_Centro_Custo_Irrf_Retido.Name = "btn_Centro_Custo_Irrf_Retido"
        Me.btn_Centro_Custo_Irrf_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Irrf_Retido.TabIndex = 41
        Me.btn_Centro_Custo_Irrf_Retido.Tag = "tag_Centro_Custo_Irrf_Retido"
        Me.btn_Centro_Custo_Irrf_Retido.Text = "..."
        Me.btn_Centro_Custo_Irrf_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Irrf_Retido.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(103, 7)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(145, 13)
        Me.Label51.TabIndex = 424
        Me.Label51.Tag = "tag_Centro_Custo_Irrf_Retido"
        Me.Label51.Text = "Centro de Custo  Irrf  Retido"
        '
        'txt_Centro_Custo_Irrf_Retido
        '
        Me.txt_Centro_Custo_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Irrf_Retido.Location = New System.Drawing.Point(267, 2)
        Me.txt_Centro_Custo_Irrf_Retido.Name = "txt_Centro_Custo_Irrf_Retido"
        Me.txt_Centro_Custo_Irrf_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Irrf_Retido.TabIndex = 40
        Me.txt_Centro_Custo_Irrf_Retido.Tag = "tag_Centro_Custo_Irrf_Retido"
        Me.txt_Centro_Custo_Irrf_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Irrf_Retido
        '
        Me.lbl_Conta_Gerencial_Irrf_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Irrf_Retido.Location = New System.Drawing.Point(354, 7)
        Me.lbl_Conta_Gerencial_Irrf_Retido.Name = "lbl_Conta_Gerencial_Irrf_Retido"
        Me.lbl_Conta_Gerencial_Irrf_Retido.Size = New System.Drawing.Size(183, 13)
        Me.lbl_Conta_Gerencial_Irrf_Retido.TabIndex = 423
        Me.lbl_Conta_Gerencial_Irrf_Retido.Text = "CONTA GERENCIAL IRRF RETIDO"
        Me.lbl_Conta_Gerencial_Irrf_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Irrf_Retido
        '
        Me.btn_Conta_Gerencial_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Irrf_Retido.Location = New System.Drawing.Point(328, 2)
        Me.btn_Conta_Gerencial_Irrf_Retido.Name = "btn_Conta_Gerencial_Irrf_Retido"
        Me.btn_Conta_Gerencial_Irrf_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Irrf_Retido.TabIndex = 43
        Me.btn_Conta_Gerencial_Irrf_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Irrf_Retido.Tag = "tag_Conta_Gerencial_Irrf_Retido"
        Me.btn_Conta_Gerencial_Irrf_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Irrf_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Irrf_Retido.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(112, 8)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(136, 13)
        Me.Label52.TabIndex = 422
        Me.Label52.Tag = "tag_Conta_Gerencial_Irrf_Retido"
        Me.Label52.Text = "Conta Gerencial Irrf Retido"
        '
        'txt_Conta_Gerencial_Irrf_Retido
        '
        Me.txt_Conta_Gerencial_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Irrf_Retido.Location = New System.Drawing.Point(267, 3)
        Me.txt_Conta_Gerencial_Irrf_Retido.Name = "txt_Conta_Gerencial_Irrf_Retido"
        Me.txt_Conta_Gerencial_Irrf_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Irrf_Retido.TabIndex = 42
        Me.txt_Conta_Gerencial_Irrf_Retido.Tag = "tag_Conta_Gerencial_Irrf_Retido"
        Me.txt_Conta_Gerencial_Irrf_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Iss_Retido
        '
        Me.lbl_Centro_Custo_Iss_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Iss_Retido.Location = New System.Drawing.Point(354, 6)
        Me.lbl_Centro_Custo_Iss_Retido.Name = "lbl_Centro_Custo_Iss_Retido"
        Me.lbl_Centro_Custo_Iss_Retido.Size = New System.Drawing.Size(157, 13)
        Me.lbl_Centro_Custo_Iss_Retido.TabIndex = 417
        Me.lbl_Centro_Custo_Iss_Retido.Text = "CENTRO CUSTO ISS RETIDO"
        Me.lbl_Centro_Custo_Iss_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Iss_Retido
        '
        Me.btn_Centro_Custo_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Iss_Retido.Location = New System.Drawing.Point(328, 1)
        Me.btn_Centro_Custo_Iss_Retido.Name = "btn_Centro_Custo_Iss_Retido"
        Me.btn_Centro_Custo_Iss_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Iss_Retido.TabIndex = 66
        Me.btn_Centro_Custo_Iss_Retido.Tag = "tag_Centro_Custo_Iss_Retido"
        Me.btn_Centro_Custo_Iss_Retido.Text = "..."
        Me.btn_Centro_Custo_Iss_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Iss_Retido.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(108, 7)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(140, 13)
        Me.Label53.TabIndex = 416
        Me.Label53.Tag = "tag_Centro_Custo_Iss_Retido"
        Me.Label53.Text = "Centro de Custo  Iss Retido"
        '
        'txt_Centro_Custo_Iss_Retido
        '
        Me.txt_Centro_Custo_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Iss_Retido.Location = New System.Drawing.Point(267, 2)
        Me.txt_Centro_Custo_Iss_Retido.Name = "txt_Centro_Custo_Iss_Retido"
        Me.txt_Centro_Custo_Iss_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Iss_Retido.TabIndex = 65
        Me.txt_Centro_Custo_Iss_Retido.Tag = "tag_Centro_Custo_Iss_Retido"
        Me.txt_Centro_Custo_Iss_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Iss_Retido
        '
        Me.lbl_Conta_Gerencial_Iss_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Iss_Retido.Location = New System.Drawing.Point(354, 7)
        Me.lbl_Conta_Gerencial_Iss_Retido.Name = "lbl_Conta_Gerencial_Iss_Retido"
        Me.lbl_Conta_Gerencial_Iss_Retido.Size = New System.Drawing.Size(175, 13)
        Me.lbl_Conta_Gerencial_Iss_Retido.TabIndex = 415
        Me.lbl_Conta_Gerencial_Iss_Retido.Text = "CONTA GERENCIAL ISS RETIDO"
        Me.lbl_Conta_Gerencial_Iss_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Iss_Retido
        '
        Me.btn_Conta_Gerencial_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Iss_Retido.Location = New System.Drawing.Point(328, 2)
        Me.btn_Conta_Gerencial_Iss_Retido.Name = "btn_Conta_Gerencial_Iss_Retido"
        Me.btn_Conta_Gerencial_Iss_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Iss_Retido.TabIndex = 68
        Me.btn_Conta_Gerencial_Iss_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Iss_Retido.Tag = "tag_Conta_Gerencial_Iss_Retido"
        Me.btn_Conta_Gerencial_Iss_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Iss_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Iss_Retido.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(114, 8)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(134, 13)
        Me.Label54.TabIndex = 414
        Me.Label54.Tag = "tag_Conta_Gerencial_Iss_Retido"
        Me.Label54.Text = "Conta Gerencial Iss Retido"
        '
        'txt_Conta_Gerencial_Iss_Retido
        '
        Me.txt_Conta_Gerencial_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Iss_Retido.Location = New System.Drawing.Point(267, 3)
        Me.txt_Conta_Gerencial_Iss_Retido.Name = "txt_Conta_Gerencial_Iss_Retido"
        Me.txt_Conta_Gerencial_Iss_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Iss_Retido.TabIndex = 67
        Me.txt_Conta_Gerencial_Iss_Retido.Tag = "tag_Conta_Gerencial_Iss_Retido"
        Me.txt_Conta_Gerencial_Iss_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Cofins_Retido
        '
        Me.lbl_Centro_Custo_Cofins_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Cofins_Retido.Location = New System.Drawing.Point(354, 6)
        Me.lbl_Centro_Custo_Cofins_Retido.Name = "lbl_Centro_Custo_Cofins_Retido"
        Me.lbl_Centro_Custo_Cofins_Retido.Size = New System.Drawing.Size(178, 13)
        Me.lbl_Centro_Custo_Cofins_Retido.TabIndex = 409
        Me.lbl_Centro_Custo_Cofins_Retido.Text = "CENTRO CUSTO COFINS RETIDO"
        Me.lbl_Centro_Custo_Cofins_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Cofins_Retido
        '
        Me.btn_Centro_Custo_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Cofins_Retido.Location = New System.Drawing.Point(328, 1)
        Me.btn_Centro_Custo_Cofins_Retido.Name = "btn_Centro_Custo_Cofins_Retido"
        Me.btn_Centro_Custo_Cofins_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Cofins_Retido.TabIndex = 51
        Me.btn_Centro_Custo_Cofins_Retido.Tag = "tag_Centro_Custo_Cofins_Retido"
        Me.btn_Centro_Custo_Cofins_Retido.Text = "..."
        Me.btn_Centro_Custo_Cofins_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Cofins_Retido.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(95, 7)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(153, 13)
        Me.Label55.TabIndex = 408
        Me.Label55.Tag = "tag_Centro_Custo_Cofins_Retido"
        Me.Label55.Text = "Centro de Custo Cofins Retido"
        '
        'txt_Centro_Custo_Cofins_Retido
        '
        Me.txt_Centro_Custo_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Cofins_Retido.Location = New System.Drawing.Point(267, 2)
        Me.txt_Centro_Custo_Cofins_Retido.Name = "txt_Centro_Custo_Cofins_Retido"
        Me.txt_Centro_Custo_Cofins_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Cofins_Retido.TabIndex = 50
        Me.txt_Centro_Custo_Cofins_Retido.Tag = "tag_Centro_Custo_Cofins_Retido"
        Me.txt_Centro_Custo_Cofins_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Cofins_Retido
        '
        Me.lbl_Conta_Gerencial_Cofins_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Cofins_Retido.Location = New System.Drawing.Point(354, 6)
        Me.lbl_Conta_Gerencial_Cofins_Retido.Name = "lbl_Conta_Gerencial_Cofins_Retido"
        Me.lbl_Conta_Gerencial_Cofins_Retido.Size = New System.Drawing.Size(196, 13)
        Me.lbl_Conta_Gerencial_Cofins_Retido.TabIndex = 407
        Me.lbl_Conta_Gerencial_Cofins_Retido.Text = "CONTA GERENCIAL COFINS RETIDO"
        Me.lbl_Conta_Gerencial_Cofins_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Cofins_Retido
        '
        Me.btn_Conta_Gerencial_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Cofins_Retido.Location = New System.Drawing.Point(328, 1)
        Me.btn_Conta_Gerencial_Cofins_Retido.Name = "btn_Conta_Gerencial_Cofins_Retido"
        Me.btn_Conta_Gerencial_Cofins_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Cofins_Retido.TabIndex = 53
        Me.btn_Conta_Gerencial_Cofins_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Cofins_Retido.Tag = "tag_Conta_Gerencial_Cofins_Retido"
        Me.btn_Conta_Gerencial_Cofins_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Cofins_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Cofins_Retido.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(98, 7)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(150, 13)
        Me.Label56.TabIndex = 406
        Me.Label56.Tag = "tag_Conta_Gerencial_Cofins_Retido"
        Me.Label56.Text = "Conta Gerencial Cofins Retido"
        '
        'txt_Conta_Gerencial_Cofins_Retido
        '
        Me.txt_Conta_Gerencial_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Cofins_Retido.Location = New System.Drawing.Point(267, 2)
        Me.txt_Conta_Gerencial_Cofins_Retido.Name = "txt_Conta_Gerencial_Cofins_Retido"
        Me.txt_Conta_Gerencial_Cofins_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Cofins_Retido.TabIndex = 52
        Me.txt_Conta_Gerencial_Cofins_Retido.Tag = "tag_Conta_Gerencial_Cofins_Retido"
        Me.txt_Conta_Gerencial_Cofins_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Pis_Retido
        '
        Me.lbl_Centro_Custo_Pis_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Pis_Retido.Location = New System.Drawing.Point(355, 6)
        Me.lbl_Centro_Custo_Pis_Retido.Name = "lbl_Centro_Custo_Pis_Retido"
        Me.lbl_Centro_Custo_Pis_Retido.Size = New System.Drawing.Size(157, 13)
        Me.lbl_Centro_Custo_Pis_Retido.TabIndex = 401
        Me.lbl_Centro_Custo_Pis_Retido.Text = "CENTRO CUSTO PIS RETIDO"
        Me.lbl_Centro_Custo_Pis_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Pis_Retido
        '
        Me.btn_Centro_Custo_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Pis_Retido.Location = New System.Drawing.Point(329, 1)
        Me.btn_Centro_Custo_Pis_Retido.Name = "btn_Centro_Custo_Pis_Retido"
        Me.btn_Centro_Custo_Pis_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Pis_Retido.TabIndex = 56
        Me.btn_Centro_Custo_Pis_Retido.Tag = "tag_Centro_Custo_Pis_Retido"
        Me.btn_Centro_Custo_Pis_Retido.Text = "..."
        Me.btn_Centro_Custo_Pis_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Pis_Retido.UseVisualStyleBackColor = True
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(113, 7)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(136, 13)
        Me.Label57.TabIndex = 400
        Me.Label57.Tag = "tag_Centro_Custo_Pis_Retido"
        Me.Label57.Text = "Centro de Custo Pis Retido"
        '
        'txt_Centro_Custo_Pis_Retido
        '
        Me.txt_Centro_Custo_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Pis_Retido.Location = New System.Drawing.Point(268, 2)
        Me.txt_Centro_Custo_Pis_Retido.Name = "txt_Centro_Custo_Pis_Retido"
        Me.txt_Centro_Custo_Pis_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Pis_Retido.TabIndex = 55
        Me.txt_Centro_Custo_Pis_Retido.Tag = "tag_Centro_Custo_Pis_Retido"
        Me.txt_Centro_Custo_Pis_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Pis_Retido
        '
        Me.lbl_Conta_Gerencial_Pis_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Pis_Retido.Location = New System.Drawing.Point(355, 6)
        Me.lbl_Conta_Gerencial_Pis_Retido.Name = "lbl_Conta_Gerencial_Pis_Retido"
        Me.lbl_Conta_Gerencial_Pis_Retido.Size = New System.Drawing.Size(175, 13)
        Me.lbl_Conta_Gerencial_Pis_Retido.TabIndex = 399
        Me.lbl_Conta_Gerencial_Pis_Retido.Text = "CONTA GERENCIAL PIS RETIDO"
        Me.lbl_Conta_Gerencial_Pis_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Pis_Retido
        '
        Me.btn_Conta_Gerencial_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Pis_Retido.Location = New System.Drawing.Point(329, 1)
        Me.btn_Conta_Gerencial_Pis_Retido.Name = "btn_Conta_Gerencial_Pis_Retido"
        Me.btn_Conta_Gerencial_Pis_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Pis_Retido.TabIndex = 58
        Me.btn_Conta_Gerencial_Pis_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Pis_Retido.Tag = "tag_Conta_Gerencial_Pis_Retido"
        Me.btn_Conta_Gerencial_Pis_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Pis_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Pis_Retido.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(116, 7)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(133, 13)
        Me.Label58.TabIndex = 398
        Me.Label58.Tag = "tag_Conta_Gerencial_Pis_Retido"
        Me.Label58.Text = "Conta Gerencial Pis Retido"
        '
        'txt_Conta_Gerencial_Pis_Retido
        '
        Me.txt_Conta_Gerencial_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Pis_Retido.Location = New System.Drawing.Point(268, 2)
        Me.txt_Conta_Gerencial_Pis_Retido.Name = "txt_Conta_Gerencial_Pis_Retido"
        Me.txt_Conta_Gerencial_Pis_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Pis_Retido.TabIndex = 57
        Me.txt_Conta_Gerencial_Pis_Retido.Tag = "tag_Conta_Gerencial_Pis_Retido"
        Me.txt_Conta_Gerencial_Pis_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_Dacon
        '
        Me.gb_Dacon.Controls.Add(Me.Label97)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_AlCofinsEntrada)
        Me.gb_Dacon.Controls.Add(Me.Label96)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_AlPISEntrada)
        Me.gb_Dacon.Controls.Add(Me.Label83)
        Me.gb_Dacon.Controls.Add(Me.cmb_Dacon_Tipo_Apuracao)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_Codigo_Produto)
        Me.gb_Dacon.Controls.Add(Me.Label82)
        Me.gb_Dacon.Controls.Add(Me.Label80)
        Me.gb_Dacon.Controls.Add(Me.Label81)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_AlCofins)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_AlPis)
        Me.gb_Dacon.Controls.Add(Me.lbl_Dacon_Tipo_Debito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.btn_Dacon_Tipo_Debito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_Tipo_Debito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.Label78)
        Me.gb_Dacon.Controls.Add(Me.lbl_Dacon_SitTributaria_PIS_COFINS_Saida)
        Me.gb_Dacon.Controls.Add(Me.btn_Dacon_SitTributaria_PIS_COFINS_Saida)
        Me.gb_Dacon.Controls.Add(Me.Label79)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida)
        Me.gb_Dacon.Controls.Add(Me.lbl_Dacon_Tipo_Credito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.btn_Dacon_Tipo_Credito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_Tipo_Credito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.Label76)
        Me.gb_Dacon.Controls.Add(Me.lbl_Dacon_SitTributaria_PIS_COFINS_Entrada)
        Me.gb_Dacon.Controls.Add(Me.btn_Dacon_SitTributaria_PIS_COFINS_Entrada)
        Me.gb_Dacon.Controls.Add(Me.Label77)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_SitTributaria_PIS_COFINS_Entrada)
        Me.gb_Dacon.Controls.Add(Me.cmb_Dacon)
        Me.gb_Dacon.Controls.Add(Me.Label41)
        Me.gb_Dacon.Location = New System.Drawing.Point(22, 3)
        Me.gb_Dacon.Name = "gb_Dacon"
        Me.gb_Dacon.Size = New System.Drawing.Size(1014, 286)
        Me.gb_Dacon.TabIndex = 99
        Me.gb_Dacon.TabStop = False
        Me.gb_Dacon.Text = " Informações para Integração "
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.Location = New System.Drawing.Point(97, 161)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(128, 13)
        Me.Label97.TabIndex = 284
        Me.Label97.Tag = ""
        Me.Label97.Text = "Alíquota COFINS Entrada"
        '
        'txt_Dacon_AlCofinsEntrada
        '
        Me.txt_Dacon_AlCofinsEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dacon_AlCofinsEntrada.Location = New System.Drawing.Point(244, 158)
        Me.txt_Dacon_AlCofinsEntrada.Name = "txt_Dacon_AlCofinsEntrada"
        Me.txt_Dacon_AlCofinsEntrada.Size = New System.Drawing.Size(86, 21)
        Me.txt_Dacon_AlCofinsEntrada.TabIndex = 283
        Me.txt_Dacon_AlCofinsEntrada.Tag = ""
        Me.txt_Dacon_AlCofinsEntrada.Text = "0,0000"
        Me.txt_Dacon_AlCofinsEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.Location = New System.Drawing.Point(119, 137)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(106, 13)
        Me.Label96.TabIndex = 282
        Me.Label96.Tag = ""
        Me.Label96.Text = "Alíquota PIS Entrada"
        '
        'txt_Dacon_AlPISEntrada
        '
        Me.txt_Dacon_AlPISEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dacon_AlPISEntrada.Location = New System.Drawing.Point(244, 134)
        Me.txt_Dacon_AlPISEntrada.Name = "txt_Dacon_AlPISEntrada"
        Me.txt_Dacon_AlPISEntrada.Size = New System.Drawing.Size(86, 21)
        Me.txt_Dacon_AlPISEntrada.TabIndex = 281
        Me.txt_Dacon_AlPISEntrada.Tag = ""
        Me.txt_Dacon_AlPISEntrada.Text = "0,0000"
        Me.txt_Dacon_AlPISEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(134, 42)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(91, 13)
        Me.Label83.TabIndex = 276
        Me.Label83.Tag = "cmb_Dacon_Tipo_Apuracao"
        Me.Label83.Text = "Tipo de Apuração"
        '
        'cmb_Dacon_Tipo_Apuracao
        '
        Me.cmb_Dacon_Tipo_Apuracao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Dacon_Tipo_Apuracao.FormattingEnabled = True
        Me.cmb_Dacon_Tipo_Apuracao.Items.AddRange(New Object() {"", "01 - Receita Tributada à Alíquota Zero", "02 - Receita Tributada à Alíquota Zero - Monofásica", "03 - Receita de Vendas de Bens do Ativo Permanente", "04 - Receita Sem Incidência da Contribuição - Exportação", "05 - Receita Isenta e Demais Receitas Sem Incidência da Contribuição", "06 - Receita com Suspensão da Contribuição", "07 - Receita de Revenda Decorrente de Operações Sujeitas a Subst. Tributária", "08 - Receita Tributada pelo RET - Patrimônio de Afetação", "09 - Alíquotas diferenciadas", "10 - Alíquotas por unidade de medida de produto", "11 - (-) Substituição pelo não ocorrência do fato gerador presumido", "12 - (-) Créditos presumidos medicamentos", "13 - (-) Créditos admitidos no regime cumulativo", "14 - (-) Pago pelo substituo tributário", "15 - (-) Outras deduções", "16 - Substituto tributário - alíquotas diferenciadas", "17 - Substituto tributário - Alíquotas por unidde de medida de produto", "18 - Contribuição a pagar retida de cooperados", "19 - Contribuição a pagar de SCP", "33 - Créditos Calculados a Alíquotas Diferenciadas", "34 - Créditos Calculados por Unidade de Medida de Produto", "35 - Créditos da Atividade de Transporte de Cargas à Alíquota de 1,2375% e 5,7%", "36 - Crédito Presumido Relativo a Estoque de Abertura", "37 - Créditos da Atividade Imobiliária", "38 - Outros Créditos a Descontar", "39 - Calculados à Alíquota de 0,9900% e 4,56% (Ativ. Agroindustrial)", "40 - Calculados à Alíquota de 0,5775% e 2,66% (Ativ. Agroindustrial)", "41 - Créditos Apurados (Embalagens)", "42 - Não entra na DACON e deduz da base de Cálculo", "43 - Calculados Sobre Insumos de Origem Animal", "44 - Calculados Sobre Insumos de Origem Vegetal", "45 - Entrada - Deduz na DACON / Saída - Alíquota Zero", "46 - Entrada - Deduz na DACON / Saída - Alíquota Zero Monofásico", "47 - Entrada - Bens para Revenda / Saída - Débito Normal", "48 - Entrada - Bens Utilizados Insumo / Saída - Débito Normal", "49 - Entrada - Serviços Utilizados Insumo / Saída - Débito Normal", "50 - Entrada - Energia / Saída - Débito Normal", "51 - Entrada - Sem Crédito / Saída - Alíquota Zero", "52 - Entrada - Sem Crédito / Saída - Alíquota Zero Monofásico", "53 - Entrada - Armazenagem e Frete / Saída - Débito Normal", "54 - Entrada - Arredondamento Mercantil / Saída - Débito Normal", "55 - Entrada - Outros Créditos / Saída - Débito Normal", "56 - Entrada - Aluguéis de Prédios / Saída - Débito Normal", "57 - Entrada - Aluguéis de Máquinas e Equipamentos / Saída - Débito Normal", "58 - Entrada - Sem Crédito / Saída - com Suspensão da Contribuição", "59 - Entrada - Sem Crédito / Saída Débito Normal", "60 - Entrada - Créd. Presumido Origem Animal - Saída Débito Normal", "61 - Entrada - Créd. Presumido Origem Vegetal - Saída Débito Normal"})
        Me.cmb_Dacon_Tipo_Apuracao.Location = New System.Drawing.Point(244, 38)
        Me.cmb_Dacon_Tipo_Apuracao.Name = "cmb_Dacon_Tipo_Apuracao"
        Me.cmb_Dacon_Tipo_Apuracao.Size = New System.Drawing.Size(764, 21)
        Me.cmb_Dacon_Tipo_Apuracao.TabIndex = 1
        Me.cmb_Dacon_Tipo_Apuracao.Tag = "tag_Dacon_Tipo_Apuracao"
        '
        'txt_Dacon_Codigo_Produto
        '
        Me.txt_Dacon_Codigo_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dacon_Codigo_Produto.Location = New System.Drawing.Point(244, 62)
        Me.txt_Dacon_Codigo_Produto.MaxLength = 20
        Me.txt_Dacon_Codigo_Produto.Name = "txt_Dacon_Codigo_Produto"
        Me.txt_Dacon_Codigo_Produto.Size = New System.Drawing.Size(135, 21)
        Me.txt_Dacon_Codigo_Produto.TabIndex = 2
        Me.txt_Dacon_Codigo_Produto.Tag = "tag_Dacon_Codigo_Produto"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.Location = New System.Drawing.Point(40, 66)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(186, 13)
        Me.Label82.TabIndex = 274
        Me.Label82.Tag = "tag_Dacon_Codigo_Produto"
        Me.Label82.Text = "Código Produto Alíquota Diferenciada"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(135, 90)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(91, 13)
        Me.Label80.TabIndex = 272
        Me.Label80.Tag = "tag_Dacon_AlPis"
        Me.Label80.Text = "Alíquota Pis Saída"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(118, 114)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(108, 13)
        Me.Label81.TabIndex = 271
        Me.Label81.Tag = "tag_Dacon_AlCofins"
        Me.Label81.Text = "Alíquota Cofins Saída"
        '
        'txt_Dacon_AlCofins
        '
        Me.txt_Dacon_AlCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dacon_AlCofins.Location = New System.Drawing.Point(244, 110)
        Me.txt_Dacon_AlCofins.Name = "txt_Dacon_AlCofins"
        Me.txt_Dacon_AlCofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_Dacon_AlCofins.TabIndex = 4
        Me.txt_Dacon_AlCofins.Tag = "tag_Dacon_AlPis"
        Me.txt_Dacon_AlCofins.Text = "0,00"
        Me.txt_Dacon_AlCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Dacon_AlPis
        '
        Me.txt_Dacon_AlPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dacon_AlPis.Location = New System.Drawing.Point(244, 86)
        Me.txt_Dacon_AlPis.Name = "txt_Dacon_AlPis"
        Me.txt_Dacon_AlPis.Size = New System.Drawing.Size(86, 21)
        Me.txt_Dacon_AlPis.TabIndex = 3
        Me.txt_Dacon_AlPis.Tag = "tag_Dacon_AlPis"
        Me.txt_Dacon_AlPis.Text = "0,00"
        Me.txt_Dacon_AlPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_Dacon_Tipo_Debito_PisCofins
        '
        Me.lbl_Dacon_Tipo_Debito_PisCofins.AutoSize = True
        Me.lbl_Dacon_Tipo_Debito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dacon_Tipo_Debito_PisCofins.Location = New System.Drawing.Point(332, 258)
        Me.lbl_Dacon_Tipo_Debito_PisCofins.Name = "lbl_Dacon_Tipo_Debito_PisCofins"
        Me.lbl_Dacon_Tipo_Debito_PisCofins.Size = New System.Drawing.Size(143, 13)
        Me.lbl_Dacon_Tipo_Debito_PisCofins.TabIndex = 268
        Me.lbl_Dacon_Tipo_Debito_PisCofins.Tag = ""
        Me.lbl_Dacon_Tipo_Debito_PisCofins.Text = "TIPO DEBITO PIS COFINS"
        '
        'btn_Dacon_Tipo_Debito_PisCofins
        '
        Me.btn_Dacon_Tipo_Debito_PisCofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Dacon_Tipo_Debito_PisCofins.Location = New System.Drawing.Point(305, 253)
        Me.btn_Dacon_Tipo_Debito_PisCofins.Name = "btn_Dacon_Tipo_Debito_PisCofins"
        Me.btn_Dacon_Tipo_Debito_PisCofins.Size = New System.Drawing.Size(25, 23)
        Me.btn_Dacon_Tipo_Debito_PisCofins.TabIndex = 12
        Me.btn_Dacon_Tipo_Debito_PisCofins.Tag = "tag_Dacon_Tipo_Debito_PisCofins"
        Me.btn_Dacon_Tipo_Debito_PisCofins.Text = "..."
        Me.btn_Dacon_Tipo_Debito_PisCofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Dacon_Tipo_Debito_PisCofins.UseVisualStyleBackColor = True
        '
        'txt_Dacon_Tipo_Debito_PisCofins
        '
        Me.txt_Dacon_Tipo_Debito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dacon_Tipo_Debito_PisCofins.Location = New System.Drawing.Point(244, 254)
        Me.txt_Dacon_Tipo_Debito_PisCofins.Name = "txt_Dacon_Tipo_Debito_PisCofins"
        Me.txt_Dacon_Tipo_Debito_PisCofins.Size = New System.Drawing.Size(60, 21)
        Me.txt_Dacon_Tipo_Debito_PisCofins.TabIndex = 11
        Me.txt_Dacon_Tipo_Debito_PisCofins.Tag = "tag_Dacon_Tipo_Debito_PisCofins"
        Me.txt_Dacon_Tipo_Debito_PisCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(115, 258)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(111, 13)
        Me.Label78.TabIndex = 265
        Me.Label78.Tag = "tag_Dacon_Tipo_Debito_PisCofins"
        Me.Label78.Text = "Tipo Débito Pis/Cofins"
        '
        'lbl_Dacon_SitTributaria_PIS_COFINS_Saida
        '
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Saida.AutoSize = True
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Saida.Location = New System.Drawing.Point(332, 210)
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Saida.Name = "lbl_Dacon_SitTributaria_PIS_COFINS_Saida"
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Saida.Size = New System.Drawing.Size(204, 13)
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Saida.TabIndex = 264
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Saida.Text = "SIT TRIBUTARIA PIS COFINS SAIDA"
        '
        'btn_Dacon_SitTributaria_PIS_COFINS_Saida
        '
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Saida.Location = New System.Drawing.Point(305, 205)
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Saida.Name = "btn_Dacon_SitTributaria_PIS_COFINS_Saida"
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Saida.TabIndex = 8
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Saida.Tag = "tag_Dacon_SitTributaria_PIS_COFINS_Saida"
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Saida.Text = "..."
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Saida.UseVisualStyleBackColor = True
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(115, 211)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(111, 13)
        Me.Label79.TabIndex = 263
        Me.Label79.Tag = "tag_Dacon_SitTributaria_PIS_COFINS_Saida"
        Me.Label79.Text = "CST Pis / Cofins Saída"
        '
        'txt_Dacon_SitTributaria_PIS_COFINS_Saida
        '
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida.Location = New System.Drawing.Point(244, 206)
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida.Name = "txt_Dacon_SitTributaria_PIS_COFINS_Saida"
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida.TabIndex = 7
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida.Tag = "tag_Dacon_SitTributaria_PIS_COFINS_Saida"
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Dacon_Tipo_Credito_PisCofins
        '
        Me.lbl_Dacon_Tipo_Credito_PisCofins.AutoSize = True
        Me.lbl_Dacon_Tipo_Credito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dacon_Tipo_Credito_PisCofins.Location = New System.Drawing.Point(332, 234)
        Me.lbl_Dacon_Tipo_Credito_PisCofins.Name = "lbl_Dacon_Tipo_Credito_PisCofins"
        Me.lbl_Dacon_Tipo_Credito_PisCofins.Size = New System.Drawing.Size(151, 13)
        Me.lbl_Dacon_Tipo_Credito_PisCofins.TabIndex = 260
        Me.lbl_Dacon_Tipo_Credito_PisCofins.Tag = ""
        Me.lbl_Dacon_Tipo_Credito_PisCofins.Text = "TIPO CREDITO PIS COFINS"
        '
        'btn_Dacon_Tipo_Credito_PisCofins
        '
        Me.btn_Dacon_Tipo_Credito_PisCofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Dacon_Tipo_Credito_PisCofins.Location = New System.Drawing.Point(305, 229)
        Me.btn_Dacon_Tipo_Credito_PisCofins.Name = "btn_Dacon_Tipo_Credito_PisCofins"
        Me.btn_Dacon_Tipo_Credito_PisCofins.Size = New System.Drawing.Size(25, 23)
        Me.btn_Dacon_Tipo_Credito_PisCofins.TabIndex = 10
        Me.btn_Dacon_Tipo_Credito_PisCofins.Tag = "tag_Dacon_Tipo_Credito_PisCofins"
        Me.btn_Dacon_Tipo_Credito_PisCofins.Text = "..."
        Me.btn_Dacon_Tipo_Credito_PisCofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Dacon_Tipo_Credito_PisCofins.UseVisualStyleBackColor = True
        '
        'txt_Dacon_Tipo_Credito_PisCofins
        '
        Me.txt_Dacon_Tipo_Credito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dacon_Tipo_Credito_PisCofins.Location = New System.Drawing.Point(244, 230)
        Me.txt_Dacon_Tipo_Credito_PisCofins.Name = "txt_Dacon_Tipo_Credito_PisCofins"
        Me.txt_Dacon_Tipo_Credito_PisCofins.Size = New System.Drawing.Size(60, 21)
        Me.txt_Dacon_Tipo_Credito_PisCofins.TabIndex = 9
        Me.txt_Dacon_Tipo_Credito_PisCofins.Tag = "tag_Dacon_Tipo_Credito_PisCofins"
        Me.txt_Dacon_Tipo_Credito_PisCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(111, 234)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(115, 13)
        Me.Label76.TabIndex = 257
        Me.Label76.Tag = "tag_Dacon_Tipo_Credito_PisCofins"
        Me.Label76.Text = "Tipo Crédito Pis/Cofins"
        '
        'lbl_Dacon_SitTributaria_PIS_COFINS_Entrada
        '
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Entrada.AutoSize = True
    End Sub

End Class
