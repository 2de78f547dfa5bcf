Partial Class frm_CME
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        '
        'lbl_Operacao
        '
        Me.lbl_Operacao.TabIndex = 427
        Me.lbl_Operacao.Text = "OPERACAO"
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label157.Location = New System.Drawing.Point(136, 237)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(115, 13)
        Me.Label157.TabIndex = 426
        Me.Label157.Tag = "tag_Operacao"
        Me.Label157.Text = "Código Benefício Fiscal"
        '
        'Label152
        '
        Me.Label152.AutoSize = True
        Me.Label152.Location = New System.Drawing.Point(213, 213)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(38, 13)
        Me.Label152.TabIndex = 423
        Me.Label152.Tag = "tag_Anexo"
        Me.Label152.Text = "Anexo"
        Me.Label152.Visible = False
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Location = New System.Drawing.Point(190, 190)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(61, 13)
        Me.Label151.TabIndex = 422
        Me.Label151.Tag = "tag_TipoAnexo"
        Me.Label151.Text = "Tipo Anexo"
        Me.Label151.Visible = False
        '
        'lbl_DescricaoAnexo
        '
        Me.lbl_DescricaoAnexo.AutoSize = True
        Me.lbl_DescricaoAnexo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DescricaoAnexo.Location = New System.Drawing.Point(358, 214)
        Me.lbl_DescricaoAnexo.Name = "lbl_DescricaoAnexo"
        Me.lbl_DescricaoAnexo.Size = New System.Drawing.Size(43, 13)
        Me.lbl_DescricaoAnexo.TabIndex = 421
        Me.lbl_DescricaoAnexo.Text = "ANEXO"
        Me.lbl_DescricaoAnexo.Visible = False
        '
        'btn_Anexo
        '
        Me.btn_Anexo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Anexo.Location = New System.Drawing.Point(331, 209)
        Me.btn_Anexo.Name = "btn_Anexo"
        Me.btn_Anexo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Anexo.TabIndex = 10
        Me.btn_Anexo.Tag = "tag_Anexo"
        Me.btn_Anexo.Text = "..."
        Me.btn_Anexo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Anexo.UseVisualStyleBackColor = True
        Me.btn_Anexo.Visible = False
        '
        'txt_Anexo
        '
        Me.txt_Anexo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Anexo.Location = New System.Drawing.Point(270, 210)
        Me.txt_Anexo.Name = "txt_Anexo"
        Me.txt_Anexo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Anexo.TabIndex = 9
        Me.txt_Anexo.Tag = "tag_Anexo"
        Me.txt_Anexo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_Anexo.Visible = False
        '
        'cmb_TipoAnexo
        '
        Me.cmb_TipoAnexo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TipoAnexo.FormattingEnabled = True
        Me.cmb_TipoAnexo.Items.AddRange(New Object() {"", "Va Isentas - 501", "Vb Outras - 502", "I.C - 503", "V.C - 504", "XIV Créditos - 14", "XV Débitos - 15"})
        Me.cmb_TipoAnexo.Location = New System.Drawing.Point(270, 185)
        Me.cmb_TipoAnexo.Name = "cmb_TipoAnexo"
        Me.cmb_TipoAnexo.Size = New System.Drawing.Size(203, 21)
        Me.cmb_TipoAnexo.TabIndex = 8
        Me.cmb_TipoAnexo.Tag = "tag_TipoAnexo"
        Me.cmb_TipoAnexo.Visible = False
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label130.Location = New System.Drawing.Point(336, 141)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(453, 13)
        Me.Label130.TabIndex = 415
        Me.Label130.Tag = "tag_Gerar_C197_Automatico"
        Me.Label130.Text = "[ GERAR COMPLEMENTARES AUTOMATICAMENTE NA NOTA DE ENTRADA / SAÍDA ]"
        '
        'cmbGerarDadosCreditoPresumido
        '
        Me.cmbGerarDadosCreditoPresumido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGerarDadosCreditoPresumido.FormattingEnabled = True
        Me.cmbGerarDadosCreditoPresumido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGerarDadosCreditoPresumido.Location = New System.Drawing.Point(270, 259)
        Me.cmbGerarDadosCreditoPresumido.Name = "cmbGerarDadosCreditoPresumido"
        Me.cmbGerarDadosCreditoPresumido.Size = New System.Drawing.Size(60, 21)
        Me.cmbGerarDadosCreditoPresumido.TabIndex = 7
        Me.cmbGerarDadosCreditoPresumido.Tag = "tag_Gerar_C197_Automatico"
        '
        'cmb_Gerar_C197_Automatico
        '
        Me.cmb_Gerar_C197_Automatico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_C197_Automatico.FormattingEnabled = True
        Me.cmb_Gerar_C197_Automatico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_C197_Automatico.Location = New System.Drawing.Point(270, 137)
        Me.cmb_Gerar_C197_Automatico.Name = "cmb_Gerar_C197_Automatico"
        Me.cmb_Gerar_C197_Automatico.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_C197_Automatico.TabIndex = 7
        Me.cmb_Gerar_C197_Automatico.Tag = "tag_Gerar_C197_Automatico"
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.Location = New System.Drawing.Point(79, 262)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(172, 13)
        Me.Label172.TabIndex = 243
        Me.Label172.Tag = "tag_Gerar_C197_Automatico"
        Me.Label172.Text = "Gerar Dados de Crédito Presumido"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(47, 141)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(204, 13)
        Me.Label129.TabIndex = 243
        Me.Label129.Tag = "tag_Gerar_C197_Automatico"
        Me.Label129.Text = "Gerar Complementares Automaticamente"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(126, 119)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(125, 13)
        Me.Label108.TabIndex = 228
        Me.Label108.Tag = "tag_TipoImpostoIntegracao"
        Me.Label108.Text = "Tipo Imposto Integração"
        '
        'cmb_TipoImpostoIntegracao
        '
        Me.cmb_TipoImpostoIntegracao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TipoImpostoIntegracao.FormattingEnabled = True
        Me.cmb_TipoImpostoIntegracao.Items.AddRange(New Object() {"0 - Não Informado", "1 - ICMS", "2 - ISS", "3 - ICMS/ISS"})
        Me.cmb_TipoImpostoIntegracao.Location = New System.Drawing.Point(270, 113)
        Me.cmb_TipoImpostoIntegracao.Name = "cmb_TipoImpostoIntegracao"
        Me.cmb_TipoImpostoIntegracao.Size = New System.Drawing.Size(203, 21)
        Me.cmb_TipoImpostoIntegracao.TabIndex = 6
        Me.cmb_TipoImpostoIntegracao.Tag = "tag_TipoImpostoIntegracao"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(39, 45)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(212, 13)
        Me.Label101.TabIndex = 226
        Me.Label101.Tag = "tag_Antecipacao_ST"
        Me.Label101.Text = "Código Antecipação Substituição Tributária"
        '
        'cmb_Antecipacao_ST
        '
        Me.cmb_Antecipacao_ST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Antecipacao_ST.FormattingEnabled = True
        Me.cmb_Antecipacao_ST.Items.AddRange(New Object() {"Substituição Tributária Informada pelo Substituto ou pelo Substituído", "Pagamento de Substituição Efetuada pelo Destinatário, Quando não Efetuada ou Efetuada a Menor pelo Substituto", "Antecipação Tributária Efetuada pelo Destinatário Apenas com Complementação do Diferencial de Alíquota", "Antecipação Tributária com MVA (Margem de Valor Agregado), Efetuada pelo Destinatário sem Encerrar a F" & _
                    "ase de Tributação", "Antecipação Tributária com MVA (Margem de Valor Agregado), Efetuada pelo Destinatário Encerrando a Fase de Tributação", "Substituição Tributária Interna Motivada por Regime Especial de Tributação", "ICMS Pago na Importação"})
        Me.cmb_Antecipacao_ST.Location = New System.Drawing.Point(270, 41)
        Me.cmb_Antecipacao_ST.Name = "cmb_Antecipacao_ST"
        Me.cmb_Antecipacao_ST.Size = New System.Drawing.Size(673, 21)
        Me.cmb_Antecipacao_ST.TabIndex = 3
        Me.cmb_Antecipacao_ST.Tag = "tag_Antecipacao_ST"
        '
        'lbl_Operacao_ST
        '
        Me.lbl_Operacao_ST.AutoSize = True
        Me.lbl_Operacao_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Operacao_ST.Location = New System.Drawing.Point(358, 21)
        Me.lbl_Operacao_ST.Name = "lbl_Operacao_ST"
        Me.lbl_Operacao_ST.Size = New System.Drawing.Size(84, 13)
        Me.lbl_Operacao_ST.TabIndex = 2
        Me.lbl_Operacao_ST.Text = "OPERACAO ST"
        '
        'txt_Operacao_ST
        '
        Me.txt_Operacao_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Operacao_ST.Location = New System.Drawing.Point(270, 17)
        Me.txt_Operacao_ST.Name = "txt_Operacao_ST"
        Me.txt_Operacao_ST.Size = New System.Drawing.Size(60, 21)
        Me.txt_Operacao_ST.TabIndex = 0
        Me.txt_Operacao_ST.Tag = "tag_Operacao_ST"
        Me.txt_Operacao_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Operacao_ST
        '
        Me.btn_Operacao_ST.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Operacao_ST.Location = New System.Drawing.Point(331, 16)
        Me.btn_Operacao_ST.Name = "btn_Operacao_ST"
        Me.btn_Operacao_ST.Size = New System.Drawing.Size(25, 23)
        Me.btn_Operacao_ST.TabIndex = 1
        Me.btn_Operacao_ST.TabStop = False
        Me.btn_Operacao_ST.Tag = "tag_Operacao_ST"
        Me.btn_Operacao_ST.Text = "..."
        Me.btn_Operacao_ST.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Operacao_ST.UseVisualStyleBackColor = True
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.Location = New System.Drawing.Point(58, 21)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(193, 13)
        Me.Label103.TabIndex = 165
        Me.Label103.Tag = "tag_Operacao_ST"
        Me.Label103.Text = "Operação Substituição Tributária/ICMS"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(123, 95)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(128, 13)
        Me.Label38.TabIndex = 161
        Me.Label38.Tag = "tag_Diferenca_Base_Valor_Contabil"
        Me.Label38.Text = "Dif. B.ICMS X Vl. Contábil"
        '
        'cmb_Diferenca_Base_Valor_Contabil
        '
        Me.cmb_Diferenca_Base_Valor_Contabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Diferenca_Base_Valor_Contabil.FormattingEnabled = True
        Me.cmb_Diferenca_Base_Valor_Contabil.Items.AddRange(New Object() {"Isentas", "Outras", "Outras e Ipi"})
        Me.cmb_Diferenca_Base_Valor_Contabil.Location = New System.Drawing.Point(270, 89)
        Me.cmb_Diferenca_Base_Valor_Contabil.Name = "cmb_Diferenca_Base_Valor_Contabil"
        Me.cmb_Diferenca_Base_Valor_Contabil.Size = New System.Drawing.Size(85, 21)
        Me.cmb_Diferenca_Base_Valor_Contabil.TabIndex = 5
        Me.cmb_Diferenca_Base_Valor_Contabil.Tag = "tag_Diferenca_Base_Valor_Contabil"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(173, 68)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(78, 13)
        Me.Label37.TabIndex = 159
        Me.Label37.Tag = "tag_Base_Icms_Zero"
        Me.Label37.Text = "Base ICMS = 0"
        '
        'cmb_Base_Icms_Zero
        '
        Me.cmb_Base_Icms_Zero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Base_Icms_Zero.FormattingEnabled = True
        Me.cmb_Base_Icms_Zero.Items.AddRange(New Object() {"Isentas", "Outras", "Outras e Ipi"})
        Me.cmb_Base_Icms_Zero.Location = New System.Drawing.Point(270, 65)
        Me.cmb_Base_Icms_Zero.Name = "cmb_Base_Icms_Zero"
        Me.cmb_Base_Icms_Zero.Size = New System.Drawing.Size(85, 21)
        Me.cmb_Base_Icms_Zero.TabIndex = 4
        Me.cmb_Base_Icms_Zero.Tag = "tag_Base_Icms_Zero"
        '
        'txtPercentualCreditoPresumido
        '
        Me.txtPercentualCreditoPresumido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualCreditoPresumido.Location = New System.Drawing.Point(270, 285)
        Me.txtPercentualCreditoPresumido.Name = "txtPercentualCreditoPresumido"
        Me.txtPercentualCreditoPresumido.Size = New System.Drawing.Size(85, 21)
        Me.txtPercentualCreditoPresumido.TabIndex = 90
        Me.txtPercentualCreditoPresumido.Tag = "tag_prCSSLProduto"
        Me.txtPercentualCreditoPresumido.Text = "0,00"
        Me.txtPercentualCreditoPresumido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label173.Location = New System.Drawing.Point(143, 288)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(108, 13)
        Me.Label173.TabIndex = 239
        Me.Label173.Tag = ""
        Me.Label173.Text = "% Crédito Presumido"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(190, 124)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(61, 13)
        Me.Label25.TabIndex = 127
        Me.Label25.Text = "Operação"
        '
        'cmb_Operacao
        '
        Me.cmb_Operacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Operacao.FormattingEnabled = True
        Me.cmb_Operacao.Items.AddRange(New Object() {"1 - Entrada", "2 - Saída"})
        Me.cmb_Operacao.Location = New System.Drawing.Point(277, 121)
        Me.cmb_Operacao.Name = "cmb_Operacao"
        Me.cmb_Operacao.Size = New System.Drawing.Size(132, 21)
        Me.cmb_Operacao.TabIndex = 7
        '
        'lbl_CFOP_Servico
        '
        Me.lbl_CFOP_Servico.AutoSize = True
        Me.lbl_CFOP_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CFOP_Servico.Location = New System.Drawing.Point(352, 4)
        Me.lbl_CFOP_Servico.Name = "lbl_CFOP_Servico"
        Me.lbl_CFOP_Servico.Size = New System.Drawing.Size(86, 13)
        Me.lbl_CFOP_Servico.TabIndex = 131
        Me.lbl_CFOP_Servico.Text = "CFOP SERVICO"
        '
        'btn_CFOP_Servico
        '
        Me.btn_CFOP_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CFOP_Servico.Location = New System.Drawing.Point(325, -1)
        Me.btn_CFOP_Servico.Name = "btn_CFOP_Servico"
        Me.btn_CFOP_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_CFOP_Servico.TabIndex = 9
        Me.btn_CFOP_Servico.TabStop = False
        Me.btn_CFOP_Servico.Tag = "tag_CFOP_Servico"
        Me.btn_CFOP_Servico.Text = "..."
        Me.btn_CFOP_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CFOP_Servico.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(171, 4)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(72, 13)
        Me.Label24.TabIndex = 130
        Me.Label24.Tag = "tag_CFOP_Servico"
        Me.Label24.Text = "CFOP Serviço"
        '
        'txt_CFOP_Servico
        '
        Me.txt_CFOP_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CFOP_Servico.Location = New System.Drawing.Point(264, 0)
        Me.txt_CFOP_Servico.Name = "txt_CFOP_Servico"
        Me.txt_CFOP_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_CFOP_Servico.TabIndex = 8
        Me.txt_CFOP_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CFOP_ECF
        '
        Me.lbl_CFOP_ECF.AutoSize = True
        Me.lbl_CFOP_ECF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CFOP_ECF.Location = New System.Drawing.Point(352, 4)
        Me.lbl_CFOP_ECF.Name = "lbl_CFOP_ECF"
        Me.lbl_CFOP_ECF.Size = New System.Drawing.Size(57, 13)
        Me.lbl_CFOP_ECF.TabIndex = 135
        Me.lbl_CFOP_ECF.Text = "CFOP ECF"
        '
        'btn_CFOP_ECF
        '
        Me.btn_CFOP_ECF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CFOP_ECF.Location = New System.Drawing.Point(325, -1)
        Me.btn_CFOP_ECF.Name = "btn_CFOP_ECF"
        Me.btn_CFOP_ECF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CFOP_ECF.TabIndex = 11
        Me.btn_CFOP_ECF.TabStop = False
        Me.btn_CFOP_ECF.Tag = "tag_CFOP_ECF"
        Me.btn_CFOP_ECF.Text = "..."
        Me.btn_CFOP_ECF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CFOP_ECF.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(187, 4)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(56, 13)
        Me.Label27.TabIndex = 134
        Me.Label27.Tag = "tag_CFOP_ECF"
        Me.Label27.Text = "CFOP ECF"
        '
        'txt_CFOP_ECF
        '
        Me.txt_CFOP_ECF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CFOP_ECF.Location = New System.Drawing.Point(264, 0)
        Me.txt_CFOP_ECF.Name = "txt_CFOP_ECF"
        Me.txt_CFOP_ECF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CFOP_ECF.TabIndex = 10
        Me.txt_CFOP_ECF.Tag = "tag_CFOP_ECF"
        Me.txt_CFOP_ECF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SitTributaria
        '
        Me.lbl_SitTributaria.AutoSize = True
        Me.lbl_SitTributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SitTributaria.Location = New System.Drawing.Point(367, 101)
        Me.lbl_SitTributaria.Name = "lbl_SitTributaria"
        Me.lbl_SitTributaria.Size = New System.Drawing.Size(139, 13)
        Me.lbl_SitTributaria.TabIndex = 7
        Me.lbl_SitTributaria.Text = "SITUACAO TRIBUTARIA"
        '
        'btn_SitTributaria
        '
        Me.btn_SitTributaria.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SitTributaria.Location = New System.Drawing.Point(340, 96)
        Me.btn_SitTributaria.Name = "btn_SitTributaria"
        Me.btn_SitTributaria.Size = New System.Drawing.Size(25, 23)
        Me.btn_SitTributaria.TabIndex = 6
        Me.btn_SitTributaria.Text = "..."
        Me.btn_SitTributaria.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SitTributaria.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(167, 100)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 13)
        Me.Label14.TabIndex = 138
        Me.Label14.Text = "Sit. Tributária"
        '
        'txt_SitTributaria
        '
        Me.txt_SitTributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SitTributaria.Location = New System.Drawing.Point(277, 97)
        Me.txt_SitTributaria.Name = "txt_SitTributaria"
        Me.txt_SitTributaria.Size = New System.Drawing.Size(60, 21)
        Me.txt_SitTributaria.TabIndex = 5
        Me.txt_SitTributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(130, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 13)
        Me.Label6.TabIndex = 141
        Me.Label6.Text = "Modalidade B.C. ICMS"
        '
        'cmb_ModBC
        '
        Me.cmb_ModBC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ModBC.FormattingEnabled = True
        Me.cmb_ModBC.Items.AddRange(New Object() {"0 - Margem Valor Agregado (%)", "1 - Pauta (Valor)", "2 - Preço Tabelado Máx. (valor)", "3 - valor da operação"})
        Me.cmb_ModBC.Location = New System.Drawing.Point(264, 0)
        Me.cmb_ModBC.Name = "cmb_ModBC"
        Me.cmb_ModBC.Size = New System.Drawing.Size(360, 21)
        Me.cmb_ModBC.TabIndex = 18
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(111, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(132, 13)
        Me.Label10.TabIndex = 143
        Me.Label10.Text = "Modalidade B.C. ICMS ST."
        '
        'cmb_ModBCST
        '
        Me.cmb_ModBCST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ModBCST.FormattingEnabled = True
        Me.cmb_ModBCST.Items.AddRange(New Object() {"0 – Preço tabelado ou máximo sugerido", "1 - Lista Negativa (valor)", "2 - Lista Positiva (valor)", "3 - Lista Neutra (valor)", "4 - Margem Valor Agregado (%)", "5 - Pauta (valor)", "6 - Valor da Operação (valor)"})
        Me.cmb_ModBCST.Location = New System.Drawing.Point(264, 0)
        Me.cmb_ModBCST.Name = "cmb_ModBCST"
        Me.cmb_ModBCST.Size = New System.Drawing.Size(360, 21)
        Me.cmb_ModBCST.TabIndex = 19
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(110, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(133, 13)
        Me.Label12.TabIndex = 145
        Me.Label12.Tag = "tag_Extensao_Contabil"
        Me.Label12.Text = "Extensão Contábil a Prazo"
        '
        'txt_Extensao_Contabil
        '
        Me.txt_Extensao_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Extensao_Contabil.Location = New System.Drawing.Point(264, 0)
        Me.txt_Extensao_Contabil.Name = "txt_Extensao_Contabil"
        Me.txt_Extensao_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_Extensao_Contabil.TabIndex = 5
        Me.txt_Extensao_Contabil.Tag = "tag_Extensao_Contabil"
        '
        'lbl_SitTributaria_ISS
        '
        Me.lbl_SitTributaria_ISS.AutoSize = True
        Me.lbl_SitTributaria_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SitTributaria_ISS.Location = New System.Drawing.Point(352, 4)
        Me.lbl_SitTributaria_ISS.Name = "lbl_SitTributaria_ISS"
        Me.lbl_SitTributaria_ISS.Size = New System.Drawing.Size(161, 13)
        Me.lbl_SitTributaria_ISS.TabIndex = 259
        Me.lbl_SitTributaria_ISS.Text = "SITUACAO TRIBUTARIA ISS"
        '
        'lbl_CME_Devolucao
        '
        Me.lbl_CME_Devolucao.AutoSize = True
        Me.lbl_CME_Devolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_Devolucao.Location = New System.Drawing.Point(352, 4)
        Me.lbl_CME_Devolucao.Name = "lbl_CME_Devolucao"
        Me.lbl_CME_Devolucao.Size = New System.Drawing.Size(135, 13)
        Me.lbl_CME_Devolucao.TabIndex = 228
        Me.lbl_CME_Devolucao.Text = "NATUREZA DEVOLUCAO"
        '
        'btn_SitTributaria_ISS
        '
        Me.btn_SitTributaria_ISS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SitTributaria_ISS.Location = New System.Drawing.Point(325, -1)
        Me.btn_SitTributaria_ISS.Name = "btn_SitTributaria_ISS"
        Me.btn_SitTributaria_ISS.Size = New System.Drawing.Size(25, 23)
        Me.btn_SitTributaria_ISS.TabIndex = 17
        Me.btn_SitTributaria_ISS.Tag = "tag_SitTributaria_ISS"
        Me.btn_SitTributaria_ISS.Text = "..."
        Me.btn_SitTributaria_ISS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SitTributaria_ISS.UseVisualStyleBackColor = True
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.Location = New System.Drawing.Point(152, 6)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(91, 13)
        Me.Label88.TabIndex = 258
        Me.Label88.Tag = "tag_SitTributaria_ISS"
        Me.Label88.Text = "Sit. Tributária ISS"
        '
        'btn_CME_Devolucao
        '
        Me.btn_CME_Devolucao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_Devolucao.Location = New System.Drawing.Point(325, -1)
        Me.btn_CME_Devolucao.Name = "btn_CME_Devolucao"
        Me.btn_CME_Devolucao.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_Devolucao.TabIndex = 13
        Me.btn_CME_Devolucao.TabStop = False
        Me.btn_CME_Devolucao.Tag = "tag_CME_Devolucao"
        Me.btn_CME_Devolucao.Text = "..."
        Me.btn_CME_Devolucao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_Devolucao.UseVisualStyleBackColor = True
        '
        'txt_SitTributaria_ISS
        '
        Me.txt_SitTributaria_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SitTributaria_ISS.Location = New System.Drawing.Point(264, 0)
        Me.txt_SitTributaria_ISS.Name = "txt_SitTributaria_ISS"
        Me.txt_SitTributaria_ISS.Size = New System.Drawing.Size(60, 21)
        Me.txt_SitTributaria_ISS.TabIndex = 16
        Me.txt_SitTributaria_ISS.Tag = "tag_SitTributaria_ISS"
        Me.txt_SitTributaria_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.Location = New System.Drawing.Point(124, 3)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(119, 13)
        Me.Label89.TabIndex = 227
        Me.Label89.Tag = "tag_CME_Devolucao"
        Me.Label89.Text = "Natureza de Devolução"
        '
        'txt_CME_Devolucao
        '
        Me.txt_CME_Devolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_Devolucao.Location = New System.Drawing.Point(264, 0)
        Me.txt_CME_Devolucao.Name = "txt_CME_Devolucao"
        Me.txt_CME_Devolucao.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_Devolucao.TabIndex = 12
        Me.txt_CME_Devolucao.Tag = "tag_CME_Devolucao"
        Me.txt_CME_Devolucao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(119, 3)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(124, 13)
        Me.Label71.TabIndex = 224
        Me.Label71.Text = "Tributação ISSQN NFS-e"
        '
        'cmb_Tributacao_ISSQN
        '
        Me.cmb_Tributacao_ISSQN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tributacao_ISSQN.FormattingEnabled = True
        Me.cmb_Tributacao_ISSQN.Items.AddRange(New Object() {"1 - Tributação no Município", "2 - Tributação Fora do Município", "3 - Isenção", "4 - Imune", "5 - Exigibilidade Suspensa por Decisão Judicial", "6 - Exigibilidade Suspensa por Procedimento", "7 -Tributável S.N", "8 - Micro Empreendedor Individual(MEI)", "9 - ISS Retido Pelo Tomador", "10 - ISS Fixo"})
        Me.cmb_Tributacao_ISSQN.Location = New System.Drawing.Point(264, 1)
        Me.cmb_Tributacao_ISSQN.Name = "cmb_Tributacao_ISSQN"
        Me.cmb_Tributacao_ISSQN.Size = New System.Drawing.Size(437, 21)
        Me.cmb_Tributacao_ISSQN.TabIndex = 21
        '
        'gb_Opcoes_ST
        '
        Me.gb_Opcoes_ST.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Opcoes_ST.Controls.Add(Me.lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS)
        Me.gb_Opcoes_ST.Controls.Add(Me.cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS)
        Me.gb_Opcoes_ST.Controls.Add(Me.cmb_Zera_Base_Valor_ICMS)
        Me.gb_Opcoes_ST.Controls.Add(Me.Label60)
        Me.gb_Opcoes_ST.Location = New System.Drawing.Point(13, 5)
        Me.gb_Opcoes_ST.Name = "gb_Opcoes_ST"
        Me.gb_Opcoes_ST.Size = New System.Drawing.Size(1148, 79)
        Me.gb_Opcoes_ST.TabIndex = 0
        Me.gb_Opcoes_ST.TabStop = False
        Me.gb_Opcoes_ST.Tag = "tag_Opcoes_Zerar_Base_Calcula_Valor_ICMS"
        Me.gb_Opcoes_ST.Text = " Opções Zerar Base de Cálculo e Valor do ICMS"
        '
        'lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS
        '
        Me.lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.AutoSize = True
        Me.lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Location = New System.Drawing.Point(204, 47)
        Me.lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Name = "lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS"
        Me.lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Size = New System.Drawing.Size(47, 13)
        Me.lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.TabIndex = 312
        Me.lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Tag = "tag_Deduzir_ICMS_Zerar_Base_Valor_ICMS"
        Me.lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Text = "ICMS ST"
        '
        'cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS
        '
        Me.cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.FormattingEnabled = True
        Me.cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Items.AddRange(New Object() {"Não Deduzir ICMS Normal", "Deduzir ICMS Normal"})
        Me.cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Location = New System.Drawing.Point(270, 44)
        Me.cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Name = "cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS"
        Me.cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Size = New System.Drawing.Size(239, 21)
        Me.cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.TabIndex = 2
        Me.cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Tag = "tag_Deduzir_ICMS_Zerar_Base_Valor_ICMS"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(277, 49)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 1
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(195, 52)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(56, 13)
        Me.Label67.TabIndex = 221
        Me.Label67.Text = "Empresa"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(340, 48)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 2
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(367, 54)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 3
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'gb_TRR
        '
        Me.gb_TRR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_TRR.Controls.Add(Me.Label55)
        Me.gb_TRR.Controls.Add(Me.cmb_Venda_Fora)
        Me.gb_TRR.Controls.Add(Me.Label54)
        Me.gb_TRR.Controls.Add(Me.cmb_BaseICMSST_SCANC)
        Me.gb_TRR.Controls.Add(Me.Label53)
        Me.gb_TRR.Controls.Add(Me.cmb_Mostrar_LMP)
        Me.gb_TRR.Controls.Add(Me.btn_Operacao_ANP_Nao_Regulados)
        Me.gb_TRR.Controls.Add(Me.txt_Operacao_ANP_Nao_Regulados)
        Me.gb_TRR.Controls.Add(Me.Label52)
        Me.gb_TRR.Controls.Add(Me.btn_Operacao_ANP)
        Me.gb_TRR.Controls.Add(Me.txt_Operacao_ANP)
        Me.gb_TRR.Controls.Add(Me.Label51)
        Me.gb_TRR.Controls.Add(Me.Label8)
        Me.gb_TRR.Controls.Add(Me.cmb_ISIMP)
        Me.gb_TRR.Controls.Add(Me.Label9)
        Me.gb_TRR.Controls.Add(Me.cmb_Scanc)
        Me.gb_TRR.Location = New System.Drawing.Point(13, 7)
        Me.gb_TRR.Name = "gb_TRR"
        Me.gb_TRR.Size = New System.Drawing.Size(1148, 192)
        Me.gb_TRR.TabIndex = 0
        Me.gb_TRR.TabStop = False
        Me.gb_TRR.Tag = "tag_Opcoes_Integracao_ANP"
        Me.gb_TRR.Text = " Opções de Integração ANP"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(79, 167)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(172, 13)
        Me.Label55.TabIndex = 235
        Me.Label55.Tag = "tag_Venda_Fora"
        Me.Label55.Text = "LMP - Venda Fora Estabelecimento"
        '
        'cmb_Venda_Fora
        '
        Me.cmb_Venda_Fora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Venda_Fora.FormattingEnabled = True
        Me.cmb_Venda_Fora.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Venda_Fora.Location = New System.Drawing.Point(270, 163)
        Me.cmb_Venda_Fora.Name = "cmb_Venda_Fora"
        Me.cmb_Venda_Fora.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Venda_Fora.TabIndex = 8
        Me.cmb_Venda_Fora.Tag = "tag_Venda_Fora"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(133, 94)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(118, 13)
        Me.Label54.TabIndex = 233
        Me.Label54.Tag = "tag_BaseICMSST_SCANC"
        Me.Label54.Text = "Base ICMS-ST - SCANC"
        '
        'cmb_BaseICMSST_SCANC
        '
        Me.cmb_BaseICMSST_SCANC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BaseICMSST_SCANC.FormattingEnabled = True
        Me.cmb_BaseICMSST_SCANC.Items.AddRange(New Object() {"Informações Complementares", "Quadro Cálculo do Imposto", "Apurado pelo Informante"})
        Me.cmb_BaseICMSST_SCANC.Location = New System.Drawing.Point(270, 91)
        Me.cmb_BaseICMSST_SCANC.Name = "cmb_BaseICMSST_SCANC"
        Me.cmb_BaseICMSST_SCANC.Size = New System.Drawing.Size(203, 21)
        Me.cmb_BaseICMSST_SCANC.TabIndex = 3
        Me.cmb_BaseICMSST_SCANC.Tag = "tag_BaseICMSST_SCANC"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(106, 71)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(145, 13)
        Me.Label53.TabIndex = 231
        Me.Label53.Tag = "tag_Mostrar_LMP"
        Me.Label53.Text = "LMP - Mostrar Movimentação"
        '
        'cmb_Mostrar_LMP
        '
        Me.cmb_Mostrar_LMP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Mostrar_LMP.FormattingEnabled = True
        Me.cmb_Mostrar_LMP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Mostrar_LMP.Location = New System.Drawing.Point(270, 67)
        Me.cmb_Mostrar_LMP.Name = "cmb_Mostrar_LMP"
        Me.cmb_Mostrar_LMP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Mostrar_LMP.TabIndex = 2
        Me.cmb_Mostrar_LMP.Tag = "tag_Mostrar_LMP"
        '
        'btn_Operacao_ANP_Nao_Regulados
        '
        Me.btn_Operacao_ANP_Nao_Regulados.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Operacao_ANP_Nao_Regulados.Location = New System.Drawing.Point(357, 138)
        Me.btn_Operacao_ANP_Nao_Regulados.Name = "btn_Operacao_ANP_Nao_Regulados"
        Me.btn_Operacao_ANP_Nao_Regulados.Size = New System.Drawing.Size(25, 23)
        Me.btn_Operacao_ANP_Nao_Regulados.TabIndex = 7
        Me.btn_Operacao_ANP_Nao_Regulados.Tag = "tag_Operacao_ANP_Nao_Regulados"
        Me.btn_Operacao_ANP_Nao_Regulados.Text = "..."
        Me.btn_Operacao_ANP_Nao_Regulados.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Operacao_ANP_Nao_Regulados.UseVisualStyleBackColor = True
        '
        'txt_Operacao_ANP_Nao_Regulados
        '
        Me.txt_Operacao_ANP_Nao_Regulados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Operacao_ANP_Nao_Regulados.Location = New System.Drawing.Point(270, 139)
        Me.txt_Operacao_ANP_Nao_Regulados.Name = "txt_Operacao_ANP_Nao_Regulados"
        Me.txt_Operacao_ANP_Nao_Regulados.Size = New System.Drawing.Size(86, 21)
        Me.txt_Operacao_ANP_Nao_Regulados.TabIndex = 6
        Me.txt_Operacao_ANP_Nao_Regulados.Tag = "tag_Operacao_ANP_Nao_Regulados"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(88, 142)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(163, 13)
        Me.Label52.TabIndex = 229
        Me.Label52.Tag = "tag_Operacao_ANP_Nao_Regulados"
        Me.Label52.Text = "Operação I-SIMP não Regulados"
        '
        'btn_Operacao_ANP
        '
        Me.btn_Operacao_ANP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Operacao_ANP.Location = New System.Drawing.Point(357, 114)
        Me.btn_Operacao_ANP.Name = "btn_Operacao_ANP"
        Me.btn_Operacao_ANP.Size = New System.Drawing.Size(25, 23)
        Me.btn_Operacao_ANP.TabIndex = 5
        Me.btn_Operacao_ANP.Tag = "tag_Operacao_ANP"
        Me.btn_Operacao_ANP.Text = "..."
        Me.btn_Operacao_ANP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Operacao_ANP.UseVisualStyleBackColor = True
        '
        'txt_Operacao_ANP
        '
        Me.txt_Operacao_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Operacao_ANP.Location = New System.Drawing.Point(270, 115)
        Me.txt_Operacao_ANP.Name = "txt_Operacao_ANP"
        Me.txt_Operacao_ANP.Size = New System.Drawing.Size(86, 21)
        Me.txt_Operacao_ANP.TabIndex = 4
        Me.txt_Operacao_ANP.Tag = "tag_Operacao_ANP"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(109, 118)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(142, 13)
        Me.Label51.TabIndex = 226
        Me.Label51.Tag = "tag_Operacao_ANP"
        Me.Label51.Text = "Operação I-SIMP Regulados"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(212, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 161
        Me.Label8.Tag = "tag_ISIMP"
        Me.Label8.Text = "I-SIMP"
        '
        'cmb_ISIMP
        '
        Me.cmb_ISIMP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ISIMP.FormattingEnabled = True
        Me.cmb_ISIMP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ISIMP.Location = New System.Drawing.Point(270, 43)
        Me.cmb_ISIMP.Name = "cmb_ISIMP"
        Me.cmb_ISIMP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ISIMP.TabIndex = 1
        Me.cmb_ISIMP.Tag = "tag_ISIMP"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(210, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 159
        Me.Label9.Tag = "tag_Scanc"
        Me.Label9.Text = "SCANC"
        '
        'cmb_Scanc
        '
        Me.cmb_Scanc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Scanc.FormattingEnabled = True
        Me.cmb_Scanc.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Scanc.Location = New System.Drawing.Point(270, 19)
        Me.cmb_Scanc.Name = "cmb_Scanc"
        Me.cmb_Scanc.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Scanc.TabIndex = 0
        Me.cmb_Scanc.Tag = "tag_Scanc"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(132, 4)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(111, 13)
        Me.Label50.TabIndex = 152
        Me.Label50.Text = "Modalidade B.C. INSS"
        '
        'cmb_ModBCINSS
        '
        Me.cmb_ModBCINSS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ModBCINSS.FormattingEnabled = True
        Me.cmb_ModBCINSS.Items.AddRange(New Object() {"1 - Integral 100%", "2 - Presumida 50%", "3 - Presumida 40%", "4 - Presumida 20%", "5 - Presumida 15%", "6 - Presumida 35%"})
        Me.cmb_ModBCINSS.Location = New System.Drawing.Point(264, 0)
        Me.cmb_ModBCINSS.Name = "cmb_ModBCINSS"
        Me.cmb_ModBCINSS.Size = New System.Drawing.Size(360, 21)
        Me.cmb_ModBCINSS.TabIndex = 20
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(114, 4)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(129, 13)
        Me.Label41.TabIndex = 150
        Me.Label41.Tag = "tag_Extensao_Contabil_AVista"
        Me.Label41.Text = "Extensão Contábil a Vista"
        '
        'txt_Extensao_Contabil_AVista
        '
        Me.txt_Extensao_Contabil_AVista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Extensao_Contabil_AVista.Location = New System.Drawing.Point(264, 0)
        Me.txt_Extensao_Contabil_AVista.Name = "txt_Extensao_Contabil_AVista"
        Me.txt_Extensao_Contabil_AVista.Size = New System.Drawing.Size(60, 21)
        Me.txt_Extensao_Contabil_AVista.TabIndex = 6
        Me.txt_Extensao_Contabil_AVista.Tag = "tag_Extensao_Contabil_AVista"
        '
        'gb_STSaidas
        '
        Me.gb_STSaidas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_STSaidas.Controls.Add(Me.lbl_SitTributaria_COFINS_Saida)
        Me.gb_STSaidas.Controls.Add(Me.btn_SitTributaria_COFINS_Saida)
        Me.gb_STSaidas.Controls.Add(Me.Label160)
        Me.gb_STSaidas.Controls.Add(Me.txt_SitTributaria_COFINS_Saida)
        Me.gb_STSaidas.Controls.Add(Me.lbl_Tipo_Debito_PisCofins)
        Me.gb_STSaidas.Controls.Add(Me.btn_Tipo_Debito_PisCofins)
        Me.gb_STSaidas.Controls.Add(Me.txt_Tipo_Debito_PisCofins)
        Me.gb_STSaidas.Controls.Add(Me.Label63)
        Me.gb_STSaidas.Controls.Add(Me.lbl_SitTributaria_PIS_Saida)
        Me.gb_STSaidas.Controls.Add(Me.btn_SitTributaria_PIS_Saida)
        Me.gb_STSaidas.Controls.Add(Me.Label49)
        Me.gb_STSaidas.Controls.Add(Me.txt_SitTributaria_PIS_Saida)
        Me.gb_STSaidas.Controls.Add(Me.lbl_SitTributaria_IPI_Saida)
        Me.gb_STSaidas.Controls.Add(Me.btn_SitTributaria_IPI_Saida)
        Me.gb_STSaidas.Controls.Add(Me.Label45)
        Me.gb_STSaidas.Controls.Add(Me.txt_SitTributaria_IPI_Saida)
        Me.gb_STSaidas.Location = New System.Drawing.Point(12, 6)
        Me.gb_STSaidas.Name = "gb_STSaidas"
        Me.gb_STSaidas.Size = New System.Drawing.Size(1148, 119)
        Me.gb_STSaidas.TabIndex = 0
        Me.gb_STSaidas.TabStop = False
        Me.gb_STSaidas.Tag = "tag_Configuracoes_Saidas"
        Me.gb_STSaidas.Text = " Configurações para Saídas "
        '
        'lbl_SitTributaria_COFINS_Saida
        '
        Me.lbl_SitTributaria_COFINS_Saida.AutoSize = True
        Me.lbl_SitTributaria_COFINS_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SitTributaria_COFINS_Saida.Location = New System.Drawing.Point(358, 69)
        Me.lbl_SitTributaria_COFINS_Saida.Name = "lbl_SitTributaria_COFINS_Saida"
        Me.lbl_SitTributaria_COFINS_Saida.Size = New System.Drawing.Size(182, 13)
        Me.lbl_SitTributaria_COFINS_Saida.TabIndex = 259
        Me.lbl_SitTributaria_COFINS_Saida.Text = "SIT TRIBUTARIA COFINS SAIDA"
        '
        'btn_SitTributaria_COFINS_Saida
        '
        Me.btn_SitTributaria_COFINS_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SitTributaria_COFINS_Saida.Location = New System.Drawing.Point(331, 64)
        Me.btn_SitTributaria_COFINS_Saida.Name = "btn_SitTributaria_COFINS_Saida"
        Me.btn_SitTributaria_COFINS_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_SitTributaria_COFINS_Saida.TabIndex = 257
        Me.btn_SitTributaria_COFINS_Saida.Text = "..."
        Me.btn_SitTributaria_COFINS_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SitTributaria_COFINS_Saida.UseVisualStyleBackColor = True
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label160.Location = New System.Drawing.Point(179, 70)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(71, 13)
        Me.Label160.TabIndex = 258
        Me.Label160.Text = "CST COFINS"
        '
        'txt_SitTributaria_COFINS_Saida
        '
        Me.txt_SitTributaria_COFINS_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SitTributaria_COFINS_Saida.Location = New System.Drawing.Point(270, 65)
        Me.txt_SitTributaria_COFINS_Saida.Name = "txt_SitTributaria_COFINS_Saida"
        Me.txt_SitTributaria_COFINS_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_SitTributaria_COFINS_Saida.TabIndex = 256
        Me.txt_SitTributaria_COFINS_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Tipo_Debito_PisCofins
        '
        Me.lbl_Tipo_Debito_PisCofins.AutoSize = True
        Me.lbl_Tipo_Debito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Debito_PisCofins.Location = New System.Drawing.Point(358, 93)
        Me.lbl_Tipo_Debito_PisCofins.Name = "lbl_Tipo_Debito_PisCofins"
        Me.lbl_Tipo_Debito_PisCofins.Size = New System.Drawing.Size(143, 13)
        Me.lbl_Tipo_Debito_PisCofins.TabIndex = 255
        Me.lbl_Tipo_Debito_PisCofins.Text = "TIPO DEBITO PIS COFINS"
        '
        'btn_Tipo_Debito_PisCofins
        '
        Me.btn_Tipo_Debito_PisCofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Debito_PisCofins.Location = New System.Drawing.Point(331, 88)
        Me.btn_Tipo_Debito_PisCofins.Name = "btn_Tipo_Debito_PisCofins"
        Me.btn_Tipo_Debito_PisCofins.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Debito_PisCofins.TabIndex = 5
        Me.btn_Tipo_Debito_PisCofins.Text = "..."
        Me.btn_Tipo_Debito_PisCofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Debito_PisCofins.UseVisualStyleBackColor = True
        '
        'txt_Tipo_Debito_PisCofins
        '
        Me.txt_Tipo_Debito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Debito_PisCofins.Location = New System.Drawing.Point(270, 89)
        Me.txt_Tipo_Debito_PisCofins.Name = "txt_Tipo_Debito_PisCofins"
        Me.txt_Tipo_Debito_PisCofins.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Debito_PisCofins.TabIndex = 4
        Me.txt_Tipo_Debito_PisCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SitTributaria_PIS_Saida
        '
        Me.lbl_SitTributaria_PIS_Saida.AutoSize = True
        Me.lbl_SitTributaria_PIS_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SitTributaria_PIS_Saida.Location = New System.Drawing.Point(358, 45)
        Me.lbl_SitTributaria_PIS_Saida.Name = "lbl_SitTributaria_PIS_Saida"
        Me.lbl_SitTributaria_PIS_Saida.Size = New System.Drawing.Size(204, 13)
        Me.lbl_SitTributaria_PIS_Saida.TabIndex = 149
        Me.lbl_SitTributaria_PIS_Saida.Text = "SIT TRIBUTARIA PIS COFINS SAIDA"
        '
        'btn_SitTributaria_PIS_Saida
        '
        Me.btn_SitTributaria_PIS_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SitTributaria_PIS_Saida.Location = New System.Drawing.Point(331, 40)
        Me.btn_SitTributaria_PIS_Saida.Name = "btn_SitTributaria_PIS_Saida"
        Me.btn_SitTributaria_PIS_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_SitTributaria_PIS_Saida.TabIndex = 3
        Me.btn_SitTributaria_PIS_Saida.Text = "..."
        Me.btn_SitTributaria_PIS_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SitTributaria_PIS_Saida.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(199, 46)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(50, 13)
        Me.Label49.TabIndex = 148
        Me.Label49.Text = "CST PIS"
        '
        'txt_SitTributaria_PIS_Saida
        '
        Me.txt_SitTributaria_PIS_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SitTributaria_PIS_Saida.Location = New System.Drawing.Point(270, 41)
        Me.txt_SitTributaria_PIS_Saida.Name = "txt_SitTributaria_PIS_Saida"
        Me.txt_SitTributaria_PIS_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_SitTributaria_PIS_Saida.TabIndex = 2
        Me.txt_SitTributaria_PIS_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SitTributaria_IPI_Saida
        '
        Me.lbl_SitTributaria_IPI_Saida.AutoSize = True
        Me.lbl_SitTributaria_IPI_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SitTributaria_IPI_Saida.Location = New System.Drawing.Point(358, 21)
        Me.lbl_SitTributaria_IPI_Saida.Name = "lbl_SitTributaria_IPI_Saida"
        Me.lbl_SitTributaria_IPI_Saida.Size = New System.Drawing.Size(159, 13)
        Me.lbl_SitTributaria_IPI_Saida.TabIndex = 141
        Me.lbl_SitTributaria_IPI_Saida.Text = "SIT TRIBUTARIA IPI SAIDA"
        '
        'btn_SitTributaria_IPI_Saida
        '
        Me.btn_SitTributaria_IPI_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SitTributaria_IPI_Saida.Location = New System.Drawing.Point(331, 16)
        Me.btn_SitTributaria_IPI_Saida.Name = "btn_SitTributaria_IPI_Saida"
        Me.btn_SitTributaria_IPI_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_SitTributaria_IPI_Saida.TabIndex = 1
        Me.btn_SitTributaria_IPI_Saida.Text = "..."
        Me.btn_SitTributaria_IPI_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SitTributaria_IPI_Saida.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(224, 21)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(24, 13)
        Me.Label45.TabIndex = 140
        Me.Label45.Text = "IPI"
        '
        'txt_SitTributaria_IPI_Saida
        '
        Me.txt_SitTributaria_IPI_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SitTributaria_IPI_Saida.Location = New System.Drawing.Point(270, 17)
        Me.txt_SitTributaria_IPI_Saida.Name = "txt_SitTributaria_IPI_Saida"
        Me.txt_SitTributaria_IPI_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_SitTributaria_IPI_Saida.TabIndex = 0
        Me.txt_SitTributaria_IPI_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_STEntradas
        '
        Me.gb_STEntradas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_STEntradas.Controls.Add(Me.lbl_SitTributaria_COFINS_Entrada)
        Me.gb_STEntradas.Controls.Add(Me.btn_SitTributaria_COFINS_Entrada)
        Me.gb_STEntradas.Controls.Add(Me.Label159)
        Me.gb_STEntradas.Controls.Add(Me.txt_SitTributaria_COFINS_Entrada)
        Me.gb_STEntradas.Controls.Add(Me.Label114)
        Me.gb_STEntradas.Controls.Add(Me.lbl_Tipo_Credito_PisCofins)
        Me.gb_STEntradas.Controls.Add(Me.btn_Tipo_Credito_PisCofins)
        Me.gb_STEntradas.Controls.Add(Me.txt_Tipo_Credito_PisCofins)
        Me.gb_STEntradas.Controls.Add(Me.Label64)
        Me.gb_STEntradas.Controls.Add(Me.cmb_Gerar_Retencao_Impostos_NF_Entrada)
        Me.gb_STEntradas.Controls.Add(Me.lbl_SitTributaria_PIS_Entrada)
        Me.gb_STEntradas.Controls.Add(Me.btn_SitTributaria_PIS_Entrada)
        Me.gb_STEntradas.Controls.Add(Me.Label47)
        Me.gb_STEntradas.Controls.Add(Me.txt_SitTributaria_PIS_Entrada)
        Me.gb_STEntradas.Controls.Add(Me.lbl_SitTributaria_IPI_Entrada)
        Me.gb_STEntradas.Controls.Add(Me.btn_SitTributaria_IPI_Entrada)
        Me.gb_STEntradas.Controls.Add(Me.Label43)
        Me.gb_STEntradas.Controls.Add(Me.txt_SitTributaria_IPI_Entrada)
        Me.gb_STEntradas.Location = New System.Drawing.Point(12, 3)
        Me.gb_STEntradas.Name = "gb_STEntradas"
        Me.gb_STEntradas.Size = New System.Drawing.Size(1148, 144)

    End Sub

End Class
