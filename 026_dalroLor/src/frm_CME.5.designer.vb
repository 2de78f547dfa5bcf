Partial Class frm_CME
    Inherits System.Windows.Forms.Form

    'OBS.: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado utilizando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Me.btn_Regra_Valor_ICMS_GNRE.UseVisualStyleBackColor = True
        '
        'cmb_motDesICMS
        '
        Me.cmb_motDesICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_motDesICMS.FormattingEnabled = True
        Me.cmb_motDesICMS.Items.AddRange(New Object() {"00 - Nenhum", "01 - Táxi", "03 - Produtor Agropecuário", "04 - Frotista/Locadora", "05 - Diplomático/Consular", "06 - Utilitários e Motocicletas da Amazônia Ocidental e Áreas de Livre Comércio", "07 - SUFRAMA", "08 - Venda a Órgão Público", "09 - Outros", "10 - Deficiente Condutor (Convênio ICMS 38/12)", "11 - Deficiente Não Condutor (Convênio ICMS 38/12)", "16 - Olimpíadas Rio 2016", "90 - Solicitado pelo Fisco"})
        Me.cmb_motDesICMS.Location = New System.Drawing.Point(272, 351)
        Me.cmb_motDesICMS.Name = "cmb_motDesICMS"
        Me.cmb_motDesICMS.Size = New System.Drawing.Size(391, 21)
        Me.cmb_motDesICMS.TabIndex = 28
        Me.cmb_motDesICMS.Tag = "tag_motDesICMS"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(105, 355)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(148, 13)
        Me.Label137.TabIndex = 384
        Me.Label137.Tag = "tag_motDesICMS"
        Me.Label137.Text = "Motivo da Desoneração ICMS"
        '
        'cmb_ICMS_Desonerado
        '
        Me.cmb_ICMS_Desonerado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ICMS_Desonerado.FormattingEnabled = True
        Me.cmb_ICMS_Desonerado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ICMS_Desonerado.Location = New System.Drawing.Point(272, 303)
        Me.cmb_ICMS_Desonerado.Name = "cmb_ICMS_Desonerado"
        Me.cmb_ICMS_Desonerado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ICMS_Desonerado.TabIndex = 26
        Me.cmb_ICMS_Desonerado.Tag = "tag_ICMS_Desonerado"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(160, 307)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(93, 13)
        Me.Label136.TabIndex = 382
        Me.Label136.Tag = "tag_ICMS_Desonerado"
        Me.Label136.Text = "ICMS Desonerado"
        '
        'cmbMotivoDesoneracaoIcmsST
        '
        Me.cmbMotivoDesoneracaoIcmsST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMotivoDesoneracaoIcmsST.FormattingEnabled = True
        Me.cmbMotivoDesoneracaoIcmsST.Items.AddRange(New Object() {"00 - Nenhum", "03 - Uso na Agropecuária", "09 - Outros", "12 - Órgão de Fomento e Desenvolvimento Agropecuário"})
        Me.cmbMotivoDesoneracaoIcmsST.Location = New System.Drawing.Point(272, 295)
        Me.cmbMotivoDesoneracaoIcmsST.Name = "cmbMotivoDesoneracaoIcmsST"
        Me.cmbMotivoDesoneracaoIcmsST.Size = New System.Drawing.Size(309, 21)
        Me.cmbMotivoDesoneracaoIcmsST.TabIndex = 28
        Me.cmbMotivoDesoneracaoIcmsST.Tag = "tag_MotivoDesoneracaoIcmsSt"
        '
        'gb_ICMS_ST
        '
        Me.gb_ICMS_ST.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_ICMS_ST.Controls.Add(Me.cmbGeraGrupoRepasseICMSST)
        Me.gb_ICMS_ST.Controls.Add(Me.Label156)
        Me.gb_ICMS_ST.Controls.Add(Me.txt_Regra_Ressarcimento_ICMS_ST)
        Me.gb_ICMS_ST.Controls.Add(Me.Label126)
        Me.gb_ICMS_ST.Controls.Add(Me.btn_Regra_Ressarcimento_ICMS_ST)
        Me.gb_ICMS_ST.Controls.Add(Me.txt_Regra_Valor_ICMS_ST_GNRE)
        Me.gb_ICMS_ST.Controls.Add(Me.Label142)
        Me.gb_ICMS_ST.Controls.Add(Me.btn_Regra_Valor_ICMS_ST_GNRE)
        Me.gb_ICMS_ST.Controls.Add(Me.txt_Regra_Base_ICMS_ST_GNRE)
        Me.gb_ICMS_ST.Controls.Add(Me.Label141)
        Me.gb_ICMS_ST.Controls.Add(Me.btn_Regra_Base_ICMS_ST_GNRE)
        Me.gb_ICMS_ST.Controls.Add(Me.Label128)
        Me.gb_ICMS_ST.Controls.Add(Me.cmb_Somar_ICMS_ST_Total_NF)
        Me.gb_ICMS_ST.Controls.Add(Me.lab_Somar_ICMS_ST_Total_NF)
        Me.gb_ICMS_ST.Controls.Add(Me.txt_Regra_Base_Credito_ICMSST)
        Me.gb_ICMS_ST.Controls.Add(Me.btn_Regra_Base_Credito_ICMSST)
        Me.gb_ICMS_ST.Controls.Add(Me.Label124)
        Me.gb_ICMS_ST.Controls.Add(Me.Label125)
        Me.gb_ICMS_ST.Controls.Add(Me.btn_Regra_Valor_Credito_ICMSST)
        Me.gb_ICMS_ST.Controls.Add(Me.txt_Regra_Valor_Credito_ICMSST)
        Me.gb_ICMS_ST.Controls.Add(Me.cmbMotivoDesoneracaoIcmsST)
        Me.gb_ICMS_ST.Controls.Add(Me.Label165)
        Me.gb_ICMS_ST.Controls.Add(Me.Label123)
        Me.gb_ICMS_ST.Controls.Add(Me.cmb_Mensagem_Credito_BaseValorST)
        Me.gb_ICMS_ST.Controls.Add(Me.cmb_SubTributaria)
        Me.gb_ICMS_ST.Controls.Add(Me.Label15)
        Me.gb_ICMS_ST.Controls.Add(Me.Label100)
        Me.gb_ICMS_ST.Controls.Add(Me.cmb_IPI_BaseICMSST)
        Me.gb_ICMS_ST.Controls.Add(Me.cmb_Credita_Icms_ST)
        Me.gb_ICMS_ST.Controls.Add(Me.Label29)
        Me.gb_ICMS_ST.Controls.Add(Me.Label86)
        Me.gb_ICMS_ST.Controls.Add(Me.cmb_Pauta_Somente_ICMSST)
        Me.gb_ICMS_ST.Controls.Add(Me.cmb_RedICMSST)
        Me.gb_ICMS_ST.Controls.Add(Me.Label75)
        Me.gb_ICMS_ST.Controls.Add(Me.Label78)
        Me.gb_ICMS_ST.Controls.Add(Me.cmb_Deduzir_Icms_Normal_Icms_ST)
        Me.gb_ICMS_ST.Controls.Add(Me.txt_Regra_Base_ICMSST)
        Me.gb_ICMS_ST.Controls.Add(Me.btn_Regra_Base_ICMSST)
        Me.gb_ICMS_ST.Controls.Add(Me.Label82)
        Me.gb_ICMS_ST.Controls.Add(Me.Label81)
        Me.gb_ICMS_ST.Controls.Add(Me.btn_Regra_Valor_ICMSST)
        Me.gb_ICMS_ST.Controls.Add(Me.txt_Regra_Valor_ICMSST)
        Me.gb_ICMS_ST.Location = New System.Drawing.Point(12, 6)
        Me.gb_ICMS_ST.Name = "gb_ICMS_ST"
        Me.gb_ICMS_ST.Size = New System.Drawing.Size(1148, 441)
        Me.gb_ICMS_ST.TabIndex = 0
        Me.gb_ICMS_ST.TabStop = False
        Me.gb_ICMS_ST.Tag = "tag_ICMS_ST"
        Me.gb_ICMS_ST.Text = " ICMS Substituição Tributária"
        '
        'cmbGeraGrupoRepasseICMSST
        '
        Me.cmbGeraGrupoRepasseICMSST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGeraGrupoRepasseICMSST.FormattingEnabled = True
        Me.cmbGeraGrupoRepasseICMSST.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGeraGrupoRepasseICMSST.Location = New System.Drawing.Point(272, 199)
        Me.cmbGeraGrupoRepasseICMSST.Name = "cmbGeraGrupoRepasseICMSST"
        Me.cmbGeraGrupoRepasseICMSST.Size = New System.Drawing.Size(60, 21)
        Me.cmbGeraGrupoRepasseICMSST.TabIndex = 425
        Me.cmbGeraGrupoRepasseICMSST.Tag = "tag_Somar_ICMS_ST_Total_NF"
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(89, 203)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(164, 13)
        Me.Label156.TabIndex = 426
        Me.Label156.Tag = "tag_Somar_ICMS_ST_Total_NF"
        Me.Label156.Text = "Gera Grupo de Repasse ICMS ST"
        '
        'txt_Regra_Ressarcimento_ICMS_ST
        '
        Me.txt_Regra_Ressarcimento_ICMS_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Ressarcimento_ICMS_ST.Location = New System.Drawing.Point(272, 413)
        Me.txt_Regra_Ressarcimento_ICMS_ST.MaxLength = 150
        Me.txt_Regra_Ressarcimento_ICMS_ST.Name = "txt_Regra_Ressarcimento_ICMS_ST"
        Me.txt_Regra_Ressarcimento_ICMS_ST.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Ressarcimento_ICMS_ST.TabIndex = 422
        Me.txt_Regra_Ressarcimento_ICMS_ST.Tag = "tag_Regra_Ressarcimento_ICMS_ST"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label126.Location = New System.Drawing.Point(100, 417)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(152, 13)
        Me.Label126.TabIndex = 424
        Me.Label126.Tag = "tag_Regra_Ressarcimento_ICMS_ST"
        Me.Label126.Text = "Regra Ressarcimento ICMS ST"
        '
        'btn_Regra_Ressarcimento_ICMS_ST
        '
        Me.btn_Regra_Ressarcimento_ICMS_ST.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Ressarcimento_ICMS_ST.Location = New System.Drawing.Point(897, 412)
        Me.btn_Regra_Ressarcimento_ICMS_ST.Name = "btn_Regra_Ressarcimento_ICMS_ST"
        Me.btn_Regra_Ressarcimento_ICMS_ST.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Ressarcimento_ICMS_ST.TabIndex = 423
        Me.btn_Regra_Ressarcimento_ICMS_ST.Tag = "tag_Regra_Ressarcimento_ICMS_ST"
        Me.btn_Regra_Ressarcimento_ICMS_ST.Text = "..."
        Me.btn_Regra_Ressarcimento_ICMS_ST.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Ressarcimento_ICMS_ST.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_ICMS_ST_GNRE
        '
        Me.txt_Regra_Valor_ICMS_ST_GNRE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_ICMS_ST_GNRE.Location = New System.Drawing.Point(272, 390)
        Me.txt_Regra_Valor_ICMS_ST_GNRE.MaxLength = 150
        Me.txt_Regra_Valor_ICMS_ST_GNRE.Name = "txt_Regra_Valor_ICMS_ST_GNRE"
        Me.txt_Regra_Valor_ICMS_ST_GNRE.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_ICMS_ST_GNRE.TabIndex = 419
        Me.txt_Regra_Valor_ICMS_ST_GNRE.Tag = "tag_Regra_Valor_ICMS_ST_GNRE"
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label142.Location = New System.Drawing.Point(117, 394)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(136, 13)
        Me.Label142.TabIndex = 421
        Me.Label142.Tag = "tag_Regra_Valor_ICMS_ST_GNRE"
        Me.Label142.Text = "Regra Valor ICMS ST GNRE"
        '
        'btn_Regra_Valor_ICMS_ST_GNRE
        '
        Me.btn_Regra_Valor_ICMS_ST_GNRE.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_ICMS_ST_GNRE.Location = New System.Drawing.Point(897, 389)
        Me.btn_Regra_Valor_ICMS_ST_GNRE.Name = "btn_Regra_Valor_ICMS_ST_GNRE"
        Me.btn_Regra_Valor_ICMS_ST_GNRE.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_ICMS_ST_GNRE.TabIndex = 420
        Me.btn_Regra_Valor_ICMS_ST_GNRE.Tag = "tag_Regra_Valor_ICMS_ST_GNRE"
        Me.btn_Regra_Valor_ICMS_ST_GNRE.Text = "..."
        Me.btn_Regra_Valor_ICMS_ST_GNRE.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_ICMS_ST_GNRE.UseVisualStyleBackColor = True
        '
        'txt_Regra_Base_ICMS_ST_GNRE
        '
        Me.txt_Regra_Base_ICMS_ST_GNRE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Base_ICMS_ST_GNRE.Location = New System.Drawing.Point(272, 367)
        Me.txt_Regra_Base_ICMS_ST_GNRE.MaxLength = 150
        Me.txt_Regra_Base_ICMS_ST_GNRE.Name = "txt_Regra_Base_ICMS_ST_GNRE"
        Me.txt_Regra_Base_ICMS_ST_GNRE.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Base_ICMS_ST_GNRE.TabIndex = 416
        Me.txt_Regra_Base_ICMS_ST_GNRE.Tag = "tag_Regra_Base_ICMS_ST_GNRE"
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label141.Location = New System.Drawing.Point(118, 371)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(135, 13)
        Me.Label141.TabIndex = 418
        Me.Label141.Tag = "tag_Regra_Base_ICMS_ST_GNRE"
        Me.Label141.Text = "Regra Base ICMS ST GNRE"
        '
        'btn_Regra_Base_ICMS_ST_GNRE
        '
        Me.btn_Regra_Base_ICMS_ST_GNRE.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Base_ICMS_ST_GNRE.Location = New System.Drawing.Point(897, 366)
        Me.btn_Regra_Base_ICMS_ST_GNRE.Name = "btn_Regra_Base_ICMS_ST_GNRE"
        Me.btn_Regra_Base_ICMS_ST_GNRE.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Base_ICMS_ST_GNRE.TabIndex = 417
        Me.btn_Regra_Base_ICMS_ST_GNRE.Tag = "tag_Regra_Base_ICMS_ST_GNRE"
        Me.btn_Regra_Base_ICMS_ST_GNRE.Text = "..."
        Me.btn_Regra_Base_ICMS_ST_GNRE.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Base_ICMS_ST_GNRE.UseVisualStyleBackColor = True
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label128.Location = New System.Drawing.Point(334, 179)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(237, 13)
        Me.Label128.TabIndex = 415
        Me.Label128.Tag = "tag_Gerar_Produto_Ficha_Tecnica"
        Me.Label128.Text = "[ VÁLIDO SOMENTE PARA NF DE COMPRA ]"
        '
        'cmb_Somar_ICMS_ST_Total_NF
        '
        Me.cmb_Somar_ICMS_ST_Total_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Somar_ICMS_ST_Total_NF.FormattingEnabled = True
        Me.cmb_Somar_ICMS_ST_Total_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Somar_ICMS_ST_Total_NF.Location = New System.Drawing.Point(272, 175)
        Me.cmb_Somar_ICMS_ST_Total_NF.Name = "cmb_Somar_ICMS_ST_Total_NF"
        Me.cmb_Somar_ICMS_ST_Total_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Somar_ICMS_ST_Total_NF.TabIndex = 12
        Me.cmb_Somar_ICMS_ST_Total_NF.Tag = "tag_Somar_ICMS_ST_Total_NF"
        '
        'lab_Somar_ICMS_ST_Total_NF
        '
        Me.lab_Somar_ICMS_ST_Total_NF.AutoSize = True
        Me.lab_Somar_ICMS_ST_Total_NF.Location = New System.Drawing.Point(130, 179)
        Me.lab_Somar_ICMS_ST_Total_NF.Name = "lab_Somar_ICMS_ST_Total_NF"
        Me.lab_Somar_ICMS_ST_Total_NF.Size = New System.Drawing.Size(123, 13)
        Me.lab_Somar_ICMS_ST_Total_NF.TabIndex = 392
        Me.lab_Somar_ICMS_ST_Total_NF.Tag = "tag_Somar_ICMS_ST_Total_NF"
        Me.lab_Somar_ICMS_ST_Total_NF.Text = "Somar ICMS ST Total NF"
        '
        'txt_Regra_Base_Credito_ICMSST
        '
        Me.txt_Regra_Base_Credito_ICMSST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Base_Credito_ICMSST.Location = New System.Drawing.Point(272, 319)
        Me.txt_Regra_Base_Credito_ICMSST.MaxLength = 150
        Me.txt_Regra_Base_Credito_ICMSST.Name = "txt_Regra_Base_Credito_ICMSST"
        Me.txt_Regra_Base_Credito_ICMSST.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Base_Credito_ICMSST.TabIndex = 20
        Me.txt_Regra_Base_Credito_ICMSST.Tag = "tag_Regra_Base_Credito_ICMSST"
        '
        'btn_Regra_Base_Credito_ICMSST
        '
        Me.btn_Regra_Base_Credito_ICMSST.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Base_Credito_ICMSST.Location = New System.Drawing.Point(897, 318)
        Me.btn_Regra_Base_Credito_ICMSST.Name = "btn_Regra_Base_Credito_ICMSST"
        Me.btn_Regra_Base_Credito_ICMSST.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Base_Credito_ICMSST.TabIndex = 75
        Me.btn_Regra_Base_Credito_ICMSST.Tag = "tag_Regra_Base_Credito_ICMSST"
        Me.btn_Regra_Base_Credito_ICMSST.Text = "..."
        Me.btn_Regra_Base_Credito_ICMSST.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Base_Credito_ICMSST.UseVisualStyleBackColor = True
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label124.Location = New System.Drawing.Point(152, 347)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(101, 13)
        Me.Label124.TabIndex = 390
        Me.Label124.Tag = "tag_Regra_Valor_ICMSST"
        Me.Label124.Text = "Regra Valor Crédito"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label125.Location = New System.Drawing.Point(138, 323)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(115, 13)
        Me.Label125.TabIndex = 389
        Me.Label125.Tag = "tag_Regra_Base_ICMSST"
        Me.Label125.Text = "Regra Base de Crédito"
        '
        'btn_Regra_Valor_Credito_ICMSST
        '
        Me.btn_Regra_Valor_Credito_ICMSST.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_Credito_ICMSST.Location = New System.Drawing.Point(897, 342)
        Me.btn_Regra_Valor_Credito_ICMSST.Name = "btn_Regra_Valor_Credito_ICMSST"
        Me.btn_Regra_Valor_Credito_ICMSST.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_Credito_ICMSST.TabIndex = 77
        Me.btn_Regra_Valor_Credito_ICMSST.Tag = "tag_Regra_Valor_Credito_ICMSST"
        Me.btn_Regra_Valor_Credito_ICMSST.Text = "..."
        Me.btn_Regra_Valor_Credito_ICMSST.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_Credito_ICMSST.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_Credito_ICMSST
        '
        Me.txt_Regra_Valor_Credito_ICMSST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_Credito_ICMSST.Location = New System.Drawing.Point(272, 343)
        Me.txt_Regra_Valor_Credito_ICMSST.MaxLength = 150
        Me.txt_Regra_Valor_Credito_ICMSST.Name = "txt_Regra_Valor_Credito_ICMSST"
        Me.txt_Regra_Valor_Credito_ICMSST.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_Credito_ICMSST.TabIndex = 22
        Me.txt_Regra_Valor_Credito_ICMSST.Tag = "tag_Regra_Valor_Credito_ICMSST"
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label165.Location = New System.Drawing.Point(89, 301)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(163, 13)
        Me.Label165.TabIndex = 427
        Me.Label165.Tag = "tag_MotivoDesoneracaoIcmsSt"
        Me.Label165.Text = "Motivo da Desoneração ICMS ST"
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(47, 276)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(206, 13)
        Me.Label123.TabIndex = 384
        Me.Label123.Text = "Método Mensagem Crédito BASE / VALOR"
        '
        'cmb_Mensagem_Credito_BaseValorST
        '
        Me.cmb_Mensagem_Credito_BaseValorST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Mensagem_Credito_BaseValorST.FormattingEnabled = True
        Me.cmb_Mensagem_Credito_BaseValorST.Items.AddRange(New Object() {"0 - Por Item", "1 - Totalizado Documento"})
        Me.cmb_Mensagem_Credito_BaseValorST.Location = New System.Drawing.Point(272, 271)
        Me.cmb_Mensagem_Credito_BaseValorST.Name = "cmb_Mensagem_Credito_BaseValorST"
        Me.cmb_Mensagem_Credito_BaseValorST.Size = New System.Drawing.Size(201, 21)
        Me.cmb_Mensagem_Credito_BaseValorST.TabIndex = 18
        '
        'gb_PIS
        '
        Me.gb_PIS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_PIS.Controls.Add(Me.Label122)
        Me.gb_PIS.Controls.Add(Me.cmb_Credita_Pis)
        Me.gb_PIS.Controls.Add(Me.cmb_PIS)
        Me.gb_PIS.Controls.Add(Me.Label19)
        Me.gb_PIS.Controls.Add(Me.Label107)
        Me.gb_PIS.Controls.Add(Me.cmb_Somar_IPI_Base_PIS)
        Me.gb_PIS.Controls.Add(Me.cmb_Somar_PIS_Total_NF)
        Me.gb_PIS.Controls.Add(Me.Label111)
        Me.gb_PIS.Controls.Add(Me.Label96)
        Me.gb_PIS.Controls.Add(Me.Label13)
        Me.gb_PIS.Controls.Add(Me.btn_Regra_Valor_Pis_Retido)
        Me.gb_PIS.Controls.Add(Me.cmb_Somar_Frete_Base_PIS)
        Me.gb_PIS.Controls.Add(Me.txt_Regra_Base_PIS)
        Me.gb_PIS.Controls.Add(Me.txt_Regra_Valor_Pis_Retido)
        Me.gb_PIS.Controls.Add(Me.Label92)
        Me.gb_PIS.Controls.Add(Me.btn_Regra_Valor_PIS)
        Me.gb_PIS.Controls.Add(Me.txt_Regra_Valor_PIS)
        Me.gb_PIS.Controls.Add(Me.Label93)
        Me.gb_PIS.Controls.Add(Me.btn_Regra_Base_PIS)
        Me.gb_PIS.Location = New System.Drawing.Point(12, 0)
        Me.gb_PIS.Name = "gb_PIS"
        Me.gb_PIS.Size = New System.Drawing.Size(1148, 215)
        Me.gb_PIS.TabIndex = 0
        Me.gb_PIS.TabStop = False
        Me.gb_PIS.Tag = "tag_PIS"
        Me.gb_PIS.Text = " PIS "
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(196, 115)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(61, 13)
        Me.Label122.TabIndex = 406
        Me.Label122.Tag = "tag_Credita_Pis"
        Me.Label122.Text = "Credita PIS"
        '
        'cmb_Credita_Pis
        '
        Me.cmb_Credita_Pis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Credita_Pis.FormattingEnabled = True
        Me.cmb_Credita_Pis.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Credita_Pis.Location = New System.Drawing.Point(273, 111)
        Me.cmb_Credita_Pis.Name = "cmb_Credita_Pis"
        Me.cmb_Credita_Pis.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Credita_Pis.TabIndex = 4
        Me.cmb_Credita_Pis.Tag = "tag_Credita_Pis"
        '
        'gb_COFINS
        '
        Me.gb_COFINS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_COFINS.Controls.Add(Me.Label155)
        Me.gb_COFINS.Controls.Add(Me.cmbCreditaPisCofinsCTe)
        Me.gb_COFINS.Controls.Add(Me.Label121)
        Me.gb_COFINS.Controls.Add(Me.cmb_Credita_Cofins)
        Me.gb_COFINS.Controls.Add(Me.cmb_Cofins)
        Me.gb_COFINS.Controls.Add(Me.Label21)
        Me.gb_COFINS.Controls.Add(Me.Label112)
        Me.gb_COFINS.Controls.Add(Me.cmb_Pis_Cofins_Quantidade)
        Me.gb_COFINS.Controls.Add(Me.Label90)
        Me.gb_COFINS.Controls.Add(Me.btn_Regra_Valor_Cofins_Retido)
        Me.gb_COFINS.Controls.Add(Me.cmb_Somar_IPI_Base_Cofins)
        Me.gb_COFINS.Controls.Add(Me.Label98)
        Me.gb_COFINS.Controls.Add(Me.txt_Regra_Valor_Cofins_Retido)
        Me.gb_COFINS.Controls.Add(Me.cmb_Somar_Frete_Base_Cofins)
        Me.gb_COFINS.Controls.Add(Me.Label97)
        Me.gb_COFINS.Controls.Add(Me.cmb_Somar_Cofins_Total_NF)
        Me.gb_COFINS.Controls.Add(Me.txt_Regra_Base_Cofins)
        Me.gb_COFINS.Controls.Add(Me.btn_Regra_Base_Cofins)
        Me.gb_COFINS.Controls.Add(Me.Label106)
        Me.gb_COFINS.Controls.Add(Me.Label95)
        Me.gb_COFINS.Controls.Add(Me.Label94)
        Me.gb_COFINS.Controls.Add(Me.txt_Regra_Valor_Cofins)
        Me.gb_COFINS.Controls.Add(Me.btn_Regra_Valor_Cofins)
        Me.gb_COFINS.Location = New System.Drawing.Point(12, 4)
        Me.gb_COFINS.Name = "gb_COFINS"
        Me.gb_COFINS.Size = New System.Drawing.Size(1148, 262)
        Me.gb_COFINS.TabIndex = 0
        Me.gb_COFINS.TabStop = False
        Me.gb_COFINS.Tag = "tag_Cofins"
        Me.gb_COFINS.Text = " COFINS "
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(84, 162)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(170, 13)
        Me.Label155.TabIndex = 408
        Me.Label155.Tag = "tag_Credita_Pis"
        Me.Label155.Text = "Credita PIS/COFINS CT-e Entrada"
        '
        'cmbCreditaPisCofinsCTe
        '
        Me.cmbCreditaPisCofinsCTe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCreditaPisCofinsCTe.FormattingEnabled = True
        Me.cmbCreditaPisCofinsCTe.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCreditaPisCofinsCTe.Location = New System.Drawing.Point(270, 158)
        Me.cmbCreditaPisCofinsCTe.Name = "cmbCreditaPisCofinsCTe"
        Me.cmbCreditaPisCofinsCTe.Size = New System.Drawing.Size(60, 21)
        Me.cmbCreditaPisCofinsCTe.TabIndex = 407
        Me.cmbCreditaPisCofinsCTe.Tag = "tag_Credita_Pis"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(176, 138)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(75, 13)
        Me.Label121.TabIndex = 404
        Me.Label121.Tag = "tag_Credita_Cofins"
        Me.Label121.Text = "Credita Cofins"
        '
        'cmb_Credita_Cofins
        '
        Me.cmb_Credita_Cofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Credita_Cofins.FormattingEnabled = True
        Me.cmb_Credita_Cofins.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Credita_Cofins.Location = New System.Drawing.Point(270, 134)
        Me.cmb_Credita_Cofins.Name = "cmb_Credita_Cofins"
        Me.cmb_Credita_Cofins.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Credita_Cofins.TabIndex = 5
        Me.cmb_Credita_Cofins.Tag = "tag_Credita_Cofins"
        '
        'gb_IPI
        '
        Me.gb_IPI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_IPI.Controls.Add(Me.Label164)
        Me.gb_IPI.Controls.Add(Me.lblEnquadramentoIPI)
        Me.gb_IPI.Controls.Add(Me.txtEnquadramentoIPI)
        Me.gb_IPI.Controls.Add(Me.btnEnquadramentoIPI)
        Me.gb_IPI.Controls.Add(Me.Label143)
        Me.gb_IPI.Controls.Add(Me.Label135)
        Me.gb_IPI.Controls.Add(Me.Label134)
        Me.gb_IPI.Controls.Add(Me.cmb_Importar_IPI_Conforme_XML_NFe)
        Me.gb_IPI.Controls.Add(Me.cmb_Ipi_Quantidade)
        Me.gb_IPI.Controls.Add(Me.Label119)
        Me.gb_IPI.Controls.Add(Me.cmb_Soma_Frete_BIPI)
        Me.gb_IPI.Controls.Add(Me.cmb_IPI)
        Me.gb_IPI.Controls.Add(Me.Label22)
        Me.gb_IPI.Controls.Add(Me.cmb_Credito_IPI)
        Me.gb_IPI.Controls.Add(Me.Label62)
        Me.gb_IPI.Controls.Add(Me.Label76)
        Me.gb_IPI.Controls.Add(Me.txt_Regra_Base_IPI)
        Me.gb_IPI.Controls.Add(Me.btn_Regra_Base_IPI)
        Me.gb_IPI.Controls.Add(Me.Label84)
        Me.gb_IPI.Controls.Add(Me.txt_Regra_Valor_IPI)
        Me.gb_IPI.Controls.Add(Me.btn_Regra_Valor_IPI)
        Me.gb_IPI.Controls.Add(Me.Label85)
        Me.gb_IPI.Location = New System.Drawing.Point(12, 5)
        Me.gb_IPI.Name = "gb_IPI"
        Me.gb_IPI.Size = New System.Drawing.Size(1148, 210)
        Me.gb_IPI.TabIndex = 0
        Me.gb_IPI.TabStop = False
        Me.gb_IPI.Tag = "tag_IPI"
        Me.gb_IPI.Text = " IPI "
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label164.Location = New System.Drawing.Point(336, 92)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(868, 13)
        Me.Label164.TabIndex = 432
        Me.Label164.Tag = "tag_Importar_IPI_Conforme_XML_NFe"
        Me.Label164.Text = "[ QUANDO ESTE PARÂMETRO ESTIVER [SIM] O CÁLCULO SERÁ FEITO DE ACORDO COM ALÍQUOTA " &
    "CADASTRADA NO CÁLCULO POR QUANTIDADE NO PRODUTO]"
        '
        'lblEnquadramentoIPI
        '
        Me.lblEnquadramentoIPI.AutoSize = True
        Me.lblEnquadramentoIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblEnquadramentoIPI.Location = New System.Drawing.Point(362, 188)
        Me.lblEnquadramentoIPI.Name = "lblEnquadramentoIPI"
        Me.lblEnquadramentoIPI.Size = New System.Drawing.Size(126, 13)
        Me.lblEnquadramentoIPI.TabIndex = 431
        Me.lblEnquadramentoIPI.Tag = "tag_EnquadramentoIPI"
        Me.lblEnquadramentoIPI.Text = "ENQUADRAMENTO IPI"
        '
        'txtEnquadramentoIPI
        '
        Me.txtEnquadramentoIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEnquadramentoIPI.Location = New System.Drawing.Point(270, 184)
        Me.txtEnquadramentoIPI.MaxLength = 150
        Me.txtEnquadramentoIPI.Name = "txtEnquadramentoIPI"
        Me.txtEnquadramentoIPI.Size = New System.Drawing.Size(60, 21)
        Me.txtEnquadramentoIPI.TabIndex = 428
        Me.txtEnquadramentoIPI.Tag = "tagEnquadramentoIPI"
        '
        'btnEnquadramentoIPI
        '
        Me.btnEnquadramentoIPI.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnquadramentoIPI.Location = New System.Drawing.Point(331, 182)
        Me.btnEnquadramentoIPI.Name = "btnEnquadramentoIPI"
        Me.btnEnquadramentoIPI.Size = New System.Drawing.Size(25, 23)
        Me.btnEnquadramentoIPI.TabIndex = 429
        Me.btnEnquadramentoIPI.Tag = "tag_EnquadramentoIPI"
        Me.btnEnquadramentoIPI.Text = "..."
        Me.btnEnquadramentoIPI.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnquadramentoIPI.UseVisualStyleBackColor = True
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label143.Location = New System.Drawing.Point(151, 188)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(100, 13)
        Me.Label143.TabIndex = 430
        Me.Label143.Tag = "tag_EnquadramentoIPI"
        Me.Label143.Text = "Enquadramento IPI"
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label135.Location = New System.Drawing.Point(334, 164)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(824, 13)
        Me.Label135.TabIndex = 427
        Me.Label135.Tag = "tag_Importar_IPI_Conforme_XML_NFe"
        Me.Label135.Text = "[ QUANDO ESTIVER A CONFIGURAÇÃO CALCULAR IPI (NÃO) E ESTE PARÂMETRO ESTIVER [SIM] " &
    "IRÁ IMPORTAR O IPI CONFORME O XML DE ENTRADA ]"
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Location = New System.Drawing.Point(87, 164)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(164, 13)
        Me.Label134.TabIndex = 426
        Me.Label134.Tag = "tag_Importar_IPI_Conforme_XML_NFe"
        Me.Label134.Text = "Importar IPI Conforme XML NF-e"
        '
        'cmb_Importar_IPI_Conforme_XML_NFe
        '
        Me.cmb_Importar_IPI_Conforme_XML_NFe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Importar_IPI_Conforme_XML_NFe.FormattingEnabled = True
        Me.cmb_Importar_IPI_Conforme_XML_NFe.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Importar_IPI_Conforme_XML_NFe.Location = New System.Drawing.Point(270, 160)
        Me.cmb_Importar_IPI_Conforme_XML_NFe.Name = "cmb_Importar_IPI_Conforme_XML_NFe"
        Me.cmb_Importar_IPI_Conforme_XML_NFe.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Importar_IPI_Conforme_XML_NFe.TabIndex = 425
        Me.cmb_Importar_IPI_Conforme_XML_NFe.Tag = "tag_Importar_IPI_Conforme_XML_NFe"
        '
        'cmb_Ipi_Quantidade
        '
        Me.cmb_Ipi_Quantidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ipi_Quantidade.FormattingEnabled = True
        Me.cmb_Ipi_Quantidade.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ipi_Quantidade.Location = New System.Drawing.Point(270, 88)
        Me.cmb_Ipi_Quantidade.Name = "cmb_Ipi_Quantidade"
        Me.cmb_Ipi_Quantidade.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ipi_Quantidade.TabIndex = 3
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(111, 92)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(140, 13)
        Me.Label119.TabIndex = 358
        Me.Label119.Text = "Calcular IPI por Quantidade"
        '
        'txt_Regra_Valor_IPI
        '
        Me.txt_Regra_Valor_IPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_IPI.Location = New System.Drawing.Point(270, 136)
        Me.txt_Regra_Valor_IPI.MaxLength = 150
        Me.txt_Regra_Valor_IPI.Name = "txt_Regra_Valor_IPI"
        Me.txt_Regra_Valor_IPI.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_IPI.TabIndex = 6
        Me.txt_Regra_Valor_IPI.Tag = "tag_Regra_Valor_IPI"
        '
        'btn_Regra_Valor_IPI
        '
        Me.btn_Regra_Valor_IPI.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_IPI.Location = New System.Drawing.Point(894, 135)
        Me.btn_Regra_Valor_IPI.Name = "btn_Regra_Valor_IPI"
        Me.btn_Regra_Valor_IPI.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_IPI.TabIndex = 7
        Me.btn_Regra_Valor_IPI.Tag = "tag_Regra_Valor_IPI"
        Me.btn_Regra_Valor_IPI.Text = "..."
        Me.btn_Regra_Valor_IPI.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_IPI.UseVisualStyleBackColor = True
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.Location = New System.Drawing.Point(171, 142)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(80, 13)
        Me.Label85.TabIndex = 348
        Me.Label85.Tag = "tag_Regra_Valor_IPI"
        Me.Label85.Text = "Regra Valor IPI"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel7)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.pnl_STSaidas)
        Me.pnl_Principal.Controls.Add(Me.pnl_STEntradas)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.Panel)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 221)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1334, 660)
        Me.pnl_Principal.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.gbReformaTributaria)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 4697)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1317, 300)
        Me.Panel3.TabIndex = 15
        Me.Panel3.Tag = "tag_Opcoes_Integracao_ANP"
        '
        'gbReformaTributaria
        '
        Me.gbReformaTributaria.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbReformaTributaria.Controls.Add(Me.cmbCreditoPresumido)
        Me.gbReformaTributaria.Controls.Add(Me.txtCreditoPresumido)
        Me.gbReformaTributaria.Controls.Add(Me.lblDescricaoCreditoPresumido)
        Me.gbReformaTributaria.Controls.Add(Me.btnCreditoPresumido)
        Me.gbReformaTributaria.Controls.Add(Me.Label191)
        Me.gbReformaTributaria.Controls.Add(Me.Label193)
        Me.gbReformaTributaria.Controls.Add(Me.Label174)
        Me.gbReformaTributaria.Controls.Add(Me.txtNumeroBeneficioMunicipal)
        Me.gbReformaTributaria.Controls.Add(Me.txtCodigoIndicadorOperacao)
        Me.gbReformaTributaria.Controls.Add(Me.lblCodigoIndicadorOperacao)
        Me.gbReformaTributaria.Controls.Add(Me.btnCodigoIndicadorOperacao)
        Me.gbReformaTributaria.Controls.Add(Me.Label175)
        Me.gbReformaTributaria.Controls.Add(Me.Label182)
        Me.gbReformaTributaria.Controls.Add(Me.Label179)
        Me.gbReformaTributaria.Controls.Add(Me.btnRegraBaseImpostoSeletivo)
        Me.gbReformaTributaria.Controls.Add(Me.btnRegraBaseIBSCBS)
        Me.gbReformaTributaria.Controls.Add(Me.txtRegraBaseImpostoSeletivo)
        Me.gbReformaTributaria.Controls.Add(Me.txtRegraBaseIBSCBS)
        Me.gbReformaTributaria.Controls.Add(Me.txtClassificacaoTributariaIBSCBS)
        Me.gbReformaTributaria.Controls.Add(Me.lblClassificacaoTributariaIBSCBS)
        Me.gbReformaTributaria.Controls.Add(Me.Label177)
        Me.gbReformaTributaria.Controls.Add(Me.Label176)
        Me.gbReformaTributaria.Controls.Add(Me.Label178)
        Me.gbReformaTributaria.Controls.Add(Me.cmbCalcularImpostoSeletivo)
        Me.gbReformaTributaria.Controls.Add(Me.cmbCalcularCBS)
        Me.gbReformaTributaria.Controls.Add(Me.cmbCalcularIBSMunicipal)
        Me.gbReformaTributaria.Controls.Add(Me.btnClassificacaoTributariaIBSCBS)
        Me.gbReformaTributaria.Controls.Add(Me.Label180)
        Me.gbReformaTributaria.Controls.Add(Me.Label181)
        Me.gbReformaTributaria.Controls.Add(Me.cmbCalcularIBSUf)
        Me.gbReformaTributaria.Location = New System.Drawing.Point(13, 6)
        Me.gbReformaTributaria.Name = "gbReformaTributaria"
        Me.gbReformaTributaria.Size = New System.Drawing.Size(1148, 291)
        Me.gbReformaTributaria.TabIndex = 0
        Me.gbReformaTributaria.TabStop = False
        Me.gbReformaTributaria.Tag = ""
        Me.gbReformaTributaria.Text = "Reforma Tributária"
        '
        'cmbCreditoPresumido
        '
        Me.cmbCreditoPresumido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCreditoPresumido.FormattingEnabled = True
        Me.cmbCreditoPresumido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCreditoPresumido.Location = New System.Drawing.Point(270, 239)
        Me.cmbCreditoPresumido.Name = "cmbCreditoPresumido"
        Me.cmbCreditoPresumido.Size = New System.Drawing.Size(60, 21)
        Me.cmbCreditoPresumido.TabIndex = 458
        Me.cmbCreditoPresumido.Tag = "tag_ISIMP"
        '
        'txtCreditoPresumido
        '
        Me.txtCreditoPresumido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCreditoPresumido.Location = New System.Drawing.Point(270, 262)
        Me.txtCreditoPresumido.MaxLength = 150
        Me.txtCreditoPresumido.Name = "txtCreditoPresumido"
        Me.txtCreditoPresumido.Size = New System.Drawing.Size(60, 21)
        Me.txtCreditoPresumido.TabIndex = 457
        Me.txtCreditoPresumido.Tag = ""
        Me.txtCreditoPresumido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDescricaoCreditoPresumido
        '
        Me.lblDescricaoCreditoPresumido.AutoSize = True
        Me.lblDescricaoCreditoPresumido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDescricaoCreditoPresumido.Location = New System.Drawing.Point(358, 266)
        Me.lblDescricaoCreditoPresumido.Name = "lblDescricaoCreditoPresumido"
        Me.lblDescricaoCreditoPresumido.Size = New System.Drawing.Size(188, 13)
        Me.lblDescricaoCreditoPresumido.TabIndex = 456
        Me.lblDescricaoCreditoPresumido.Tag = ""
        Me.lblDescricaoCreditoPresumido.Text = "DESCRIÇÃO CÓDIGO PRESUMIDO"
        '
        'btnCreditoPresumido
        '
        Me.btnCreditoPresumido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreditoPresumido.Location = New System.Drawing.Point(331, 261)
        Me.btnCreditoPresumido.Name = "btnCreditoPresumido"
        Me.btnCreditoPresumido.Size = New System.Drawing.Size(25, 23)
        Me.btnCreditoPresumido.TabIndex = 454
        Me.btnCreditoPresumido.Tag = ""
        Me.btnCreditoPresumido.Text = "..."
        Me.btnCreditoPresumido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCreditoPresumido.UseVisualStyleBackColor = True
        '
        'Label191
        '
        Me.Label191.AutoSize = True
        Me.Label191.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label191.Location = New System.Drawing.Point(76, 266)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(172, 13)
        Me.Label191.TabIndex = 455
        Me.Label191.Tag = ""
        Me.Label191.Text = "Código Crédito Presumido IBS/CBS"
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label193.Location = New System.Drawing.Point(112, 243)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(136, 13)
        Me.Label193.TabIndex = 451
        Me.Label193.Tag = ""
        Me.Label193.Text = "Crédito Presumido IBS/CBS"
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Location = New System.Drawing.Point(112, 219)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(136, 13)
        Me.Label174.TabIndex = 449
        Me.Label174.Tag = "tag_NumeroBenefioMunicipal"
        Me.Label174.Text = "Número Benefício Municipal"
        '
        'txtNumeroBeneficioMunicipal
        '
        Me.txtNumeroBeneficioMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroBeneficioMunicipal.Location = New System.Drawing.Point(270, 215)
        Me.txtNumeroBeneficioMunicipal.MaxLength = 150
        Me.txtNumeroBeneficioMunicipal.Name = "txtNumeroBeneficioMunicipal"
        Me.txtNumeroBeneficioMunicipal.Size = New System.Drawing.Size(113, 21)
        Me.txtNumeroBeneficioMunicipal.TabIndex = 448
        Me.txtNumeroBeneficioMunicipal.Tag = "tag_NumeroBeneficioMunicipal"
        '
        'txtCodigoIndicadorOperacao
        '
        Me.txtCodigoIndicadorOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoIndicadorOperacao.Location = New System.Drawing.Point(270, 45)
        Me.txtCodigoIndicadorOperacao.MaxLength = 150
        Me.txtCodigoIndicadorOperacao.Name = "txtCodigoIndicadorOperacao"
        Me.txtCodigoIndicadorOperacao.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigoIndicadorOperacao.TabIndex = 447
        Me.txtCodigoIndicadorOperacao.Tag = ""
        Me.txtCodigoIndicadorOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCodigoIndicadorOperacao
        '
        Me.lblCodigoIndicadorOperacao.AutoSize = True
        Me.lblCodigoIndicadorOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCodigoIndicadorOperacao.Location = New System.Drawing.Point(358, 49)
        Me.lblCodigoIndicadorOperacao.Name = "lblCodigoIndicadorOperacao"
        Me.lblCodigoIndicadorOperacao.Size = New System.Drawing.Size(153, 13)
        Me.lblCodigoIndicadorOperacao.TabIndex = 446
        Me.lblCodigoIndicadorOperacao.Tag = ""
        Me.lblCodigoIndicadorOperacao.Text = "INDICADOR DA OPERAÇÃO"
        '
        'btnCodigoIndicadorOperacao
        '
        Me.btnCodigoIndicadorOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCodigoIndicadorOperacao.Location = New System.Drawing.Point(331, 44)
        Me.btnCodigoIndicadorOperacao.Name = "btnCodigoIndicadorOperacao"
        Me.btnCodigoIndicadorOperacao.Size = New System.Drawing.Size(25, 23)
        Me.btnCodigoIndicadorOperacao.TabIndex = 444
        Me.btnCodigoIndicadorOperacao.Tag = ""
        Me.btnCodigoIndicadorOperacao.Text = "..."
        Me.btnCodigoIndicadorOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCodigoIndicadorOperacao.UseVisualStyleBackColor = True
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label175.Location = New System.Drawing.Point(97, 49)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(153, 13)
        Me.Label175.TabIndex = 445
        Me.Label175.Tag = ""
        Me.Label175.Text = "Código Indicador da Operação"
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Location = New System.Drawing.Point(93, 145)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(156, 13)
        Me.Label182.TabIndex = 443
        Me.Label182.Tag = "tag_Regra_Base_IBSCBS"
        Me.Label182.Text = "Regra Base de Cálculo IBS/CBS"
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.Location = New System.Drawing.Point(53, 194)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(197, 13)
        Me.Label179.TabIndex = 442
        Me.Label179.Tag = "tag_Regra_Base_Imposto_Seletivo"
        Me.Label179.Text = "Regra Base de Cálculo Imposto Seletivo"
        '
        'btnRegraBaseImpostoSeletivo
        '
        Me.btnRegraBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegraBaseImpostoSeletivo.Location = New System.Drawing.Point(896, 189)
        Me.btnRegraBaseImpostoSeletivo.Name = "btnRegraBaseImpostoSeletivo"
        Me.btnRegraBaseImpostoSeletivo.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraBaseImpostoSeletivo.TabIndex = 439
        Me.btnRegraBaseImpostoSeletivo.Tag = "tag_Regra_Base_Imposto_Seletivo"
        Me.btnRegraBaseImpostoSeletivo.Text = "..."
        Me.btnRegraBaseImpostoSeletivo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraBaseImpostoSeletivo.UseVisualStyleBackColor = True
        '
        'btnRegraBaseIBSCBS
        '
        Me.btnRegraBaseIBSCBS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegraBaseIBSCBS.Location = New System.Drawing.Point(896, 140)
        Me.btnRegraBaseIBSCBS.Name = "btnRegraBaseIBSCBS"
        Me.btnRegraBaseIBSCBS.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraBaseIBSCBS.TabIndex = 438
        Me.btnRegraBaseIBSCBS.Tag = "tag_Regra_Base_IBSCBS"
        Me.btnRegraBaseIBSCBS.Text = "..."
        Me.btnRegraBaseIBSCBS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraBaseIBSCBS.UseVisualStyleBackColor = True
        '
        'txtRegraBaseImpostoSeletivo
        '
        Me.txtRegraBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegraBaseImpostoSeletivo.Location = New System.Drawing.Point(270, 190)
        Me.txtRegraBaseImpostoSeletivo.MaxLength = 150
        Me.txtRegraBaseImpostoSeletivo.Name = "txtRegraBaseImpostoSeletivo"
        Me.txtRegraBaseImpostoSeletivo.Size = New System.Drawing.Size(624, 21)
        Me.txtRegraBaseImpostoSeletivo.TabIndex = 436
        Me.txtRegraBaseImpostoSeletivo.Tag = "tag_Regra_Base_Imposto_Seletivo"
        '
        'txtRegraBaseIBSCBS
        '
        Me.txtRegraBaseIBSCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegraBaseIBSCBS.Location = New System.Drawing.Point(270, 141)
        Me.txtRegraBaseIBSCBS.MaxLength = 150
        Me.txtRegraBaseIBSCBS.Name = "txtRegraBaseIBSCBS"
        Me.txtRegraBaseIBSCBS.Size = New System.Drawing.Size(624, 21)
        Me.txtRegraBaseIBSCBS.TabIndex = 434
        Me.txtRegraBaseIBSCBS.Tag = "tag_Regra_Base_IBSCBS"
        '
        'txtClassificacaoTributariaIBSCBS
        '
        Me.txtClassificacaoTributariaIBSCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClassificacaoTributariaIBSCBS.Location = New System.Drawing.Point(270, 21)
        Me.txtClassificacaoTributariaIBSCBS.MaxLength = 150
        Me.txtClassificacaoTributariaIBSCBS.Name = "txtClassificacaoTributariaIBSCBS"
        Me.txtClassificacaoTributariaIBSCBS.Size = New System.Drawing.Size(60, 21)
        Me.txtClassificacaoTributariaIBSCBS.TabIndex = 433
        Me.txtClassificacaoTributariaIBSCBS.Tag = ""
        Me.txtClassificacaoTributariaIBSCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblClassificacaoTributariaIBSCBS
        '
        Me.lblClassificacaoTributariaIBSCBS.AutoSize = True
        Me.lblClassificacaoTributariaIBSCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblClassificacaoTributariaIBSCBS.Location = New System.Drawing.Point(358, 25)
        Me.lblClassificacaoTributariaIBSCBS.Name = "lblClassificacaoTributariaIBSCBS"
        Me.lblClassificacaoTributariaIBSCBS.Size = New System.Drawing.Size(216, 13)
        Me.lblClassificacaoTributariaIBSCBS.TabIndex = 432
        Me.lblClassificacaoTributariaIBSCBS.Tag = ""
        Me.lblClassificacaoTributariaIBSCBS.Text = "CLASSIFICAÇÃO TRIBUTARIA IBS CBS"
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.Location = New System.Drawing.Point(123, 169)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(128, 13)
        Me.Label177.TabIndex = 231
        Me.Label177.Tag = ""
        Me.Label177.Text = "Calcular Imposto Seletivo"
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.Location = New System.Drawing.Point(184, 121)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(67, 13)
        Me.Label176.TabIndex = 231
        Me.Label176.Tag = ""
        Me.Label176.Text = "Calcular CBS"
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.Location = New System.Drawing.Point(141, 97)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(110, 13)
        Me.Label178.TabIndex = 231
        Me.Label178.Tag = ""
        Me.Label178.Text = "Calcular IBS Municipal"
        '
        'cmbCalcularImpostoSeletivo
        '
        Me.cmbCalcularImpostoSeletivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcularImpostoSeletivo.FormattingEnabled = True
        Me.cmbCalcularImpostoSeletivo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCalcularImpostoSeletivo.Location = New System.Drawing.Point(270, 165)
        Me.cmbCalcularImpostoSeletivo.Name = "cmbCalcularImpostoSeletivo"
        Me.cmbCalcularImpostoSeletivo.Size = New System.Drawing.Size(60, 21)
        Me.cmbCalcularImpostoSeletivo.TabIndex = 2
        Me.cmbCalcularImpostoSeletivo.Tag = "tag_Mostrar_LMP"
        '
        'cmbCalcularCBS
        '
        Me.cmbCalcularCBS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcularCBS.FormattingEnabled = True
        Me.cmbCalcularCBS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCalcularCBS.Location = New System.Drawing.Point(270, 117)
        Me.cmbCalcularCBS.Name = "cmbCalcularCBS"
        Me.cmbCalcularCBS.Size = New System.Drawing.Size(60, 21)
        Me.cmbCalcularCBS.TabIndex = 2
        Me.cmbCalcularCBS.Tag = "tag_Mostrar_LMP"
        '
        'cmbCalcularIBSMunicipal
        '
        Me.cmbCalcularIBSMunicipal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcularIBSMunicipal.FormattingEnabled = True
        Me.cmbCalcularIBSMunicipal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCalcularIBSMunicipal.Location = New System.Drawing.Point(270, 93)
        Me.cmbCalcularIBSMunicipal.Name = "cmbCalcularIBSMunicipal"
        Me.cmbCalcularIBSMunicipal.Size = New System.Drawing.Size(60, 21)
        Me.cmbCalcularIBSMunicipal.TabIndex = 2
        Me.cmbCalcularIBSMunicipal.Tag = "tag_Mostrar_LMP"
        '
        'btnClassificacaoTributariaIBSCBS
        '
        Me.btnClassificacaoTributariaIBSCBS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClassificacaoTributariaIBSCBS.Location = New System.Drawing.Point(331, 20)
        Me.btnClassificacaoTributariaIBSCBS.Name = "btnClassificacaoTributariaIBSCBS"
        Me.btnClassificacaoTributariaIBSCBS.Size = New System.Drawing.Size(25, 23)
        Me.btnClassificacaoTributariaIBSCBS.TabIndex = 5
        Me.btnClassificacaoTributariaIBSCBS.Tag = ""
        Me.btnClassificacaoTributariaIBSCBS.Text = "..."
        Me.btnClassificacaoTributariaIBSCBS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClassificacaoTributariaIBSCBS.UseVisualStyleBackColor = True
        '
        'Label180
        '
        Me.Label180.AutoSize = True
    End Sub

End Class
