Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é requerido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()

        'Label103
        '
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(141, 13)
        Me.Label103.TabIndex = 349
        Me.Label103.Tag = ""
        Me.Label103.Text = "% Despesa Alocada Markup"
        '
        'txt_Regra_Custo_Final
        '
        Me.txt_Regra_Custo_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Custo_Final.Location = New System.Drawing.Point(222, 65)
        Me.txt_Regra_Custo_Final.MaxLength = 150
        Me.txt_Regra_Custo_Final.Name = "txt_Regra_Custo_Final"
        Me.txt_Regra_Custo_Final.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Custo_Final.TabIndex = 2
        Me.txt_Regra_Custo_Final.Tag = ""
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(75, 45)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(128, 13)
        Me.Label104.TabIndex = 348
        Me.Label104.Tag = ""
        Me.Label104.Text = "% Custo Alocado Markup"
        '
        'btn_PesqRegra_Custo_Final
        '
        Me.btn_PesqRegra_Custo_Final.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PesqRegra_Custo_Final.Location = New System.Drawing.Point(846, 64)
        Me.btn_PesqRegra_Custo_Final.Name = "btn_PesqRegra_Custo_Final"
        Me.btn_PesqRegra_Custo_Final.Size = New System.Drawing.Size(25, 23)
        Me.btn_PesqRegra_Custo_Final.TabIndex = 3
        Me.btn_PesqRegra_Custo_Final.Tag = ""
        Me.btn_PesqRegra_Custo_Final.Text = "..."
        Me.btn_PesqRegra_Custo_Final.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PesqRegra_Custo_Final.UseVisualStyleBackColor = True
        '
        'txt_PrCusto_Alocado_Markup
        '
        Me.txt_PrCusto_Alocado_Markup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCusto_Alocado_Markup.Location = New System.Drawing.Point(222, 41)
        Me.txt_PrCusto_Alocado_Markup.Name = "txt_PrCusto_Alocado_Markup"
        Me.txt_PrCusto_Alocado_Markup.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCusto_Alocado_Markup.TabIndex = 1
        Me.txt_PrCusto_Alocado_Markup.Tag = ""
        Me.txt_PrCusto_Alocado_Markup.Text = "0,00"
        Me.txt_PrCusto_Alocado_Markup.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.Location = New System.Drawing.Point(12, 69)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(191, 13)
        Me.Label102.TabIndex = 345
        Me.Label102.Tag = ""
        Me.Label102.Text = "Regra Atualização Custo Final Produto"
        '
        'pnl_Dacon
        '
        Me.pnl_Dacon.Controls.Add(Me.gb_Dacon)
        Me.pnl_Dacon.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Dacon.Location = New System.Drawing.Point(0, 2790)
        Me.pnl_Dacon.Name = "pnl_Dacon"
        Me.pnl_Dacon.Size = New System.Drawing.Size(1044, 388)
        Me.pnl_Dacon.TabIndex = 483
        Me.pnl_Dacon.Tag = "tag_Informacao_Dacon"
        '
        'pnlRetencaoPisCofins
        '
        Me.pnlRetencaoPisCofins.Controls.Add(Me.txtPercentualRetencaoCofins)
        Me.pnlRetencaoPisCofins.Controls.Add(Me.Label134)
        Me.pnlRetencaoPisCofins.Controls.Add(Me.txtPercentualRetencaoPis)
        Me.pnlRetencaoPisCofins.Controls.Add(Me.Label133)
        Me.pnlRetencaoPisCofins.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRetencaoPisCofins.Location = New System.Drawing.Point(0, 2738)
        Me.pnlRetencaoPisCofins.Name = "pnlRetencaoPisCofins"
        Me.pnlRetencaoPisCofins.Size = New System.Drawing.Size(1044, 52)
        Me.pnlRetencaoPisCofins.TabIndex = 512
        Me.pnlRetencaoPisCofins.Tag = ""
        Me.pnlRetencaoPisCofins.Visible = False
        '
        'txtPercentualRetencaoCofins
        '
        Me.txtPercentualRetencaoCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualRetencaoCofins.Location = New System.Drawing.Point(234, 28)
        Me.txtPercentualRetencaoCofins.Name = "txtPercentualRetencaoCofins"
        Me.txtPercentualRetencaoCofins.Size = New System.Drawing.Size(85, 21)
        Me.txtPercentualRetencaoCofins.TabIndex = 68
        Me.txtPercentualRetencaoCofins.Tag = ""
        Me.txtPercentualRetencaoCofins.Text = "0,00"
        Me.txtPercentualRetencaoCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label134.Location = New System.Drawing.Point(117, 31)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(97, 13)
        Me.Label134.TabIndex = 164
        Me.Label134.Tag = "tag_prii"
        Me.Label134.Text = "% Retenção Cofins"
        '
        'txtPercentualRetencaoPis
        '
        Me.txtPercentualRetencaoPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualRetencaoPis.Location = New System.Drawing.Point(234, 4)
        Me.txtPercentualRetencaoPis.Name = "txtPercentualRetencaoPis"
        Me.txtPercentualRetencaoPis.Size = New System.Drawing.Size(85, 21)
        Me.txtPercentualRetencaoPis.TabIndex = 67
        Me.txtPercentualRetencaoPis.Tag = ""
        Me.txtPercentualRetencaoPis.Text = "0,00"
        Me.txtPercentualRetencaoPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label133.Location = New System.Drawing.Point(133, 12)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(82, 13)
        Me.Label133.TabIndex = 165
        Me.Label133.Tag = "tag_prii"
        Me.Label133.Text = "% Retenção Pis"
        '
        'pnlTemRetencaoPisCofins
        '
        Me.pnlTemRetencaoPisCofins.Controls.Add(Me.cmb_RetemPisCofins)
        Me.pnlTemRetencaoPisCofins.Controls.Add(Me.Label135)
        Me.pnlTemRetencaoPisCofins.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTemRetencaoPisCofins.Location = New System.Drawing.Point(0, 2714)
        Me.pnlTemRetencaoPisCofins.Name = "pnlTemRetencaoPisCofins"
        Me.pnlTemRetencaoPisCofins.Size = New System.Drawing.Size(1044, 24)
        Me.pnlTemRetencaoPisCofins.TabIndex = 511
        Me.pnlTemRetencaoPisCofins.Tag = "tag_SitTributariaECF"
        '
        'cmb_RetemPisCofins
        '
        Me.cmb_RetemPisCofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_RetemPisCofins.FormattingEnabled = True
        Me.cmb_RetemPisCofins.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_RetemPisCofins.Location = New System.Drawing.Point(234, 3)
        Me.cmb_RetemPisCofins.Name = "cmb_RetemPisCofins"
        Me.cmb_RetemPisCofins.Size = New System.Drawing.Size(60, 21)
        Me.cmb_RetemPisCofins.TabIndex = 66
        Me.cmb_RetemPisCofins.Tag = ""
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Location = New System.Drawing.Point(118, 8)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(94, 13)
        Me.Label135.TabIndex = 169
        Me.Label135.Tag = "tag_RetemPisCofin"
        Me.Label135.Text = "Retem Pis / Cofins"
        '
        'PanelCalibre
        '
        Me.PanelCalibre.Controls.Add(Me.btnCalibre)
        Me.PanelCalibre.Controls.Add(Me.txtCalibre)
        Me.PanelCalibre.Controls.Add(Me.Label132)
        Me.PanelCalibre.Controls.Add(Me.lblDescricaoCalibre)
        Me.PanelCalibre.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCalibre.Location = New System.Drawing.Point(0, 2690)
        Me.PanelCalibre.Name = "PanelCalibre"
        Me.PanelCalibre.Size = New System.Drawing.Size(1044, 24)
        Me.PanelCalibre.TabIndex = 510
        Me.PanelCalibre.Tag = "tag_Tipo_utilizacao"
        Me.PanelCalibre.Visible = False
        '
        'btnCalibre
        '
        Me.btnCalibre.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalibre.Location = New System.Drawing.Point(294, 2)
        Me.btnCalibre.Name = "btnCalibre"
        Me.btnCalibre.Size = New System.Drawing.Size(25, 23)
        Me.btnCalibre.TabIndex = 66
        Me.btnCalibre.Tag = ""
        Me.btnCalibre.Text = "..."
        Me.btnCalibre.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCalibre.UseVisualStyleBackColor = True
        '
        'txtCalibre
        '
        Me.txtCalibre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCalibre.Location = New System.Drawing.Point(234, 3)
        Me.txtCalibre.MaxLength = 9
        Me.txtCalibre.Name = "txtCalibre"
        Me.txtCalibre.Size = New System.Drawing.Size(60, 21)
        Me.txtCalibre.TabIndex = 65
        Me.txtCalibre.Tag = ""
        Me.txtCalibre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label132.Location = New System.Drawing.Point(174, 8)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(40, 13)
        Me.Label132.TabIndex = 67
        Me.Label132.Tag = ""
        Me.Label132.Text = "Calibre"
        '
        'lblDescricaoCalibre
        '
        Me.lblDescricaoCalibre.AutoSize = True
        Me.lblDescricaoCalibre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricaoCalibre.Location = New System.Drawing.Point(321, 7)
        Me.lblDescricaoCalibre.Name = "lblDescricaoCalibre"
        Me.lblDescricaoCalibre.Size = New System.Drawing.Size(54, 13)
        Me.lblDescricaoCalibre.TabIndex = 68
        Me.lblDescricaoCalibre.Tag = ""
        Me.lblDescricaoCalibre.Text = "CALIBRE"
        '
        'PanelArmamentos
        '
        Me.PanelArmamentos.Controls.Add(Me.cmbControleArmamentos)
        Me.PanelArmamentos.Controls.Add(Me.Label16)
        Me.PanelArmamentos.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelArmamentos.Location = New System.Drawing.Point(0, 2666)
        Me.PanelArmamentos.Name = "PanelArmamentos"
        Me.PanelArmamentos.Size = New System.Drawing.Size(1044, 24)
        Me.PanelArmamentos.TabIndex = 509
        Me.PanelArmamentos.Tag = "tag_Tipo_utilizacao"
        '
        'cmbControleArmamentos
        '
        Me.cmbControleArmamentos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControleArmamentos.FormattingEnabled = True
        Me.cmbControleArmamentos.Items.AddRange(New Object() {"0 - Não", "1 - Arma", "2 - Munição"})
        Me.cmbControleArmamentos.Location = New System.Drawing.Point(234, 3)
        Me.cmbControleArmamentos.Name = "cmbControleArmamentos"
        Me.cmbControleArmamentos.Size = New System.Drawing.Size(168, 21)
        Me.cmbControleArmamentos.TabIndex = 97
        Me.cmbControleArmamentos.Tag = "tag_Tipo_utilizacao"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(86, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(126, 13)
        Me.Label16.TabIndex = 313
        Me.Label16.Tag = ""
        Me.Label16.Text = "Controle de Armamentos"
        '
        'Panel93
        '
        Me.Panel93.Controls.Add(Me.Label116)
        Me.Panel93.Controls.Add(Me.txtValorMpcAnvisa)
        Me.Panel93.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel93.Location = New System.Drawing.Point(0, 2642)
        Me.Panel93.Name = "Panel93"
        Me.Panel93.Size = New System.Drawing.Size(1044, 24)
        Me.Panel93.TabIndex = 510
        Me.Panel93.Tag = "tag_Valor_Mpc_Anvisa"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label116.Location = New System.Drawing.Point(45, 7)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(167, 13)
        Me.Label116.TabIndex = 317
        Me.Label116.Tag = "tag_Valor_Mpc_Anvisa"
        Me.Label116.Text = "Preço Máximo Consumidor Anvisa"
        '
        'txtValorMpcAnvisa
        '
        Me.txtValorMpcAnvisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorMpcAnvisa.Location = New System.Drawing.Point(234, 3)
        Me.txtValorMpcAnvisa.Name = "txtValorMpcAnvisa"
        Me.txtValorMpcAnvisa.Size = New System.Drawing.Size(86, 21)
        Me.txtValorMpcAnvisa.TabIndex = 316
        Me.txtValorMpcAnvisa.Tag = "tag_Valor_Mpc_Anvisa"
        Me.txtValorMpcAnvisa.Text = "0,00"
        Me.txtValorMpcAnvisa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel94
        '
        Me.Panel94.Controls.Add(Me.txtCodigoAnvisa)
        Me.Panel94.Controls.Add(Me.Label130)
        Me.Panel94.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel94.Location = New System.Drawing.Point(0, 2618)
        Me.Panel94.Name = "Panel94"
        Me.Panel94.Size = New System.Drawing.Size(1044, 24)
        Me.Panel94.TabIndex = 511
        Me.Panel94.Tag = "tag_Codigo_Anvisa"
        '
        'txtCodigoAnvisa
        '
        Me.txtCodigoAnvisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoAnvisa.Location = New System.Drawing.Point(234, 3)
        Me.txtCodigoAnvisa.MaxLength = 13
        Me.txtCodigoAnvisa.Name = "txtCodigoAnvisa"
        Me.txtCodigoAnvisa.Size = New System.Drawing.Size(135, 21)
        Me.txtCodigoAnvisa.TabIndex = 318
        Me.txtCodigoAnvisa.Tag = "tag_Codigo_Anvisa"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label130.Location = New System.Drawing.Point(122, 7)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(90, 13)
        Me.Label130.TabIndex = 319
        Me.Label130.Tag = "tag_Codigo_Anvisa"
        Me.Label130.Text = "Código de Anvisa"
        '
        'pnlRastreabilidade
        '
        Me.pnlRastreabilidade.Controls.Add(Me.txtCodigoAgregacao)
        Me.pnlRastreabilidade.Controls.Add(Me.Label69)
        Me.pnlRastreabilidade.Controls.Add(Me.cmbAtivarRastreabilidade)
        Me.pnlRastreabilidade.Controls.Add(Me.Label62)
        Me.pnlRastreabilidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRastreabilidade.Location = New System.Drawing.Point(0, 2570)
        Me.pnlRastreabilidade.Name = "pnlRastreabilidade"
        Me.pnlRastreabilidade.Size = New System.Drawing.Size(1044, 48)
        Me.pnlRastreabilidade.TabIndex = 501
        Me.pnlRastreabilidade.Tag = "tag_Rastreabilidade"
        '
        'txtCodigoAgregacao
        '
        Me.txtCodigoAgregacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoAgregacao.Location = New System.Drawing.Point(234, 27)
        Me.txtCodigoAgregacao.MaxLength = 20
        Me.txtCodigoAgregacao.Name = "txtCodigoAgregacao"
        Me.txtCodigoAgregacao.Size = New System.Drawing.Size(135, 21)
        Me.txtCodigoAgregacao.TabIndex = 314
        Me.txtCodigoAgregacao.Tag = "tag_Rastreabilidade"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(102, 31)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(110, 13)
        Me.Label69.TabIndex = 315
        Me.Label69.Tag = "tag_Rastreabilidade"
        Me.Label69.Text = "Código de Agregação"
        '
        'cmbAtivarRastreabilidade
        '
        Me.cmbAtivarRastreabilidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAtivarRastreabilidade.FormattingEnabled = True
        Me.cmbAtivarRastreabilidade.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbAtivarRastreabilidade.Location = New System.Drawing.Point(234, 3)
        Me.cmbAtivarRastreabilidade.Name = "cmbAtivarRastreabilidade"
        Me.cmbAtivarRastreabilidade.Size = New System.Drawing.Size(60, 21)
        Me.cmbAtivarRastreabilidade.TabIndex = 97
        Me.cmbAtivarRastreabilidade.Tag = "tag_Rastreabilidade"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(99, 7)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(113, 13)
        Me.Label62.TabIndex = 313
        Me.Label62.Tag = "tag_Rastreabilidade"
        Me.Label62.Text = "Ativar Rastreabilidade"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.cmb_Tipo_Utilizacao)
        Me.Panel26.Controls.Add(Me.Label120)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 2546)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1044, 24)
        Me.Panel26.TabIndex = 483
        Me.Panel26.Tag = "tag_Tipo_utilizacao"
        '
        'cmb_Tipo_Utilizacao
        '
        Me.cmb_Tipo_Utilizacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Utilizacao.FormattingEnabled = True
        Me.cmb_Tipo_Utilizacao.Items.AddRange(New Object() {"0 - Nenhum", "1 - Telefonia", "2 - Comunicação de dados", "3 - TV por Assinatura", "4 - Provimento de acesso à Internet", "5 - Multimídia", "6 - Outros"})
        Me.cmb_Tipo_Utilizacao.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Tipo_Utilizacao.Name = "cmb_Tipo_Utilizacao"
        Me.cmb_Tipo_Utilizacao.Size = New System.Drawing.Size(168, 21)
        Me.cmb_Tipo_Utilizacao.TabIndex = 97
        Me.cmb_Tipo_Utilizacao.Tag = "tag_Tipo_utilizacao"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(124, 6)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(90, 13)
        Me.Label120.TabIndex = 313
        Me.Label120.Tag = "tag_Tipo_utilizacao"
        Me.Label120.Text = "Tipo de Utilização"
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.cmb_Tipo_Assinatura)
        Me.Panel25.Controls.Add(Me.Label117)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 2522)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(1044, 24)
        Me.Panel25.TabIndex = 482
        Me.Panel25.Tag = "tag_Tipo_assinatura"
        '
        'cmb_Tipo_Assinatura
        '
        Me.cmb_Tipo_Assinatura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Assinatura.FormattingEnabled = True
        Me.cmb_Tipo_Assinatura.Items.AddRange(New Object() {"0 - Nenhum", "1 - Comercial/Industrial", "2 - Poder Público", "3 - Residencial/Pessoa física", "4 - Público", "5 - Semi-Público", "6 - Outros"})
        Me.cmb_Tipo_Assinatura.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Tipo_Assinatura.Name = "cmb_Tipo_Assinatura"
        Me.cmb_Tipo_Assinatura.Size = New System.Drawing.Size(168, 21)
        Me.cmb_Tipo_Assinatura.TabIndex = 97
        Me.cmb_Tipo_Assinatura.Tag = "tag_Tipo_assinatura"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(118, 6)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(96, 13)
        Me.Label117.TabIndex = 313
        Me.Label117.Tag = "tag_Tipo_assinatura"
        Me.Label117.Text = "Tipo de Assinatura"
        '
        'Panel88
        '
        Me.Panel88.Controls.Add(Me.cmb_Exibir_Relatorio_Inventario)
        Me.Panel88.Controls.Add(Me.Label112)
        Me.Panel88.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel88.Location = New System.Drawing.Point(0, 2498)
        Me.Panel88.Name = "Panel88"
        Me.Panel88.Size = New System.Drawing.Size(1044, 24)
        Me.Panel88.TabIndex = 481
        Me.Panel88.Tag = "tag_Integracao_web"
        '
        'cmb_Exibir_Relatorio_Inventario
        '
        Me.cmb_Exibir_Relatorio_Inventario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Relatorio_Inventario.FormattingEnabled = True
        Me.cmb_Exibir_Relatorio_Inventario.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Relatorio_Inventario.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Exibir_Relatorio_Inventario.Name = "cmb_Exibir_Relatorio_Inventario"
        Me.cmb_Exibir_Relatorio_Inventario.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Relatorio_Inventario.TabIndex = 97
        Me.cmb_Exibir_Relatorio_Inventario.Tag = "tag_Exibir_Relatorio_Inventario"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(67, 6)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(147, 13)
        Me.Label112.TabIndex = 313
        Me.Label112.Tag = "tag_Exibir_Relatorio_Inventario"
        Me.Label112.Text = "Exibir Relatório de Inventário"
        '
        'pnl_Entidade_Indicador_Propriedade
        '
        Me.pnl_Entidade_Indicador_Propriedade.Controls.Add(Me.txt_Entidade_Indicador_Propriedade)
        Me.pnl_Entidade_Indicador_Propriedade.Controls.Add(Me.lbl_Entidade_Indicador_Propriedade)
        Me.pnl_Entidade_Indicador_Propriedade.Controls.Add(Me.btn_Entidade_Indicador_Propriedade)
        Me.pnl_Entidade_Indicador_Propriedade.Controls.Add(Me.Label13)
        Me.pnl_Entidade_Indicador_Propriedade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidade_Indicador_Propriedade.Location = New System.Drawing.Point(0, 2474)
        Me.pnl_Entidade_Indicador_Propriedade.Name = "pnl_Entidade_Indicador_Propriedade"
        Me.pnl_Entidade_Indicador_Propriedade.Size = New System.Drawing.Size(1044, 24)
        Me.pnl_Entidade_Indicador_Propriedade.TabIndex = 479
        Me.pnl_Entidade_Indicador_Propriedade.Tag = "tag_fornecedor_principal"
        '
        'txt_Entidade_Indicador_Propriedade
        '
        Me.txt_Entidade_Indicador_Propriedade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade_Indicador_Propriedade.Location = New System.Drawing.Point(234, 3)
        Me.txt_Entidade_Indicador_Propriedade.Name = "txt_Entidade_Indicador_Propriedade"
        Me.txt_Entidade_Indicador_Propriedade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade_Indicador_Propriedade.TabIndex = 56
        Me.txt_Entidade_Indicador_Propriedade.Tag = "tag_Entidade_IndicadorPropriedade"
        Me.txt_Entidade_Indicador_Propriedade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade_Indicador_Propriedade
        '
        Me.lbl_Entidade_Indicador_Propriedade.AutoSize = True
        Me.lbl_Entidade_Indicador_Propriedade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade_Indicador_Propriedade.Location = New System.Drawing.Point(321, 7)
        Me.lbl_Entidade_Indicador_Propriedade.Name = "lbl_Entidade_Indicador_Propriedade"
        Me.lbl_Entidade_Indicador_Propriedade.Size = New System.Drawing.Size(144, 13)
        Me.lbl_Entidade_Indicador_Propriedade.TabIndex = 282
        Me.lbl_Entidade_Indicador_Propriedade.Tag = "tag_Entidade_IndicadorPropriedade"
        Me.lbl_Entidade_Indicador_Propriedade.Text = "ENTIDADE PROPRIEDADE"
        '
        'btn_Entidade_Indicador_Propriedade
        '
        Me.btn_Entidade_Indicador_Propriedade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade_Indicador_Propriedade.Location = New System.Drawing.Point(294, 2)
        Me.btn_Entidade_Indicador_Propriedade.Name = "btn_Entidade_Indicador_Propriedade"
        Me.btn_Entidade_Indicador_Propriedade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade_Indicador_Propriedade.TabIndex = 57
        Me.btn_Entidade_Indicador_Propriedade.TabStop = False
        Me.btn_Entidade_Indicador_Propriedade.Tag = "tag_Entidade_IndicadorPropriedade"
        Me.btn_Entidade_Indicador_Propriedade.Text = "..."
        Me.btn_Entidade_Indicador_Propriedade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade_Indicador_Propriedade.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(57, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(158, 13)
        Me.Label13.TabIndex = 281
        Me.Label13.Tag = "tag_Entidade_IndicadorPropriedade"
        Me.Label13.Text = "Entidade Indicador Propriedade"
        '
        'Panel78
        '
        Me.Panel78.Controls.Add(Me.cmb_IndPropriedade)
        Me.Panel78.Controls.Add(Me.Label101)
        Me.Panel78.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel78.Location = New System.Drawing.Point(0, 2450)
        Me.Panel78.Name = "Panel78"
        Me.Panel78.Size = New System.Drawing.Size(1044, 24)
        Me.Panel78.TabIndex = 477
        Me.Panel78.Tag = "tag_IndPropriedade"
        '
        'cmb_IndPropriedade
        '
        Me.cmb_IndPropriedade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IndPropriedade.FormattingEnabled = True
        Me.cmb_IndPropriedade.Items.AddRange(New Object() {"0- Item de propriedade do informante e em seu poder", "1- Item de propriedade do informante em posse de terceiros", "2- Item de propriedade de terceiros em posse do informante"})
        Me.cmb_IndPropriedade.Location = New System.Drawing.Point(234, 3)
        Me.cmb_IndPropriedade.Name = "cmb_IndPropriedade"
        Me.cmb_IndPropriedade.Size = New System.Drawing.Size(402, 21)
        Me.cmb_IndPropriedade.TabIndex = 99
        Me.cmb_IndPropriedade.Tag = "tag_IndPropriedade"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(27, 7)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(188, 13)
        Me.Label101.TabIndex = 342
        Me.Label101.Tag = "tag_IndPropriedade"
        Me.Label101.Text = "Indicador de Propriedade - Registro H"
        '
        'Panel77
        '
        Me.Panel77.Controls.Add(Me.cmb_Estado_Produto)
        Me.Panel77.Controls.Add(Me.Label98)
        Me.Panel77.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel77.Location = New System.Drawing.Point(0, 2426)
        Me.Panel77.Name = "Panel77"
        Me.Panel77.Size = New System.Drawing.Size(1044, 24)
        Me.Panel77.TabIndex = 475
        Me.Panel77.Tag = "tag_Estado_Produto"
        '
        'cmb_Estado_Produto
        '
        Me.cmb_Estado_Produto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Estado_Produto.FormattingEnabled = True
        Me.cmb_Estado_Produto.Items.AddRange(New Object() {"", "Novo", "Usado"})
        Me.cmb_Estado_Produto.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Estado_Produto.Name = "cmb_Estado_Produto"
        Me.cmb_Estado_Produto.Size = New System.Drawing.Size(136, 21)
        Me.cmb_Estado_Produto.TabIndex = 98
        Me.cmb_Estado_Produto.Tag = "tag_Estado_Produto"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(119, 7)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(96, 13)
        Me.Label98.TabIndex = 334
        Me.Label98.Tag = "tag_Estado_Produto"
        Me.Label98.Text = "Estado do Produto"
        '
        'Panel76
        '
        Me.Panel76.Controls.Add(Me.cmb_Integracao_web)
        Me.Panel76.Controls.Add(Me.Label86)
        Me.Panel76.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel76.Location = New System.Drawing.Point(0, 2402)
        Me.Panel76.Name = "Panel76"
        Me.Panel76.Size = New System.Drawing.Size(1044, 24)
        Me.Panel76.TabIndex = 473
        Me.Panel76.Tag = "tag_Integracao_web"
        '
        'Panel75
        '
        Me.Panel75.Controls.Add(Me.txt_Tamanho)
        Me.Panel75.Controls.Add(Me.Label106)
        Me.Panel75.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel75.Location = New System.Drawing.Point(0, 2378)
        Me.Panel75.Name = "Panel75"
        Me.Panel75.Size = New System.Drawing.Size(1044, 24)
        Me.Panel75.TabIndex = 471
        Me.Panel75.Tag = "tag_Tamanho"
        '
        'txt_Tamanho
        '
        Me.txt_Tamanho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tamanho.Location = New System.Drawing.Point(234, 3)
        Me.txt_Tamanho.MaxLength = 50
        Me.txt_Tamanho.Name = "txt_Tamanho"
        Me.txt_Tamanho.Size = New System.Drawing.Size(136, 21)
        Me.txt_Tamanho.TabIndex = 96
        Me.txt_Tamanho.Tag = "tag_Tamanho"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.Location = New System.Drawing.Point(164, 7)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(51, 13)
        Me.Label106.TabIndex = 347
        Me.Label106.Tag = "tag_Tamanho"
        Me.Label106.Text = "Tamanho"
        '
        'Panel74
        '
        Me.Panel74.Controls.Add(Me.txt_Cor)
        Me.Panel74.Controls.Add(Me.Label105)
        Me.Panel74.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel74.Location = New System.Drawing.Point(0, 2354)
        Me.Panel74.Name = "Panel74"
        Me.Panel74.Size = New System.Drawing.Size(1044, 24)
        Me.Panel74.TabIndex = 469
        Me.Panel74.Tag = "tag_Cor"
        '
        'txt_Cor
        '
        Me.txt_Cor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cor.Location = New System.Drawing.Point(234, 3)
        Me.txt_Cor.MaxLength = 50
        Me.txt_Cor.Name = "txt_Cor"
        Me.txt_Cor.Size = New System.Drawing.Size(136, 21)
        Me.txt_Cor.TabIndex = 95
        Me.txt_Cor.Tag = "tag_Cor"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.Location = New System.Drawing.Point(191, 7)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(24, 13)
        Me.Label105.TabIndex = 345
        Me.Label105.Tag = "tag_Cor"
        Me.Label105.Text = "Cor"
        '
        'Panel73
        '
        Me.Panel73.Controls.Add(Me.txtNFEntrada)
        Me.Panel73.Controls.Add(Me.Label126)
        Me.Panel73.Controls.Add(Me.txt_DtUltima_Compra)
        Me.Panel73.Controls.Add(Me.Label95)
        Me.Panel73.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel73.Location = New System.Drawing.Point(0, 2330)
        Me.Panel73.Name = "Panel73"
        Me.Panel73.Size = New System.Drawing.Size(1044, 24)
        Me.Panel73.TabIndex = 467
        Me.Panel73.Tag = "tag_DtUltima_Compra"
        '
        'txtNFEntrada
        '
        Me.txtNFEntrada.AutoSize = True
        Me.txtNFEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNFEntrada.Location = New System.Drawing.Point(423, 6)
        Me.txtNFEntrada.Name = "txtNFEntrada"
        Me.txtNFEntrada.Size = New System.Drawing.Size(109, 13)
        Me.txtNFEntrada.TabIndex = 333
        Me.txtNFEntrada.Text = "NOTA DE ENTRADA"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label126.Location = New System.Drawing.Point(328, 6)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(95, 13)
        Me.Label126.TabIndex = 332
        Me.Label126.Text = "DOCUMENTO Nº:"
        '
        'txt_DtUltima_Compra
        '
        Me.txt_DtUltima_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtUltima_Compra.Location = New System.Drawing.Point(234, 3)
        Me.txt_DtUltima_Compra.Name = "txt_DtUltima_Compra"
        Me.txt_DtUltima_Compra.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtUltima_Compra.TabIndex = 94
        Me.txt_DtUltima_Compra.Tag = "tag_DtUltima_Compra"
        Me.txt_DtUltima_Compra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.Location = New System.Drawing.Point(113, 7)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(102, 13)
        Me.Label95.TabIndex = 332
        Me.Label95.Tag = "tag_DtUltima_Compra"
        Me.Label95.Text = "Data Última Compra"
        '
        'Panel72
        '
        Me.Panel72.Controls.Add(Me.txtNFVenda)
        Me.Panel72.Controls.Add(Me.Label125)
        Me.Panel72.Controls.Add(Me.txt_DtUltima_Venda)
        Me.Panel72.Controls.Add(Me.Label94)
        Me.Panel72.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel72.Location = New System.Drawing.Point(0, 2306)
        Me.Panel72.Name = "Panel72"
        Me.Panel72.Size = New System.Drawing.Size(1044, 24)
        Me.Panel72.TabIndex = 465
        Me.Panel72.Tag = "tag_DtUltima_Venda"
        '
        'txtNFVenda
        '
        Me.txtNFVenda.AutoSize = True
        Me.txtNFVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNFVenda.Location = New System.Drawing.Point(423, 6)
        Me.txtNFVenda.Name = "txtNFVenda"
        Me.txtNFVenda.Size = New System.Drawing.Size(93, 13)
        Me.txtNFVenda.TabIndex = 332
        Me.txtNFVenda.Text = "NOTA DE VENDA"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label125.Location = New System.Drawing.Point(328, 6)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(95, 13)
        Me.Label125.TabIndex = 331
        Me.Label125.Text = "DOCUMENTO Nº:"
        '
        'txt_DtUltima_Venda
        '
        Me.txt_DtUltima_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtUltima_Venda.Location = New System.Drawing.Point(234, 3)
        Me.txt_DtUltima_Venda.Name = "txt_DtUltima_Venda"
        Me.txt_DtUltima_Venda.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtUltima_Venda.TabIndex = 93
        Me.txt_DtUltima_Venda.Tag = "tag_DtUltima_Venda"
        Me.txt_DtUltima_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.Location = New System.Drawing.Point(120, 7)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(95, 13)
        Me.Label94.TabIndex = 330
        Me.Label94.Tag = "tag_DtUltima_Venda"
        Me.Label94.Text = "Data Última Venda"
        '
        'Panel71
        '
        Me.Panel71.Controls.Add(Me.txt_NrReferencia)
        Me.Panel71.Controls.Add(Me.Label93)
        Me.Panel71.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel71.Location = New System.Drawing.Point(0, 2282)
        Me.Panel71.Name = "Panel71"
        Me.Panel71.Size = New System.Drawing.Size(1044, 24)
        Me.Panel71.TabIndex = 463
        Me.Panel71.Tag = "tag_NrReferencia"
        '
        'txt_NrReferencia
        '
        Me.txt_NrReferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrReferencia.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrReferencia.MaxLength = 20
        Me.txt_NrReferencia.Name = "txt_NrReferencia"
        Me.txt_NrReferencia.Size = New System.Drawing.Size(136, 21)
        Me.txt_NrReferencia.TabIndex = 92
        Me.txt_NrReferencia.Tag = "tag_NrReferencia"
        Me.txt_NrReferencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.Location = New System.Drawing.Point(105, 7)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(110, 13)
        Me.Label93.TabIndex = 329
        Me.Label93.Tag = "tag_NrReferencia"
        Me.Label93.Text = "Código de Referência"
        '
        'Panel70
        '
        Me.Panel70.Controls.Add(Me.txt_UFCertificado)
        Me.Panel70.Controls.Add(Me.Label47)
        Me.Panel70.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel70.Location = New System.Drawing.Point(0, 2258)
        Me.Panel70.Name = "Panel70"
        Me.Panel70.Size = New System.Drawing.Size(1044, 24)
        Me.Panel70.TabIndex = 461
        Me.Panel70.Tag = "tag_ufcertificado"
        '
        'Panel69
        '
        Me.Panel69.Controls.Add(Me.txt_NrCertificado)
        Me.Panel69.Controls.Add(Me.Label25)
        Me.Panel69.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel69.Location = New System.Drawing.Point(0, 2234)
        Me.Panel69.Name = "Panel69"
        Me.Panel69.Size = New System.Drawing.Size(1044, 24)
        Me.Panel69.TabIndex = 459
        Me.Panel69.Tag = "tag_nrcertificado"
        '
        'Panel68
        '
        Me.Panel68.Controls.Add(Me.txt_Filiais)
        Me.Panel68.Controls.Add(Me.Label74)
        Me.Panel68.Controls.Add(Me.Label75)
        Me.Panel68.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel68.Location = New System.Drawing.Point(0, 2210)
        Me.Panel68.Name = "Panel68"
        Me.Panel68.Size = New System.Drawing.Size(1044, 24)
        Me.Panel68.TabIndex = 457
        Me.Panel68.Tag = "tag_filiais"
        '
        'Panel67
        '
        Me.Panel67.Controls.Add(Me.txt_NrMetro_Quadrado_Minimo)
        Me.Panel67.Controls.Add(Me.Label90)
        Me.Panel67.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel67.Location = New System.Drawing.Point(0, 2186)
        Me.Panel67.Name = "Panel67"
        Me.Panel67.Size = New System.Drawing.Size(1044, 24)
        Me.Panel67.TabIndex = 455
        Me.Panel67.Tag = "tag_NrAltura_Minima"
        '
        'Panel66
        '
        Me.Panel66.Controls.Add(Me.txt_NrIndice_CalculoQtde_Peso)
        Me.Panel66.Controls.Add(Me.Label91)
        Me.Panel66.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel66.Location = New System.Drawing.Point(0, 2162)
        Me.Panel66.Name = "Panel66"
        Me.Panel66.Size = New System.Drawing.Size(1044, 24)
        Me.Panel66.TabIndex = 453
        Me.Panel66.Tag = "tag_NrIndice_CalculoQtde_Peso"
        '
        'txt_NrIndice_CalculoQtde_Peso
        '
        Me.txt_NrIndice_CalculoQtde_Peso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrIndice_CalculoQtde_Peso.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrIndice_CalculoQtde_Peso.Name = "txt_NrIndice_CalculoQtde_Peso"
        Me.txt_NrIndice_CalculoQtde_Peso.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrIndice_CalculoQtde_Peso.TabIndex = 87
        Me.txt_NrIndice_CalculoQtde_Peso.Tag = "tag_NrIndice_CalculoQtde_Peso"
        Me.txt_NrIndice_CalculoQtde_Peso.Text = "0,00"
        Me.txt_NrIndice_CalculoQtde_Peso.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.Location = New System.Drawing.Point(16, 7)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(199, 13)
        Me.Label91.TabIndex = 323
        Me.Label91.Tag = "tag_NrIndice_CalculoQtde_Peso"
        Me.Label91.Text = "Índice/Peso para Cálculo da Quantidade"
        '
        'Panel65
        '
        Me.Panel65.Controls.Add(Me.txt_NrAltura_Minima)
        Me.Panel65.Controls.Add(Me.Label88)
        Me.Panel65.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel65.Location = New System.Drawing.Point(0, 2138)
        Me.Panel65.Name = "Panel65"
        Me.Panel65.Size = New System.Drawing.Size(1044, 24)
        Me.Panel65.TabIndex = 451
        Me.Panel65.Tag = "tag_NrAltura_Minima"
        '
        'Panel64
        '
        Me.Panel64.Controls.Add(Me.txt_NrLargura_Minima)
        Me.Panel64.Controls.Add(Me.Label89)
        Me.Panel64.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel64.Location = New System.Drawing.Point(0, 2114)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Size = New System.Drawing.Size(1044, 24)
        Me.Panel64.TabIndex = 449
        Me.Panel64.Tag = "tag_NrLargura_Minima"
        '
        'Panel99
        '
        Me.Panel99.Controls.Add(Me.Label141)
        Me.Panel99.Controls.Add(Me.txt_NrEmbalagem_Venda)
        Me.Panel99.Controls.Add(Me.Label140)
        Me.Panel99.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel99.Location = New System.Drawing.Point(0, 2090)
        Me.Panel99.Name = "Panel99"
        Me.Panel99.Size = New System.Drawing.Size(1044, 24)
        Me.Panel99.TabIndex = 514
        Me.Panel99.Tag = "tag_NrEmbalagem_Venda"
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label141.Location = New System.Drawing.Point(328, 6)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(563, 13)
        Me.Label141.TabIndex = 319
        Me.Label141.Text = "[ Ao informar quantidade, somente será possível faturar quantidades múltiplas des" & _
    "ta quantidade ]"
        '
        'txt_NrEmbalagem_Venda
        '
        Me.txt_NrEmbalagem_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrEmbalagem_Venda.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrEmbalagem_Venda.Name = "txt_NrEmbalagem_Venda"
        Me.txt_NrEmbalagem_Venda.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrEmbalagem_Venda.TabIndex = 84
        Me.txt_NrEmbalagem_Venda.Tag = "tag_NrEmbalagem_Venda"
        Me.txt_NrEmbalagem_Venda.Text = "0,00"
        Me.txt_NrEmbalagem_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label140.Location = New System.Drawing.Point(61, 6)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(153, 13)
        Me.Label140.TabIndex = 318
        Me.Label140.Tag = "tag_NrEmbalagem_Venda"
        Me.Label140.Text = "Quantidade Embalagem Venda"
        '
        'Panel97
        '
        Me.Panel97.Controls.Add(Me.cmb_Calcular_Peso)
        Me.Panel97.Controls.Add(Me.Label138)
        Me.Panel97.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel97.Location = New System.Drawing.Point(0, 2066)
        Me.Panel97.Name = "Panel97"
        Me.Panel97.Size = New System.Drawing.Size(1044, 24)
        Me.Panel97.TabIndex = 513
        Me.Panel97.Tag = "tag_Calcular_Peso"
        '
        'cmb_Calcular_Peso
        '
        Me.cmb_Calcular_Peso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calcular_Peso.FormattingEnabled = True
        Me.cmb_Calcular_Peso.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Calcular_Peso.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Calcular_Peso.Name = "cmb_Calcular_Peso"
        Me.cmb_Calcular_Peso.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Calcular_Peso.TabIndex = 83
        Me.cmb_Calcular_Peso.Tag = "tag_Calcular_Peso"
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(144, 6)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(71, 13)
        Me.Label138.TabIndex = 315
        Me.Label138.Tag = "tag_Calcular_Peso"
        Me.Label138.Text = "Calcular Peso"
        '
        'Panel90
        '
        Me.Panel90.Controls.Add(Me.cmb_Calcular_MTLinear)
        Me.Panel90.Controls.Add(Me.Label114)
        Me.Panel90.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel90.Location = New System.Drawing.Point(0, 2042)
        Me.Panel90.Name = "Panel90"
        Me.Panel90.Size = New System.Drawing.Size(1044, 24)
        Me.Panel90.TabIndex = 447
        Me.Panel90.Tag = "tag_Calcular_MTQuadrado"
        '
        'cmb_Calcular_MTLinear
        '
        Me.cmb_Calcular_MTLinear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calcular_MTLinear.FormattingEnabled = True
        Me.cmb_Calcular_MTLinear.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Calcular_MTLinear.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Calcular_MTLinear.Name = "cmb_Calcular_MTLinear"
        Me.cmb_Calcular_MTLinear.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Calcular_MTLinear.TabIndex = 83
        Me.cmb_Calcular_MTLinear.Tag = "tag_Calcular_MTLinear"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(91, 7)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(124, 13)
        Me.Label114.TabIndex = 315
        Me.Label114.Tag = "tag_Calcular_MTLinear"
        Me.Label114.Text = "Calcular Metros Lineares"
        '
        'Panel63
        '
        Me.Panel63.Controls.Add(Me.cmb_Calcular_MTQuadrado)
        Me.Panel63.Controls.Add(Me.Label87)
        Me.Panel63.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel63.Location = New System.Drawing.Point(0, 2018)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(1044, 24)
        Me.Panel63.TabIndex = 445
        Me.Panel63.Tag = "tag_Calcular_MTQuadrado"
        '
        'Panel62
        '
        Me.Panel62.Controls.Add(Me.cmb_Calcular_MTCubico)
        Me.Panel62.Controls.Add(Me.Label85)
        Me.Panel62.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel62.Location = New System.Drawing.Point(0, 1994)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(1044, 24)
        Me.Panel62.TabIndex = 443
        Me.Panel62.Tag = "tag_Calcular_MTCubico"
        '
        'Panel61
        '
        Me.Panel61.Controls.Add(Me.cmb_SitTributariaECF)
        Me.Panel61.Controls.Add(Me.Label49)
        Me.Panel61.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel61.Location = New System.Drawing.Point(0, 1970)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(1044, 24)
        Me.Panel61.TabIndex = 441
        Me.Panel61.Tag = "tag_SitTributariaECF"
        '
        'Panel80
        '
        Me.Panel80.Controls.Add(Me.cmbOrigemMercadoriaTalroLix)
        Me.Panel80.Controls.Add(Me.Label127)
        Me.Panel80.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel80.Location = New System.Drawing.Point(0, 1946)
        Me.Panel80.Name = "Panel80"
        Me.Panel80.Size = New System.Drawing.Size(1044, 24)
        Me.Panel80.TabIndex = 507
        Me.Panel80.Tag = "tag_Origem"
        '
        'cmbOrigemMercadoriaTalroLix
        '
        Me.cmbOrigemMercadoriaTalroLix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrigemMercadoriaTalroLix.FormattingEnabled = True
        Me.cmbOrigemMercadoriaTalroLix.Items.AddRange(New Object() {"0 – Nacional", "1 – Estrangeira", "2 - Exportadas sem Saída do Território Nacional"})
        Me.cmbOrigemMercadoriaTalroLix.Location = New System.Drawing.Point(234, 3)
        Me.cmbOrigemMercadoriaTalroLix.Name = "cmbOrigemMercadoriaTalroLix"
        Me.cmbOrigemMercadoriaTalroLix.Size = New System.Drawing.Size(215, 21)
        Me.cmbOrigemMercadoriaTalroLix.TabIndex = 80
        Me.cmbOrigemMercadoriaTalroLix.Tag = "tag_Origem"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(60, 6)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(156, 13)
        Me.Label127.TabIndex = 129
        Me.Label127.Tag = "tag_Origem"
        Me.Label127.Text = "Origem Mercadoria TalroLix"
        '
        'Panel60
        '
        Me.Panel60.Controls.Add(Me.cmb_Origem)
        Me.Panel60.Controls.Add(Me.Label41)
        Me.Panel60.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel60.Location = New System.Drawing.Point(0, 1922)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(1044, 24)
        Me.Panel60.TabIndex = 439
        Me.Panel60.Tag = "tag_Origem"
        '
        'Panel59
        '
        Me.Panel59.Controls.Add(Me.cmb_Exibir_PDV)
        Me.Panel59.Controls.Add(Me.Label67)
        Me.Panel59.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel59.Location = New System.Drawing.Point(0, 1898)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(1044, 24)
        Me.Panel59.TabIndex = 437
        Me.Panel59.Tag = "tag_Exibir_PDV"
        '
        'Panel58
        '
        Me.Panel58.Controls.Add(Me.cmb_Controlado_Pauta)
        Me.Panel58.Controls.Add(Me.Label54)
        Me.Panel58.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel58.Location = New System.Drawing.Point(0, 1874)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(1044, 24)
        Me.Panel58.TabIndex = 435
        Me.Panel58.Tag = "tag_Controlado_Pauta"
        '
        'PanelPF
        '
        Me.PanelPF.Controls.Add(Me.cmb_Selecao_Classificacao)
        Me.PanelPF.Controls.Add(Me.Label128)
        Me.PanelPF.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelPF.Location = New System.Drawing.Point(0, 1850)
        Me.PanelPF.Name = "PanelPF"
        Me.PanelPF.Size = New System.Drawing.Size(1044, 24)
        Me.PanelPF.TabIndex = 508
        Me.PanelPF.Tag = "tag_tipo_embalagem"
        '
        'cmb_Selecao_Classificacao
        '
        Me.cmb_Selecao_Classificacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Selecao_Classificacao.FormattingEnabled = True
        Me.cmb_Selecao_Classificacao.Items.AddRange(New Object() {"Produtos controlados (PR)", "Resíduo Controlado (RS)"})
        Me.cmb_Selecao_Classificacao.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Selecao_Classificacao.Name = "cmb_Selecao_Classificacao"
        Me.cmb_Selecao_Classificacao.Size = New System.Drawing.Size(215, 21)
        Me.cmb_Selecao_Classificacao.TabIndex = 172
        Me.cmb_Selecao_Classificacao.Tag = "tag_Controlado"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label128.Location = New System.Drawing.Point(89, 6)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(123, 13)
        Me.Label128.TabIndex = 286
        Me.Label128.Tag = "tag_Selecao_Classificacao"
        Me.Label128.Text = "Seleção de Classificação"
        '
        'Panel100
        '
        Me.Panel100.Controls.Add(Me.cmbControladoExercito)
        Me.Panel100.Controls.Add(Me.Label143)
        Me.Panel100.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel100.Location = New System.Drawing.Point(0, 1826)
        Me.Panel100.Name = "Panel100"
        Me.Panel100.Size = New System.Drawing.Size(1044, 24)
        Me.Panel100.TabIndex = 434
        Me.Panel100.Tag = "tag_Controlado"
        '
        'cmbControladoExercito
        '
        Me.cmbControladoExercito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControladoExercito.FormattingEnabled = True
        Me.cmbControladoExercito.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbControladoExercito.Location = New System.Drawing.Point(234, 3)
        Me.cmbControladoExercito.Name = "cmbControladoExercito"
        Me.cmbControladoExercito.Size = New System.Drawing.Size(60, 21)
        Me.cmbControladoExercito.TabIndex = 77
        Me.cmbControladoExercito.Tag = "tag_Controlado"
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.Location = New System.Drawing.Point(72, 6)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(143, 13)
        Me.Label143.TabIndex = 171
        Me.Label143.Tag = "tag_Controlado"
        Me.Label143.Text = "Produto Controlado Exército"
        '
        'Panel57
        '
        Me.Panel57.Controls.Add(Me.cmb_Controlado)
        Me.Panel57.Controls.Add(Me.Label52)
        Me.Panel57.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel57.Location = New System.Drawing.Point(0, 1802)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(1044, 24)
        Me.Panel57.TabIndex = 433
        Me.Panel57.Tag = "tag_Controlado"
        '
        'Panel96
        '
        Me.Panel96.Controls.Add(Me.Label137)
        Me.Panel96.Controls.Add(Me.cmbGeraReceituarioAgronomico)
        Me.Panel96.Controls.Add(Me.txtGeraReceituarioAgronomico)
        Me.Panel96.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel96.Location = New System.Drawing.Point(0, 1778)
        Me.Panel96.Name = "Panel96"
        Me.Panel96.Size = New System.Drawing.Size(1044, 24)
        Me.Panel96.TabIndex = 432
        Me.Panel96.Tag = "tag_Agrotoxico"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label137.Location = New System.Drawing.Point(300, 6)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(999, 13)
        Me.Label137.TabIndex = 157
        Me.Label137.Text = "[ Configuração válida somente para o estado do Rio Grande do Sul com possibilidad" & _
    "e de parametrizar para NÃO gerar Receituário Agronômico quando o produto for agr" & _
    "otóxico ]"
        '
        'cmbGeraReceituarioAgronomico
        '
        Me.cmbGeraReceituarioAgronomico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGeraReceituarioAgronomico.FormattingEnabled = True
        Me.cmbGeraReceituarioAgronomico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGeraReceituarioAgronomico.Location = New System.Drawing.Point(234, 3)
        Me.cmbGeraReceituarioAgronomico.Name = "cmbGeraReceituarioAgronomico"
        Me.cmbGeraReceituarioAgronomico.Size = New System.Drawing.Size(60, 21)
        Me.cmbGeraReceituarioAgronomico.TabIndex = 76
        Me.cmbGeraReceituarioAgronomico.Tag = "tag_Agrotoxico"
        '
        'txtGeraReceituarioAgronomico
        '
        Me.txtGeraReceituarioAgronomico.AutoSize = True
        Me.txtGeraReceituarioAgronomico.Location = New System.Drawing.Point(70, 7)
        Me.txtGeraReceituarioAgronomico.Name = "txtGeraReceituarioAgronomico"
        Me.txtGeraReceituarioAgronomico.Size = New System.Drawing.Size(146, 13)
        Me.txtGeraReceituarioAgronomico.TabIndex = 156
        Me.txtGeraReceituarioAgronomico.Tag = "tag_Agrotoxico"
        Me.txtGeraReceituarioAgronomico.Text = "Gera Receituário Agronômico"
        '
        'Panel56
        '
        Me.Panel56.Controls.Add(Me.cmb_Agrotoxico)
        Me.Panel56.Controls.Add(Me.Label51)
        Me.Panel56.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel56.Location = New System.Drawing.Point(0, 1754)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(1044, 24)
        Me.Panel56.TabIndex = 431
        Me.Panel56.Tag = "tag_Agrotoxico"
    End Sub

End Class
