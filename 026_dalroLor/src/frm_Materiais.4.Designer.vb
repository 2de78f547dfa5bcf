Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais))
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(181, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 232
        Me.Label9.Tag = "tag_nraltura"
        Me.Label9.Text = "Altura"
        '
        'txt_Material_Fracionado
        '
        Me.txt_Material_Fracionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Material_Fracionado.Location = New System.Drawing.Point(234, 3)
        Me.txt_Material_Fracionado.Name = "txt_Material_Fracionado"
        Me.txt_Material_Fracionado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Material_Fracionado.TabIndex = 60
        Me.txt_Material_Fracionado.Tag = "tag_material_fracionado"
        Me.txt_Material_Fracionado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(114, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(101, 13)
        Me.Label8.TabIndex = 223
        Me.Label8.Tag = "tag_material_fracionado"
        Me.Label8.Text = "Material Fracionado"
        '
        'btn_Material_Fracionado
        '
        Me.btn_Material_Fracionado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Material_Fracionado.Location = New System.Drawing.Point(294, 2)
        Me.btn_Material_Fracionado.Name = "btn_Material_Fracionado"
        Me.btn_Material_Fracionado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Material_Fracionado.TabIndex = 61
        Me.btn_Material_Fracionado.Tag = "tag_material_fracionado"
        Me.btn_Material_Fracionado.Text = "..."
        Me.btn_Material_Fracionado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Material_Fracionado.UseVisualStyleBackColor = True
        '
        'lbl_Material_Fracionado
        '
        Me.lbl_Material_Fracionado.AutoSize = True
        Me.lbl_Material_Fracionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Material_Fracionado.Location = New System.Drawing.Point(321, 7)
        Me.lbl_Material_Fracionado.Name = "lbl_Material_Fracionado"
        Me.lbl_Material_Fracionado.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Material_Fracionado.TabIndex = 224
        Me.lbl_Material_Fracionado.Tag = ""
        Me.lbl_Material_Fracionado.Text = "MATERIAL FRACIONADO"
        '
        'txt_NrDensidade
        '
        Me.txt_NrDensidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDensidade.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrDensidade.Name = "txt_NrDensidade"
        Me.txt_NrDensidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDensidade.TabIndex = 45
        Me.txt_NrDensidade.Tag = "tag_nrdensidade"
        Me.txt_NrDensidade.Text = "0,00"
        Me.txt_NrDensidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(157, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 220
        Me.Label5.Tag = "tag_nrdensidade"
        Me.Label5.Text = "Densidade"
        '
        'txt_Localizacao_Estoque_Cadastro
        '
        Me.txt_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(234, 3)
        Me.txt_Localizacao_Estoque_Cadastro.Name = "txt_Localizacao_Estoque_Cadastro"
        Me.txt_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(60, 21)
        Me.txt_Localizacao_Estoque_Cadastro.TabIndex = 58
        Me.txt_Localizacao_Estoque_Cadastro.Tag = "tag_localizacao_estoque_cadastro"
        Me.txt_Localizacao_Estoque_Cadastro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(112, 7)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(103, 13)
        Me.Label58.TabIndex = 186
        Me.Label58.Tag = "tag_localizacao_estoque_cadastro"
        Me.Label58.Text = "Localização Estoque"
        '
        'btn_Localizacao_Estoque_Cadastro
        '
        Me.btn_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(294, 2)
        Me.btn_Localizacao_Estoque_Cadastro.Name = "btn_Localizacao_Estoque_Cadastro"
        Me.btn_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(25, 23)
        Me.btn_Localizacao_Estoque_Cadastro.TabIndex = 59
        Me.btn_Localizacao_Estoque_Cadastro.Tag = "tag_localizacao_estoque_cadastro"
        Me.btn_Localizacao_Estoque_Cadastro.Text = "..."
        Me.btn_Localizacao_Estoque_Cadastro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Localizacao_Estoque_Cadastro.UseVisualStyleBackColor = True
        '
        'lbl_Localizacao_Estoque_Cadastro
        '
        Me.lbl_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lbl_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(321, 7)
        Me.lbl_Localizacao_Estoque_Cadastro.Name = "lbl_Localizacao_Estoque_Cadastro"
        Me.lbl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(138, 13)
        Me.lbl_Localizacao_Estoque_Cadastro.TabIndex = 187
        Me.lbl_Localizacao_Estoque_Cadastro.Text = "LOCALIZACAO ESTOQUE"
        '
        'txt_Conta_Ctb
        '
        Me.txt_Conta_Ctb.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Ctb.Location = New System.Drawing.Point(234, 3)
        Me.txt_Conta_Ctb.Name = "txt_Conta_Ctb"
        Me.txt_Conta_Ctb.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Ctb.TabIndex = 68
        Me.txt_Conta_Ctb.Tag = "tag_contactb"
        Me.txt_Conta_Ctb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(68, 7)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(147, 13)
        Me.Label57.TabIndex = 182
        Me.Label57.Tag = "tag_contactb"
        Me.Label57.Text = "Conta Crédito Vendas a Vista"
        '
        'btn_ContaCtb
        '
        Me.btn_ContaCtb.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ContaCtb.Location = New System.Drawing.Point(294, 2)
        Me.btn_ContaCtb.Name = "btn_ContaCtb"
        Me.btn_ContaCtb.Size = New System.Drawing.Size(25, 23)
        Me.btn_ContaCtb.TabIndex = 69
        Me.btn_ContaCtb.Tag = "tag_contactb"
        Me.btn_ContaCtb.Text = "..."
        Me.btn_ContaCtb.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_ContaCtb.UseVisualStyleBackColor = True
        '
        'lbl_ContaCtb
        '
        Me.lbl_ContaCtb.AutoSize = True
        Me.lbl_ContaCtb.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ContaCtb.Location = New System.Drawing.Point(321, 7)
        Me.lbl_ContaCtb.Name = "lbl_ContaCtb"
        Me.lbl_ContaCtb.Size = New System.Drawing.Size(102, 13)
        Me.lbl_ContaCtb.TabIndex = 183
        Me.lbl_ContaCtb.Text = "CONTA CONTABIL"
        '
        'txt_Localizacao_Estoque
        '
        Me.txt_Localizacao_Estoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque.Location = New System.Drawing.Point(234, 3)
        Me.txt_Localizacao_Estoque.MaxLength = 150
        Me.txt_Localizacao_Estoque.Name = "txt_Localizacao_Estoque"
        Me.txt_Localizacao_Estoque.Size = New System.Drawing.Size(432, 21)
        Me.txt_Localizacao_Estoque.TabIndex = 57
        Me.txt_Localizacao_Estoque.Tag = "tag_localizacao_estoque"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(71, 7)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(144, 13)
        Me.Label55.TabIndex = 177
        Me.Label55.Tag = "tag_localizacao_estoque"
        Me.Label55.Text = "Localização Livre no Estoque"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(91, 7)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(124, 13)
        Me.Label54.TabIndex = 175
        Me.Label54.Tag = "tag_Controlado_Pauta"
        Me.Label54.Text = "Venda Controlada Pauta"
        '
        'cmb_Controlado_Pauta
        '
        Me.cmb_Controlado_Pauta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Controlado_Pauta.FormattingEnabled = True
        Me.cmb_Controlado_Pauta.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Controlado_Pauta.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Controlado_Pauta.Name = "cmb_Controlado_Pauta"
        Me.cmb_Controlado_Pauta.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Controlado_Pauta.TabIndex = 78
        Me.cmb_Controlado_Pauta.Tag = "tag_Controlado_Pauta"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(94, 3)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(120, 13)
        Me.Label53.TabIndex = 173
        Me.Label53.Tag = "tag_obsnf"
        Me.Label53.Text = "Observação Nota Fiscal"
        '
        'txt_OBSNF
        '
        Me.txt_OBSNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSNF.Location = New System.Drawing.Point(234, 2)
        Me.txt_OBSNF.MaxLength = 500
        Me.txt_OBSNF.Multiline = True
        Me.txt_OBSNF.Name = "txt_OBSNF"
        Me.txt_OBSNF.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBSNF.Size = New System.Drawing.Size(801, 50)
        Me.txt_OBSNF.TabIndex = 104
        Me.txt_OBSNF.Tag = "tag_obsnf"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(43, 7)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(172, 13)
        Me.Label52.TabIndex = 171
        Me.Label52.Tag = "tag_Controlado"
        Me.Label52.Text = "Produto Controlado Polícia Federal"
        '
        'cmb_Controlado
        '
        Me.cmb_Controlado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Controlado.FormattingEnabled = True
        Me.cmb_Controlado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Controlado.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Controlado.Name = "cmb_Controlado"
        Me.cmb_Controlado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Controlado.TabIndex = 77
        Me.cmb_Controlado.Tag = "tag_Controlado"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(96, 7)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(119, 13)
        Me.Label49.TabIndex = 169
        Me.Label49.Tag = "tag_SitTributariaECF"
        Me.Label49.Text = "Situação Tributária ECF"
        '
        'cmb_SitTributariaECF
        '
        Me.cmb_SitTributariaECF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SitTributariaECF.FormattingEnabled = True
        Me.cmb_SitTributariaECF.Items.AddRange(New Object() {"I  - Isento", "N - Não Tributado", "F - Substituição Tributária", "T - Tributado pelo ICMS"})
        Me.cmb_SitTributariaECF.Location = New System.Drawing.Point(234, 3)
        Me.cmb_SitTributariaECF.Name = "cmb_SitTributariaECF"
        Me.cmb_SitTributariaECF.Size = New System.Drawing.Size(215, 21)
        Me.cmb_SitTributariaECF.TabIndex = 81
        Me.cmb_SitTributariaECF.Tag = "tag_SitTributariaECF"
        '
        'txt_NrCertificado
        '
        Me.txt_NrCertificado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCertificado.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrCertificado.Name = "txt_NrCertificado"
        Me.txt_NrCertificado.Size = New System.Drawing.Size(135, 21)
        Me.txt_NrCertificado.TabIndex = 90
        Me.txt_NrCertificado.Tag = "tag_nrcertificado"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(138, 7)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 13)
        Me.Label25.TabIndex = 166
        Me.Label25.Tag = "tag_nrcertificado"
        Me.Label25.Text = "Nr. Certificado"
        '
        'txt_UFCertificado
        '
        Me.txt_UFCertificado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UFCertificado.Location = New System.Drawing.Point(234, 3)
        Me.txt_UFCertificado.MaxLength = 10
        Me.txt_UFCertificado.Name = "txt_UFCertificado"
        Me.txt_UFCertificado.Size = New System.Drawing.Size(60, 21)
        Me.txt_UFCertificado.TabIndex = 91
        Me.txt_UFCertificado.Tag = "tag_ufcertificado"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(140, 7)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(75, 13)
        Me.Label47.TabIndex = 167
        Me.Label47.Tag = "tag_ufcertificado"
        Me.Label47.Text = "UF Certificado"
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(234, 3)
        Me.txt_Classificacao.MaxLength = 9
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao.TabIndex = 8
        Me.txt_Classificacao.Tag = "tag_classificacao"
        Me.txt_Classificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(147, 7)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(68, 13)
        Me.Label45.TabIndex = 162
        Me.Label45.Tag = "tag_classificacao"
        Me.Label45.Text = "Classificação"
        '
        'btn_Classificacao
        '
        Me.btn_Classificacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao.Location = New System.Drawing.Point(294, 2)
        Me.btn_Classificacao.Name = "btn_Classificacao"
        Me.btn_Classificacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao.TabIndex = 9
        Me.btn_Classificacao.Tag = "tag_classificacao"
        Me.btn_Classificacao.Text = "..."
        Me.btn_Classificacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Classificacao.UseVisualStyleBackColor = True
        '
        'lbl_Classificacao
        '
        Me.lbl_Classificacao.AutoSize = True
        Me.lbl_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao.Location = New System.Drawing.Point(321, 7)
        Me.lbl_Classificacao.Name = "lbl_Classificacao"
        Me.lbl_Classificacao.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Classificacao.TabIndex = 163
        Me.lbl_Classificacao.Text = "CLASSIFICACAO"
        '
        'txt_II
        '
        Me.txt_II.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_II.Location = New System.Drawing.Point(234, 3)
        Me.txt_II.Name = "txt_II"
        Me.txt_II.Size = New System.Drawing.Size(86, 21)
        Me.txt_II.TabIndex = 44
        Me.txt_II.Tag = "tag_prii"
        Me.txt_II.Text = "0,00"
        Me.txt_II.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(191, 7)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(24, 13)
        Me.Label43.TabIndex = 159
        Me.Label43.Tag = "tag_prii"
        Me.Label43.Text = "% II"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(156, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 13)
        Me.Label14.TabIndex = 157
        Me.Label14.Tag = "tag_nrpeso_bruto"
        Me.Label14.Text = "Peso Bruto"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(156, 7)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(59, 13)
        Me.Label51.TabIndex = 156
        Me.Label51.Tag = "tag_Agrotoxico"
        Me.Label51.Text = "Agrotóxico"
        '
        'cmb_Agrotoxico
        '
        Me.cmb_Agrotoxico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Agrotoxico.FormattingEnabled = True
        Me.cmb_Agrotoxico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Agrotoxico.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Agrotoxico.Name = "cmb_Agrotoxico"
        Me.cmb_Agrotoxico.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Agrotoxico.TabIndex = 76
        Me.cmb_Agrotoxico.Tag = "tag_Agrotoxico"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(144, 3)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(70, 13)
        Me.Label50.TabIndex = 154
        Me.Label50.Tag = "tag_obs"
        Me.Label50.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(234, 3)
        Me.txt_OBS.MaxLength = 500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(801, 50)
        Me.txt_OBS.TabIndex = 103
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(138, 7)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(77, 13)
        Me.Label48.TabIndex = 152
        Me.Label48.Tag = "tag_vlpauta"
        Me.Label48.Text = "Valor de Pauta"
        '
        'txt_Valor_Pauta
        '
        Me.txt_Valor_Pauta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Valor_Pauta.Location = New System.Drawing.Point(234, 3)
        Me.txt_Valor_Pauta.Name = "txt_Valor_Pauta"
        Me.txt_Valor_Pauta.Size = New System.Drawing.Size(86, 21)
        Me.txt_Valor_Pauta.TabIndex = 43
        Me.txt_Valor_Pauta.Tag = "tag_vlpauta"
        Me.txt_Valor_Pauta.Text = "0,00"
        Me.txt_Valor_Pauta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Cabecalho.Controls.Add(Me.btnBuscarDetalhesByDescricao)
        Me.pnl_Cabecalho.Controls.Add(Me.lkb_SubGrupo)
        Me.pnl_Cabecalho.Controls.Add(Me.lkb_Unidade)
        Me.pnl_Cabecalho.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Codigo)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Tipo_Item)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Tipo_Item)
        Me.pnl_Cabecalho.Controls.Add(Me.Label12)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Tipo_Item)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Unidade)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Unidade)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Unidade)
        Me.pnl_Cabecalho.Controls.Add(Me.Label7)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Material_Venda)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_SubGrupo)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_SubGrupo)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_SubGrupo)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Material)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Genero)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Genero)
        Me.pnl_Cabecalho.Controls.Add(Me.Label19)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Genero)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_VlVenda)
        Me.pnl_Cabecalho.Controls.Add(Me.Label29)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Ativo)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1061, 243)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'btnBuscarDetalhesByDescricao
        '
        Me.btnBuscarDetalhesByDescricao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarDetalhesByDescricao.Image = CType(resources.GetObject("btnBuscarDetalhesByDescricao.Image"), System.Drawing.Image)
        Me.btnBuscarDetalhesByDescricao.Location = New System.Drawing.Point(802, 48)
        Me.btnBuscarDetalhesByDescricao.Name = "btnBuscarDetalhesByDescricao"
        Me.btnBuscarDetalhesByDescricao.Size = New System.Drawing.Size(25, 23)
        Me.btnBuscarDetalhesByDescricao.TabIndex = 71
        Me.btnBuscarDetalhesByDescricao.Tag = "tag_grade"
        Me.btnBuscarDetalhesByDescricao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBuscarDetalhesByDescricao.UseCompatibleTextRendering = True
        Me.btnBuscarDetalhesByDescricao.UseVisualStyleBackColor = True
        '
        'lkb_SubGrupo
        '
        Me.lkb_SubGrupo.AutoSize = True
        Me.lkb_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_SubGrupo.LinkColor = System.Drawing.Color.Black
        Me.lkb_SubGrupo.Location = New System.Drawing.Point(151, 125)
        Me.lkb_SubGrupo.Name = "lkb_SubGrupo"
        Me.lkb_SubGrupo.Size = New System.Drawing.Size(62, 13)
        Me.lkb_SubGrupo.TabIndex = 241
        Me.lkb_SubGrupo.TabStop = True
        Me.lkb_SubGrupo.Tag = ""
        Me.lkb_SubGrupo.Text = "SubGrupo"
        '
        'lkb_Unidade
        '
        Me.lkb_Unidade.AutoSize = True
        Me.lkb_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Unidade.LinkColor = System.Drawing.Color.Black
        Me.lkb_Unidade.Location = New System.Drawing.Point(160, 101)
        Me.lkb_Unidade.Name = "lkb_Unidade"
        Me.lkb_Unidade.Size = New System.Drawing.Size(53, 13)
        Me.lkb_Unidade.TabIndex = 240
        Me.lkb_Unidade.TabStop = True
        Me.lkb_Unidade.Tag = ""
        Me.lkb_Unidade.Text = "Unidade"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1057, 22)
        Me.stb_Usuarios.TabIndex = 0
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Panel85)
        Me.pnl_Principal.Controls.Add(Me.Panel84)
        Me.pnl_Principal.Controls.Add(Me.Panel83)
        Me.pnl_Principal.Controls.Add(Me.Panel82)
        Me.pnl_Principal.Controls.Add(Me.pnl_Reforma_Tributaria)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tributos_NF)
        Me.pnl_Principal.Controls.Add(Me.Panel81)
        Me.pnl_Principal.Controls.Add(Me.pnl_Configuracoes_Markup)
        Me.pnl_Principal.Controls.Add(Me.pnl_Dacon)
        Me.pnl_Principal.Controls.Add(Me.pnlRetencaoPisCofins)
        Me.pnl_Principal.Controls.Add(Me.pnlTemRetencaoPisCofins)
        Me.pnl_Principal.Controls.Add(Me.PanelCalibre)
        Me.pnl_Principal.Controls.Add(Me.PanelArmamentos)
        Me.pnl_Principal.Controls.Add(Me.Panel93)
        Me.pnl_Principal.Controls.Add(Me.Panel94)
        Me.pnl_Principal.Controls.Add(Me.pnlRastreabilidade)
        Me.pnl_Principal.Controls.Add(Me.Panel26)
        Me.pnl_Principal.Controls.Add(Me.Panel25)
        Me.pnl_Principal.Controls.Add(Me.Panel88)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidade_Indicador_Propriedade)
        Me.pnl_Principal.Controls.Add(Me.Panel78)
        Me.pnl_Principal.Controls.Add(Me.Panel77)
        Me.pnl_Principal.Controls.Add(Me.Panel76)
        Me.pnl_Principal.Controls.Add(Me.Panel75)
        Me.pnl_Principal.Controls.Add(Me.Panel74)
        Me.pnl_Principal.Controls.Add(Me.Panel73)
        Me.pnl_Principal.Controls.Add(Me.Panel72)
        Me.pnl_Principal.Controls.Add(Me.Panel71)
        Me.pnl_Principal.Controls.Add(Me.Panel70)
        Me.pnl_Principal.Controls.Add(Me.Panel69)
        Me.pnl_Principal.Controls.Add(Me.Panel68)
        Me.pnl_Principal.Controls.Add(Me.Panel67)
        Me.pnl_Principal.Controls.Add(Me.Panel66)
        Me.pnl_Principal.Controls.Add(Me.Panel65)
        Me.pnl_Principal.Controls.Add(Me.Panel64)
        Me.pnl_Principal.Controls.Add(Me.Panel99)
        Me.pnl_Principal.Controls.Add(Me.Panel97)
        Me.pnl_Principal.Controls.Add(Me.Panel90)
        Me.pnl_Principal.Controls.Add(Me.Panel63)
        Me.pnl_Principal.Controls.Add(Me.Panel62)
        Me.pnl_Principal.Controls.Add(Me.Panel61)
        Me.pnl_Principal.Controls.Add(Me.Panel80)
        Me.pnl_Principal.Controls.Add(Me.Panel60)
        Me.pnl_Principal.Controls.Add(Me.Panel59)
        Me.pnl_Principal.Controls.Add(Me.Panel58)
        Me.pnl_Principal.Controls.Add(Me.PanelPF)
        Me.pnl_Principal.Controls.Add(Me.Panel100)
        Me.pnl_Principal.Controls.Add(Me.Panel57)
        Me.pnl_Principal.Controls.Add(Me.Panel96)
        Me.pnl_Principal.Controls.Add(Me.Panel56)
        Me.pnl_Principal.Controls.Add(Me.Panel55)
        Me.pnl_Principal.Controls.Add(Me.Panel54)
        Me.pnl_Principal.Controls.Add(Me.Panel53)
        Me.pnl_Principal.Controls.Add(Me.pnlFundoCombatePobrezaST)
        Me.pnl_Principal.Controls.Add(Me.pnl_Fundo_Combate_Pobreza)
        Me.pnl_Principal.Controls.Add(Me.pnl_ControleEstoquePorNumeroSerie)
        Me.pnl_Principal.Controls.Add(Me.pnl_ControleEstoquePorLote)
        Me.pnl_Principal.Controls.Add(Me.Panel27)
        Me.pnl_Principal.Controls.Add(Me.Panel91)
        Me.pnl_Principal.Controls.Add(Me.Panel86)
        Me.pnl_Principal.Controls.Add(Me.Panel52)
        Me.pnl_Principal.Controls.Add(Me.Panel51)
        Me.pnl_Principal.Controls.Add(Me.Panel50)
        Me.pnl_Principal.Controls.Add(Me.Panel49)
        Me.pnl_Principal.Controls.Add(Me.Panel48)
        Me.pnl_Principal.Controls.Add(Me.Panel47)
        Me.pnl_Principal.Controls.Add(Me.Panel46)
        Me.pnl_Principal.Controls.Add(Me.Panel45)
        Me.pnl_Principal.Controls.Add(Me.Panel44)
        Me.pnl_Principal.Controls.Add(Me.Panel43)
        Me.pnl_Principal.Controls.Add(Me.Panel42)
        Me.pnl_Principal.Controls.Add(Me.Panel28)
        Me.pnl_Principal.Controls.Add(Me.Panel98)
        Me.pnl_Principal.Controls.Add(Me.Panel41)
        Me.pnl_Principal.Controls.Add(Me.Panel40)
        Me.pnl_Principal.Controls.Add(Me.Panel39)
        Me.pnl_Principal.Controls.Add(Me.Panel38)
        Me.pnl_Principal.Controls.Add(Me.Panel37)
        Me.pnl_Principal.Controls.Add(Me.Panel36)
        Me.pnl_Principal.Controls.Add(Me.Panel35)
        Me.pnl_Principal.Controls.Add(Me.Panel34)
        Me.pnl_Principal.Controls.Add(Me.Panel89)
        Me.pnl_Principal.Controls.Add(Me.Panel33)
        Me.pnl_Principal.Controls.Add(Me.Panel32)
        Me.pnl_Principal.Controls.Add(Me.Panel31)
        Me.pnl_Principal.Controls.Add(Me.Panel30)
        Me.pnl_Principal.Controls.Add(Me.Panel29)
        Me.pnl_Principal.Controls.Add(Me.pnl_VlCusto_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.pnl_VlVendaDois)
        Me.pnl_Principal.Controls.Add(Me.pnl_VlVendaMinimo)
        Me.pnl_Principal.Controls.Add(Me.pnl_VlReposicao)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel24)
        Me.pnl_Principal.Controls.Add(Me.Panel23)
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel95)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.pnl_Grade_Tributaria)
        Me.pnl_Principal.Controls.Add(Me.Panel7)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cest)
        Me.pnl_Principal.Controls.Add(Me.Panel87)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Panel92)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.lay_Produto)
        Me.pnl_Principal.Controls.Add(Me.Panel79)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 268)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1061, 545)
        Me.pnl_Principal.TabIndex = 2
        '
        'Panel85
        '
        Me.Panel85.Controls.Add(Me.Label38)
        Me.Panel85.Controls.Add(Me.lbl_CaminhoImagem)
        Me.Panel85.Controls.Add(Me.btn_Apagar)
        Me.Panel85.Controls.Add(Me.img_Foto)
        Me.Panel85.Controls.Add(Me.btn_Localizar)
        Me.Panel85.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel85.Location = New System.Drawing.Point(0, 3734)
        Me.Panel85.Name = "Panel85"
        Me.Panel85.Size = New System.Drawing.Size(1044, 192)
        Me.Panel85.TabIndex = 498
        Me.Panel85.Tag = "tag_Logotipo"
        '
        'img_Foto
        '
        Me.img_Foto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_Foto.Location = New System.Drawing.Point(234, 26)
        Me.img_Foto.Name = "img_Foto"
        Me.img_Foto.Size = New System.Drawing.Size(230, 145)
        Me.img_Foto.TabIndex = 119
        Me.img_Foto.TabStop = False
        '
        'Panel84
        '
        Me.Panel84.Controls.Add(Me.cmb_Lembrete_OBS)
        Me.Panel84.Controls.Add(Me.Label99)
        Me.Panel84.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel84.Location = New System.Drawing.Point(0, 3710)
        Me.Panel84.Name = "Panel84"
        Me.Panel84.Size = New System.Drawing.Size(1044, 24)
        Me.Panel84.TabIndex = 496
        Me.Panel84.Tag = "tag_Avisar_OBS"
        '
        'cmb_Lembrete_OBS
        '
        Me.cmb_Lembrete_OBS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Lembrete_OBS.FormattingEnabled = True
        Me.cmb_Lembrete_OBS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Lembrete_OBS.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Lembrete_OBS.Name = "cmb_Lembrete_OBS"
        Me.cmb_Lembrete_OBS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Lembrete_OBS.TabIndex = 105
        Me.cmb_Lembrete_OBS.Tag = "tag_Avisar_OBS"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(34, 7)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(180, 13)
        Me.Label99.TabIndex = 340
        Me.Label99.Tag = "tag_Avisar_OBS"
        Me.Label99.Text = "Avisar Obs. Lançamento do Produto"
        '
        'Panel83
        '
        Me.Panel83.Controls.Add(Me.txt_OBSNF)
        Me.Panel83.Controls.Add(Me.Label53)
        Me.Panel83.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel83.Location = New System.Drawing.Point(0, 3658)
        Me.Panel83.Name = "Panel83"
        Me.Panel83.Size = New System.Drawing.Size(1044, 52)
        Me.Panel83.TabIndex = 493
        Me.Panel83.Tag = "tag_obsnf"
        '
        'Panel82
        '
        Me.Panel82.Controls.Add(Me.txt_OBS)
        Me.Panel82.Controls.Add(Me.Label50)
        Me.Panel82.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel82.Location = New System.Drawing.Point(0, 3605)
        Me.Panel82.Name = "Panel82"
        Me.Panel82.Size = New System.Drawing.Size(1044, 53)
        Me.Panel82.TabIndex = 491
        Me.Panel82.Tag = "tag_obs"
        '
        'pnl_Reforma_Tributaria
        '
        Me.pnl_Reforma_Tributaria.Controls.Add(Me.gb_Reforma_Tributaria)
        Me.pnl_Reforma_Tributaria.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Reforma_Tributaria.Location = New System.Drawing.Point(0, 3509)
        Me.pnl_Reforma_Tributaria.Name = "pnl_Reforma_Tributaria"
        Me.pnl_Reforma_Tributaria.Size = New System.Drawing.Size(1044, 96)
        Me.pnl_Reforma_Tributaria.TabIndex = 515
        Me.pnl_Reforma_Tributaria.Tag = "tag_Reforma_Tributaria"
        '
        'gb_Reforma_Tributaria
        '
        Me.gb_Reforma_Tributaria.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Reforma_Tributaria.Controls.Add(Me.cmb_UtilizaTributacaoIbsCbsProduto)
        Me.gb_Reforma_Tributaria.Controls.Add(Me.Label144)
        Me.gb_Reforma_Tributaria.Controls.Add(Me.txt_PrAliquota_Imposto_Seletivo)
        Me.gb_Reforma_Tributaria.Controls.Add(Me.Label142)
        Me.gb_Reforma_Tributaria.Location = New System.Drawing.Point(12, 6)
        Me.gb_Reforma_Tributaria.Name = "gb_Reforma_Tributaria"
        Me.gb_Reforma_Tributaria.Size = New System.Drawing.Size(1024, 84)
        Me.gb_Reforma_Tributaria.TabIndex = 433
        Me.gb_Reforma_Tributaria.TabStop = False
        Me.gb_Reforma_Tributaria.Tag = "tag_Reforma_Tributaria"
        Me.gb_Reforma_Tributaria.Text = "Reforma Tributária"
        '
        'cmb_UtilizaTributacaoIbsCbsProduto
        '
        Me.cmb_UtilizaTributacaoIbsCbsProduto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_UtilizaTributacaoIbsCbsProduto.FormattingEnabled = True
        Me.cmb_UtilizaTributacaoIbsCbsProduto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_UtilizaTributacaoIbsCbsProduto.Location = New System.Drawing.Point(222, 49)
        Me.cmb_UtilizaTributacaoIbsCbsProduto.Name = "cmb_UtilizaTributacaoIbsCbsProduto"
        Me.cmb_UtilizaTributacaoIbsCbsProduto.Size = New System.Drawing.Size(85, 21)
        Me.cmb_UtilizaTributacaoIbsCbsProduto.TabIndex = 123
        Me.cmb_UtilizaTributacaoIbsCbsProduto.Tag = ""
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label144.Location = New System.Drawing.Point(18, 52)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(185, 13)
        Me.Label144.TabIndex = 124
        Me.Label144.Tag = ""
        Me.Label144.Text = "Utiliza tributação IBS/CBS do Produto"
        '
        'txt_PrAliquota_Imposto_Seletivo
        '
        Me.txt_PrAliquota_Imposto_Seletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrAliquota_Imposto_Seletivo.Location = New System.Drawing.Point(222, 20)
        Me.txt_PrAliquota_Imposto_Seletivo.Name = "txt_PrAliquota_Imposto_Seletivo"
        Me.txt_PrAliquota_Imposto_Seletivo.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrAliquota_Imposto_Seletivo.TabIndex = 4
        Me.txt_PrAliquota_Imposto_Seletivo.Tag = ""
        Me.txt_PrAliquota_Imposto_Seletivo.Text = "0,00"
        Me.txt_PrAliquota_Imposto_Seletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label142.Location = New System.Drawing.Point(60, 28)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(143, 13)
        Me.Label142.TabIndex = 95
        Me.Label142.Tag = ""
        Me.Label142.Text = "% Alíquota Imposto Seletivo"
        '
        'pnl_Tributos_NF
        '
        Me.pnl_Tributos_NF.Controls.Add(Me.gb_Aliquota_Quantidade)
        Me.pnl_Tributos_NF.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tributos_NF.Location = New System.Drawing.Point(0, 3376)
        Me.pnl_Tributos_NF.Name = "pnl_Tributos_NF"
        Me.pnl_Tributos_NF.Size = New System.Drawing.Size(1044, 133)
        Me.pnl_Tributos_NF.TabIndex = 489
        Me.pnl_Tributos_NF.Tag = "tag_Aliquota_Quantidade"
        '
        'gb_Aliquota_Quantidade
        '
        Me.gb_Aliquota_Quantidade.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Aliquota_Quantidade.Controls.Add(Me.txt_Qtde_Unitario)
        Me.gb_Aliquota_Quantidade.Controls.Add(Me.Label111)
        Me.gb_Aliquota_Quantidade.Controls.Add(Me.txt_IPI_Qtde)
        Me.gb_Aliquota_Quantidade.Controls.Add(Me.Label108)
        Me.gb_Aliquota_Quantidade.Controls.Add(Me.txt_PIS_Qtde)
        Me.gb_Aliquota_Quantidade.Controls.Add(Me.Label6)
        Me.gb_Aliquota_Quantidade.Controls.Add(Me.txt_COFINS_Qtde)
        Me.gb_Aliquota_Quantidade.Controls.Add(Me.Label107)
        Me.gb_Aliquota_Quantidade.Location = New System.Drawing.Point(12, 6)
        Me.gb_Aliquota_Quantidade.Name = "gb_Aliquota_Quantidade"
        Me.gb_Aliquota_Quantidade.Size = New System.Drawing.Size(1024, 121)
        Me.gb_Aliquota_Quantidade.TabIndex = 433
        Me.gb_Aliquota_Quantidade.TabStop = False
        Me.gb_Aliquota_Quantidade.Tag = "tag_Aliquota_Quantidade"
        Me.gb_Aliquota_Quantidade.Text = " Configuração Cálculos por Quantidade "
        '
        'txt_Qtde_Unitario
        '
        Me.txt_Qtde_Unitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Qtde_Unitario.Location = New System.Drawing.Point(222, 91)
        Me.txt_Qtde_Unitario.Name = "txt_Qtde_Unitario"
        Me.txt_Qtde_Unitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_Qtde_Unitario.TabIndex = 4
        Me.txt_Qtde_Unitario.Tag = ""
        Me.txt_Qtde_Unitario.Text = "0,00"
        Me.txt_Qtde_Unitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.Location = New System.Drawing.Point(100, 95)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(103, 13)
        Me.Label111.TabIndex = 95
        Me.Label111.Tag = ""
        Me.Label111.Text = "Quantidade Unitária"
        '
        'txt_IPI_Qtde
        '
        Me.txt_IPI_Qtde.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IPI_Qtde.Location = New System.Drawing.Point(222, 67)
        Me.txt_IPI_Qtde.Name = "txt_IPI_Qtde"
        Me.txt_IPI_Qtde.Size = New System.Drawing.Size(86, 21)
        Me.txt_IPI_Qtde.TabIndex = 3
        Me.txt_IPI_Qtde.Tag = ""
        Me.txt_IPI_Qtde.Text = "0,00"
        Me.txt_IPI_Qtde.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.Location = New System.Drawing.Point(62, 71)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(141, 13)
        Me.Label108.TabIndex = 93
        Me.Label108.Tag = ""
        Me.Label108.Text = "Alíquota IPI por Quantidade"
        '
        'txt_PIS_Qtde
        '
        Me.txt_PIS_Qtde.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PIS_Qtde.Location = New System.Drawing.Point(222, 19)
        Me.txt_PIS_Qtde.Name = "txt_PIS_Qtde"
        Me.txt_PIS_Qtde.Size = New System.Drawing.Size(86, 21)
        Me.txt_PIS_Qtde.TabIndex = 1
        Me.txt_PIS_Qtde.Tag = ""
        Me.txt_PIS_Qtde.Text = "0,00"
        Me.txt_PIS_Qtde.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(63, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 13)
        Me.Label6.TabIndex = 90
        Me.Label6.Tag = ""
        Me.Label6.Text = "Alíquota Pis por Quantidade"
        '
        'txt_COFINS_Qtde
        '
        Me.txt_COFINS_Qtde.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_COFINS_Qtde.Location = New System.Drawing.Point(222, 43)
        Me.txt_COFINS_Qtde.Name = "txt_COFINS_Qtde"
        Me.txt_COFINS_Qtde.Size = New System.Drawing.Size(86, 21)
        Me.txt_COFINS_Qtde.TabIndex = 2
        Me.txt_COFINS_Qtde.Tag = ""
        Me.txt_COFINS_Qtde.Text = "0,00"
        Me.txt_COFINS_Qtde.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.Location = New System.Drawing.Point(46, 47)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(157, 13)
        Me.Label107.TabIndex = 91
        Me.Label107.Tag = ""
        Me.Label107.Text = "Alíquota Cofins por Quantidade"
        '
        'Panel81
        '
        Me.Panel81.Controls.Add(Me.gb_Tributos_NF)
        Me.Panel81.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel81.Location = New System.Drawing.Point(0, 3284)
        Me.Panel81.Name = "Panel81"
        Me.Panel81.Size = New System.Drawing.Size(1044, 92)
        Me.Panel81.TabIndex = 487
        Me.Panel81.Tag = "tag_Aliquota_Lei_Transparencia"
        '
        'gb_Tributos_NF
        '
        Me.gb_Tributos_NF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Tributos_NF.Controls.Add(Me.txt_NrAliquota_Tributo_NF)
        Me.gb_Tributos_NF.Controls.Add(Me.Label109)
        Me.gb_Tributos_NF.Controls.Add(Me.txt_NrAliquota_Tributo_NF_Importacao)
        Me.gb_Tributos_NF.Controls.Add(Me.Label110)
        Me.gb_Tributos_NF.Location = New System.Drawing.Point(12, 6)
        Me.gb_Tributos_NF.Name = "gb_Tributos_NF"
        Me.gb_Tributos_NF.Size = New System.Drawing.Size(1024, 79)
        Me.gb_Tributos_NF.TabIndex = 432
        Me.gb_Tributos_NF.TabStop = False
        Me.gb_Tributos_NF.Tag = "tag_Aliquota_Lei_Transparencia"
        Me.gb_Tributos_NF.Text = " Alíquotas Tributos Lei da Transparência / Forma de Cálculo Própria "
        '
        'txt_NrAliquota_Tributo_NF
        '
        Me.txt_NrAliquota_Tributo_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAliquota_Tributo_NF.Location = New System.Drawing.Point(222, 22)
        Me.txt_NrAliquota_Tributo_NF.Name = "txt_NrAliquota_Tributo_NF"
        Me.txt_NrAliquota_Tributo_NF.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAliquota_Tributo_NF.TabIndex = 0
        Me.txt_NrAliquota_Tributo_NF.Tag = ""
        Me.txt_NrAliquota_Tributo_NF.Text = "0,00"
        Me.txt_NrAliquota_Tributo_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(67, 26)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(136, 13)
        Me.Label109.TabIndex = 90
        Me.Label109.Tag = ""
        Me.Label109.Text = "Alíquota Tributo NF/Cupom"
        '
        'txt_NrAliquota_Tributo_NF_Importacao
        '
        Me.txt_NrAliquota_Tributo_NF_Importacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAliquota_Tributo_NF_Importacao.Location = New System.Drawing.Point(222, 46)
        Me.txt_NrAliquota_Tributo_NF_Importacao.Name = "txt_NrAliquota_Tributo_NF_Importacao"
        Me.txt_NrAliquota_Tributo_NF_Importacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAliquota_Tributo_NF_Importacao.TabIndex = 1
        Me.txt_NrAliquota_Tributo_NF_Importacao.Tag = ""
        Me.txt_NrAliquota_Tributo_NF_Importacao.Text = "0,00"
        Me.txt_NrAliquota_Tributo_NF_Importacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.Location = New System.Drawing.Point(62, 50)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(141, 13)
        Me.Label110.TabIndex = 91
        Me.Label110.Tag = ""
        Me.Label110.Text = "Alíquota Tributo Importação"
        '
        'pnl_Configuracoes_Markup
        '
        Me.pnl_Configuracoes_Markup.Controls.Add(Me.gb_Configuracoes_Markup)
        Me.pnl_Configuracoes_Markup.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Configuracoes_Markup.Location = New System.Drawing.Point(0, 3178)
        Me.pnl_Configuracoes_Markup.Name = "pnl_Configuracoes_Markup"
        Me.pnl_Configuracoes_Markup.Size = New System.Drawing.Size(1044, 106)
        Me.pnl_Configuracoes_Markup.TabIndex = 485
        Me.pnl_Configuracoes_Markup.Tag = "tag_Configuracao_Markup"
        '
        'gb_Configuracoes_Markup
        '
        Me.gb_Configuracoes_Markup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Configuracoes_Markup.Controls.Add(Me.txt_PrDespesa_Alocada_Markup)
        Me.gb_Configuracoes_Markup.Controls.Add(Me.Label103)
        Me.gb_Configuracoes_Markup.Controls.Add(Me.txt_Regra_Custo_Final)
        Me.gb_Configuracoes_Markup.Controls.Add(Me.Label104)
        Me.gb_Configuracoes_Markup.Controls.Add(Me.btn_PesqRegra_Custo_Final)
        Me.gb_Configuracoes_Markup.Controls.Add(Me.txt_PrCusto_Alocado_Markup)
        Me.gb_Configuracoes_Markup.Controls.Add(Me.Label102)
        Me.gb_Configuracoes_Markup.Location = New System.Drawing.Point(12, 6)
        Me.gb_Configuracoes_Markup.Name = "gb_Configuracoes_Markup"
        Me.gb_Configuracoes_Markup.Size = New System.Drawing.Size(1024, 95)
        Me.gb_Configuracoes_Markup.TabIndex = 431
        Me.gb_Configuracoes_Markup.TabStop = False
        Me.gb_Configuracoes_Markup.Tag = "tag_Configuracao_Markup"
        Me.gb_Configuracoes_Markup.Text = " Configurações Markup "
        '
        'txt_PrDespesa_Alocada_Markup
        '
        Me.txt_PrDespesa_Alocada_Markup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDespesa_Alocada_Markup.Location = New System.Drawing.Point(222, 17)
        Me.txt_PrDespesa_Alocada_Markup.Name = "txt_PrDespesa_Alocada_Markup"
        Me.txt_PrDespesa_Alocada_Markup.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDespesa_Alocada_Markup.TabIndex = 0
        Me.txt_PrDespesa_Alocada_Markup.Tag = ""
        Me.txt_PrDespesa_Alocada_Markup.Text = "0,00"
        Me.txt_PrDespesa_Alocada_Markup.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.Location = New System.Drawing.Point(62, 21)
    End Sub
End Class
