Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais))
        Me.Panel55.Controls.Add(Me.cmb_Incentivo_Fiscal)
        Me.Panel55.Controls.Add(Me.Label44)
        Me.Panel55.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel55.Location = New System.Drawing.Point(0, 1730)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(1044, 24)
        Me.Panel55.TabIndex = 429
        Me.Panel55.Tag = "tag_Incentivo_Fiscal"
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.cmb_IsentoPis)
        Me.Panel54.Controls.Add(Me.Label40)
        Me.Panel54.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel54.Location = New System.Drawing.Point(0, 1706)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(1044, 24)
        Me.Panel54.TabIndex = 427
        Me.Panel54.Tag = "tag_Isento_pis"
        '
        'Panel53
        '
        Me.Panel53.Controls.Add(Me.cmb_IsentoCofins)
        Me.Panel53.Controls.Add(Me.Label39)
        Me.Panel53.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel53.Location = New System.Drawing.Point(0, 1682)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(1044, 24)
        Me.Panel53.TabIndex = 425
        Me.Panel53.Tag = "tag_Isento_Cofins"
        '
        'pnlFundoCombatePobrezaST
        '
        Me.pnlFundoCombatePobrezaST.Controls.Add(Me.cmbFundoCombatePobrezaST)
        Me.pnlFundoCombatePobrezaST.Controls.Add(Me.lbFundoCombatePobrezaST)
        Me.pnlFundoCombatePobrezaST.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFundoCombatePobrezaST.Location = New System.Drawing.Point(0, 1658)
        Me.pnlFundoCombatePobrezaST.Name = "pnlFundoCombatePobrezaST"
        Me.pnlFundoCombatePobrezaST.Size = New System.Drawing.Size(1044, 24)
        Me.pnlFundoCombatePobrezaST.TabIndex = 504
        Me.pnlFundoCombatePobrezaST.Tag = "tag_Fundo_Combate_Pobreza"
        '
        'cmbFundoCombatePobrezaST
        '
        Me.cmbFundoCombatePobrezaST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFundoCombatePobrezaST.FormattingEnabled = True
        Me.cmbFundoCombatePobrezaST.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbFundoCombatePobrezaST.Location = New System.Drawing.Point(234, 3)
        Me.cmbFundoCombatePobrezaST.Name = "cmbFundoCombatePobrezaST"
        Me.cmbFundoCombatePobrezaST.Size = New System.Drawing.Size(60, 21)
        Me.cmbFundoCombatePobrezaST.TabIndex = 97
        Me.cmbFundoCombatePobrezaST.Tag = "tagFundoCombatePobrezaST"
        '
        'lbFundoCombatePobrezaST
        '
        Me.lbFundoCombatePobrezaST.AutoSize = True
        Me.lbFundoCombatePobrezaST.Location = New System.Drawing.Point(11, 6)
        Me.lbFundoCombatePobrezaST.Name = "lbFundoCombatePobrezaST"
        Me.lbFundoCombatePobrezaST.Size = New System.Drawing.Size(201, 13)
        Me.lbFundoCombatePobrezaST.TabIndex = 313
        Me.lbFundoCombatePobrezaST.Tag = "tagFundoCombatePobrezaST"
        Me.lbFundoCombatePobrezaST.Text = "Calcula Fundo de Combate à Pobreza ST"
        '
        'pnl_Fundo_Combate_Pobreza
        '
        Me.pnl_Fundo_Combate_Pobreza.Controls.Add(Me.cmb_Fundo_Combate_Pobreza)
        Me.pnl_Fundo_Combate_Pobreza.Controls.Add(Me.label_Fundo_Combate_Pobreza)
        Me.pnl_Fundo_Combate_Pobreza.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Fundo_Combate_Pobreza.Location = New System.Drawing.Point(0, 1634)
        Me.pnl_Fundo_Combate_Pobreza.Name = "pnl_Fundo_Combate_Pobreza"
        Me.pnl_Fundo_Combate_Pobreza.Size = New System.Drawing.Size(1044, 24)
        Me.pnl_Fundo_Combate_Pobreza.TabIndex = 500
        Me.pnl_Fundo_Combate_Pobreza.Tag = "tag_Fundo_Combate_Pobreza"
        '
        'cmb_Fundo_Combate_Pobreza
        '
        Me.cmb_Fundo_Combate_Pobreza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Fundo_Combate_Pobreza.FormattingEnabled = True
        Me.cmb_Fundo_Combate_Pobreza.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Fundo_Combate_Pobreza.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Fundo_Combate_Pobreza.Name = "cmb_Fundo_Combate_Pobreza"
        Me.cmb_Fundo_Combate_Pobreza.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Fundo_Combate_Pobreza.TabIndex = 97
        Me.cmb_Fundo_Combate_Pobreza.Tag = "tag_Fundo_Combate_Pobreza"
        '
        'label_Fundo_Combate_Pobreza
        '
        Me.label_Fundo_Combate_Pobreza.AutoSize = True
        Me.label_Fundo_Combate_Pobreza.Location = New System.Drawing.Point(28, 6)
        Me.label_Fundo_Combate_Pobreza.Name = "label_Fundo_Combate_Pobreza"
        Me.label_Fundo_Combate_Pobreza.Size = New System.Drawing.Size(186, 13)
        Me.label_Fundo_Combate_Pobreza.TabIndex = 313
        Me.label_Fundo_Combate_Pobreza.Tag = "tag_Fundo_Combate_Pobreza"
        Me.label_Fundo_Combate_Pobreza.Text = "Calcula Fundo de Combate à Pobreza"
        '
        'pnl_ControleEstoquePorNumeroSerie
        '
        Me.pnl_ControleEstoquePorNumeroSerie.Controls.Add(Me.cmdControleEstoquePorNumeroSerie)
        Me.pnl_ControleEstoquePorNumeroSerie.Controls.Add(Me.labelControleEstoquePorNumeroSerie)
        Me.pnl_ControleEstoquePorNumeroSerie.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_ControleEstoquePorNumeroSerie.Location = New System.Drawing.Point(0, 1610)
        Me.pnl_ControleEstoquePorNumeroSerie.Name = "pnl_ControleEstoquePorNumeroSerie"
        Me.pnl_ControleEstoquePorNumeroSerie.Size = New System.Drawing.Size(1044, 24)
        Me.pnl_ControleEstoquePorNumeroSerie.TabIndex = 501
        Me.pnl_ControleEstoquePorNumeroSerie.Tag = "tag_ControleEstoquePorNumeroSerie"
        '
        'cmdControleEstoquePorNumeroSerie
        '
        Me.cmdControleEstoquePorNumeroSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmdControleEstoquePorNumeroSerie.FormattingEnabled = True
        Me.cmdControleEstoquePorNumeroSerie.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmdControleEstoquePorNumeroSerie.Location = New System.Drawing.Point(234, 3)
        Me.cmdControleEstoquePorNumeroSerie.Name = "cmdControleEstoquePorNumeroSerie"
        Me.cmdControleEstoquePorNumeroSerie.Size = New System.Drawing.Size(60, 21)
        Me.cmdControleEstoquePorNumeroSerie.TabIndex = 314
        Me.cmdControleEstoquePorNumeroSerie.Tag = "tag_ControleEstoquePorNumeroSerie"
        '
        'labelControleEstoquePorNumeroSerie
        '
        Me.labelControleEstoquePorNumeroSerie.AutoSize = True
        Me.labelControleEstoquePorNumeroSerie.Location = New System.Drawing.Point(48, 6)
        Me.labelControleEstoquePorNumeroSerie.Name = "labelControleEstoquePorNumeroSerie"
        Me.labelControleEstoquePorNumeroSerie.Size = New System.Drawing.Size(166, 13)
        Me.labelControleEstoquePorNumeroSerie.TabIndex = 315
        Me.labelControleEstoquePorNumeroSerie.Tag = "tag_ControleEstoquePorNumeroSerie"
        Me.labelControleEstoquePorNumeroSerie.Text = "Usa Controle de Número de Série"
        '
        'pnl_ControleEstoquePorLote
        '
        Me.pnl_ControleEstoquePorLote.Controls.Add(Me.cmdControleEstoquePorLote)
        Me.pnl_ControleEstoquePorLote.Controls.Add(Me.labelControleEstoquePorLote)
        Me.pnl_ControleEstoquePorLote.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_ControleEstoquePorLote.Location = New System.Drawing.Point(0, 1586)
        Me.pnl_ControleEstoquePorLote.Name = "pnl_ControleEstoquePorLote"
        Me.pnl_ControleEstoquePorLote.Size = New System.Drawing.Size(1044, 24)
        Me.pnl_ControleEstoquePorLote.TabIndex = 501
        Me.pnl_ControleEstoquePorLote.Tag = "tag_ControleEstoquePorLote"
        '
        'cmdControleEstoquePorLote
        '
        Me.cmdControleEstoquePorLote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmdControleEstoquePorLote.FormattingEnabled = True
        Me.cmdControleEstoquePorLote.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmdControleEstoquePorLote.Location = New System.Drawing.Point(234, 3)
        Me.cmdControleEstoquePorLote.Name = "cmdControleEstoquePorLote"
        Me.cmdControleEstoquePorLote.Size = New System.Drawing.Size(60, 21)
        Me.cmdControleEstoquePorLote.TabIndex = 97
        Me.cmdControleEstoquePorLote.Tag = "tag_ControleEstoquePorLote"
        '
        'labelControleEstoquePorLote
        '
        Me.labelControleEstoquePorLote.AutoSize = True
        Me.labelControleEstoquePorLote.Location = New System.Drawing.Point(45, 6)
        Me.labelControleEstoquePorLote.Name = "labelControleEstoquePorLote"
        Me.labelControleEstoquePorLote.Size = New System.Drawing.Size(169, 13)
        Me.labelControleEstoquePorLote.TabIndex = 313
        Me.labelControleEstoquePorLote.Tag = "tag_ControleEstoquePorLote"
        Me.labelControleEstoquePorLote.Text = "Usa Controle de Estoque por Lote"
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.LinkLabel1)
        Me.Panel27.Controls.Add(Me.lbl_Classificacao_item)
        Me.Panel27.Controls.Add(Me.btn_Classificacao_item)
        Me.Panel27.Controls.Add(Me.txt_Classificacao_item)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 1562)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(1044, 24)
        Me.Panel27.TabIndex = 424
        Me.Panel27.Tag = "tag_Classificacao_item"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel1.Location = New System.Drawing.Point(122, 6)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(93, 13)
        Me.LinkLabel1.TabIndex = 292
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Tag = "tag_Classificacao_item"
        Me.LinkLabel1.Text = "Classificação Item"
        '
        'lbl_Classificacao_item
        '
        Me.lbl_Classificacao_item.AutoSize = True
        Me.lbl_Classificacao_item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao_item.Location = New System.Drawing.Point(322, 7)
        Me.lbl_Classificacao_item.Name = "lbl_Classificacao_item"
        Me.lbl_Classificacao_item.Size = New System.Drawing.Size(127, 13)
        Me.lbl_Classificacao_item.TabIndex = 153
        Me.lbl_Classificacao_item.Text = "CLASSIFICAÇÃO ITEM"
        '
        'btn_Classificacao_item
        '
        Me.btn_Classificacao_item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao_item.Location = New System.Drawing.Point(294, 2)
        Me.btn_Classificacao_item.Name = "btn_Classificacao_item"
        Me.btn_Classificacao_item.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao_item.TabIndex = 151
        Me.btn_Classificacao_item.Tag = ""
        Me.btn_Classificacao_item.Text = "..."
        Me.btn_Classificacao_item.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Classificacao_item.UseVisualStyleBackColor = True
        '
        'txt_Classificacao_item
        '
        Me.txt_Classificacao_item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao_item.Location = New System.Drawing.Point(234, 3)
        Me.txt_Classificacao_item.MaxLength = 4
        Me.txt_Classificacao_item.Name = "txt_Classificacao_item"
        Me.txt_Classificacao_item.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao_item.TabIndex = 150
        Me.txt_Classificacao_item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel91
        '
        Me.Panel91.Controls.Add(Me.lblSitTributariaCOFINSSaida)
        Me.Panel91.Controls.Add(Me.btnSitTributariaCOFINSSaida)
        Me.Panel91.Controls.Add(Me.Label123)
        Me.Panel91.Controls.Add(Me.txtSitTributariaCOFINSSaida)
        Me.Panel91.Controls.Add(Me.lblSitTributariaPISSaida)
        Me.Panel91.Controls.Add(Me.btnSitTributariaPISSaida)
        Me.Panel91.Controls.Add(Me.Label115)
        Me.Panel91.Controls.Add(Me.txtSitTributariaPISSaida)
        Me.Panel91.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel91.Location = New System.Drawing.Point(0, 1512)
        Me.Panel91.Name = "Panel91"
        Me.Panel91.Size = New System.Drawing.Size(1044, 50)
        Me.Panel91.TabIndex = 423
        Me.Panel91.Tag = "tag_fornecedor_principal"
        '
        'lblSitTributariaCOFINSSaida
        '
        Me.lblSitTributariaCOFINSSaida.AutoSize = True
        Me.lblSitTributariaCOFINSSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSitTributariaCOFINSSaida.Location = New System.Drawing.Point(322, 31)
        Me.lblSitTributariaCOFINSSaida.Name = "lblSitTributariaCOFINSSaida"
        Me.lblSitTributariaCOFINSSaida.Size = New System.Drawing.Size(182, 13)
        Me.lblSitTributariaCOFINSSaida.TabIndex = 157
        Me.lblSitTributariaCOFINSSaida.Text = "SIT TRIBUTARIA COFINS SAIDA"
        '
        'btnSitTributariaCOFINSSaida
        '
        Me.btnSitTributariaCOFINSSaida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSitTributariaCOFINSSaida.Location = New System.Drawing.Point(294, 26)
        Me.btnSitTributariaCOFINSSaida.Name = "btnSitTributariaCOFINSSaida"
        Me.btnSitTributariaCOFINSSaida.Size = New System.Drawing.Size(25, 23)
        Me.btnSitTributariaCOFINSSaida.TabIndex = 155
        Me.btnSitTributariaCOFINSSaida.Text = "..."
        Me.btnSitTributariaCOFINSSaida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSitTributariaCOFINSSaida.UseVisualStyleBackColor = True
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label123.Location = New System.Drawing.Point(87, 30)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(128, 13)
        Me.Label123.TabIndex = 156
        Me.Label123.Text = "COFINS Saídas NF Venda"
        '
        'txtSitTributariaCOFINSSaida
        '
        Me.txtSitTributariaCOFINSSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSitTributariaCOFINSSaida.Location = New System.Drawing.Point(234, 27)
        Me.txtSitTributariaCOFINSSaida.Name = "txtSitTributariaCOFINSSaida"
        Me.txtSitTributariaCOFINSSaida.Size = New System.Drawing.Size(60, 21)
        Me.txtSitTributariaCOFINSSaida.TabIndex = 154
        Me.txtSitTributariaCOFINSSaida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSitTributariaPISSaida
        '
        Me.lblSitTributariaPISSaida.AutoSize = True
        Me.lblSitTributariaPISSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSitTributariaPISSaida.Location = New System.Drawing.Point(322, 7)
        Me.lblSitTributariaPISSaida.Name = "lblSitTributariaPISSaida"
        Me.lblSitTributariaPISSaida.Size = New System.Drawing.Size(161, 13)
        Me.lblSitTributariaPISSaida.TabIndex = 153
        Me.lblSitTributariaPISSaida.Text = "SIT TRIBUTARIA PIS SAIDA"
        '
        'btnSitTributariaPISSaida
        '
        Me.btnSitTributariaPISSaida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSitTributariaPISSaida.Location = New System.Drawing.Point(294, 2)
        Me.btnSitTributariaPISSaida.Name = "btnSitTributariaPISSaida"
        Me.btnSitTributariaPISSaida.Size = New System.Drawing.Size(25, 23)
        Me.btnSitTributariaPISSaida.TabIndex = 151
        Me.btnSitTributariaPISSaida.Text = "..."
        Me.btnSitTributariaPISSaida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSitTributariaPISSaida.UseVisualStyleBackColor = True
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.Location = New System.Drawing.Point(108, 7)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(106, 13)
        Me.Label115.TabIndex = 152
        Me.Label115.Text = "PIS Saídas NF Venda"
        '
        'txtSitTributariaPISSaida
        '
        Me.txtSitTributariaPISSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSitTributariaPISSaida.Location = New System.Drawing.Point(234, 3)
        Me.txtSitTributariaPISSaida.Name = "txtSitTributariaPISSaida"
        Me.txtSitTributariaPISSaida.Size = New System.Drawing.Size(60, 21)
        Me.txtSitTributariaPISSaida.TabIndex = 150
        Me.txtSitTributariaPISSaida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel86
        '
        Me.Panel86.Controls.Add(Me.Label11)
        Me.Panel86.Controls.Add(Me.lbl_Unidade_Indice)
        Me.Panel86.Controls.Add(Me.btn_Unidade_Indice)
        Me.Panel86.Controls.Add(Me.txt_Unidade_Indice)
        Me.Panel86.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel86.Location = New System.Drawing.Point(0, 1488)
        Me.Panel86.Name = "Panel86"
        Me.Panel86.Size = New System.Drawing.Size(1044, 24)
        Me.Panel86.TabIndex = 421
        Me.Panel86.Tag = "tag_Avisar_OBS"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(70, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(145, 13)
        Me.Label11.TabIndex = 344
        Me.Label11.Tag = "tag_Unidade_Indice"
        Me.Label11.Text = "Unidade de Índice de Medida"
        '
        'lbl_Unidade_Indice
        '
        Me.lbl_Unidade_Indice.AutoSize = True
        Me.lbl_Unidade_Indice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade_Indice.Location = New System.Drawing.Point(321, 7)
        Me.lbl_Unidade_Indice.Name = "lbl_Unidade_Indice"
        Me.lbl_Unidade_Indice.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Unidade_Indice.TabIndex = 343
        Me.lbl_Unidade_Indice.Text = "UNIDADE"
        '
        'btn_Unidade_Indice
        '
        Me.btn_Unidade_Indice.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Unidade_Indice.Location = New System.Drawing.Point(294, 2)
        Me.btn_Unidade_Indice.Name = "btn_Unidade_Indice"
        Me.btn_Unidade_Indice.Size = New System.Drawing.Size(25, 23)
        Me.btn_Unidade_Indice.TabIndex = 342
        Me.btn_Unidade_Indice.Tag = "tag_Unidade_Indice"
        Me.btn_Unidade_Indice.Text = "..."
        Me.btn_Unidade_Indice.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Unidade_Indice.UseVisualStyleBackColor = True
        '
        'txt_Unidade_Indice
        '
        Me.txt_Unidade_Indice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Unidade_Indice.Location = New System.Drawing.Point(234, 3)
        Me.txt_Unidade_Indice.MaxLength = 9
        Me.txt_Unidade_Indice.Name = "txt_Unidade_Indice"
        Me.txt_Unidade_Indice.Size = New System.Drawing.Size(60, 21)
        Me.txt_Unidade_Indice.TabIndex = 341
        Me.txt_Unidade_Indice.Tag = "tag_Unidade_Indice"
        Me.txt_Unidade_Indice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel52
        '
        Me.Panel52.Controls.Add(Me.txt_Historico_Despesa_NFEntrada)
        Me.Panel52.Controls.Add(Me.Label72)
        Me.Panel52.Controls.Add(Me.btn_Historico_Despesa_NFEntrada)
        Me.Panel52.Controls.Add(Me.lbl_Historico_Despesa_NFEntrada)
        Me.Panel52.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel52.Location = New System.Drawing.Point(0, 1464)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(1044, 24)
        Me.Panel52.TabIndex = 419
        Me.Panel52.Tag = "tag_historicoctb_despesa_nf_entrada"
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.txt_ContaCTB_SPED)
        Me.Panel51.Controls.Add(Me.lbl_ContaCTB_SPED)
        Me.Panel51.Controls.Add(Me.btn_Conta_Ctb_SPED)
        Me.Panel51.Controls.Add(Me.Label92)
        Me.Panel51.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel51.Location = New System.Drawing.Point(0, 1440)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(1044, 24)
        Me.Panel51.TabIndex = 417
        Me.Panel51.Tag = "tag_contactb_SPED"
        '
        'txt_ContaCTB_SPED
        '
        Me.txt_ContaCTB_SPED.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContaCTB_SPED.Location = New System.Drawing.Point(234, 3)
        Me.txt_ContaCTB_SPED.Name = "txt_ContaCTB_SPED"
        Me.txt_ContaCTB_SPED.Size = New System.Drawing.Size(60, 21)
        Me.txt_ContaCTB_SPED.TabIndex = 74
        Me.txt_ContaCTB_SPED.Tag = "tag_contactb_SPED"
        Me.txt_ContaCTB_SPED.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ContaCTB_SPED
        '
        Me.lbl_ContaCTB_SPED.AutoSize = True
        Me.lbl_ContaCTB_SPED.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ContaCTB_SPED.Location = New System.Drawing.Point(321, 7)
        Me.lbl_ContaCTB_SPED.Name = "lbl_ContaCTB_SPED"
        Me.lbl_ContaCTB_SPED.Size = New System.Drawing.Size(204, 13)
        Me.lbl_ContaCTB_SPED.TabIndex = 327
        Me.lbl_ContaCTB_SPED.Tag = ""
        Me.lbl_ContaCTB_SPED.Text = "CONTA CONTABIL SPED INVENTARIO"
        '
        'btn_Conta_Ctb_SPED
        '
        Me.btn_Conta_Ctb_SPED.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Ctb_SPED.Location = New System.Drawing.Point(294, 2)
        Me.btn_Conta_Ctb_SPED.Name = "btn_Conta_Ctb_SPED"
        Me.btn_Conta_Ctb_SPED.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Ctb_SPED.TabIndex = 75
        Me.btn_Conta_Ctb_SPED.TabStop = False
        Me.btn_Conta_Ctb_SPED.Tag = "tag_contactb_SPED"
        Me.btn_Conta_Ctb_SPED.Text = "..."
        Me.btn_Conta_Ctb_SPED.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Ctb_SPED.UseVisualStyleBackColor = True
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.Location = New System.Drawing.Point(49, 7)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(166, 13)
        Me.Label92.TabIndex = 326
        Me.Label92.Tag = "tag_contactb_SPED"
        Me.Label92.Text = "Conta Contábil SPED - Inventário"
        '
        'Panel50
        '
        Me.Panel50.Controls.Add(Me.txt_Conta_Contabil_Despesa_NFEntrada)
        Me.Panel50.Controls.Add(Me.lbl_Conta_Contabil_Despesa_NFEntrada)
        Me.Panel50.Controls.Add(Me.btn_Conta_Contabil_Despesa_NFEntrada)
        Me.Panel50.Controls.Add(Me.Label70)
        Me.Panel50.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel50.Location = New System.Drawing.Point(0, 1416)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(1044, 24)
        Me.Panel50.TabIndex = 415
        Me.Panel50.Tag = "tag_contactb_despesa_nf_entrada"
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.txt_Conta_Ctb_APrazo)
        Me.Panel49.Controls.Add(Me.lbl_Conta_Ctb_APrazo)
        Me.Panel49.Controls.Add(Me.btn_ContaCtb_APrazo)
        Me.Panel49.Controls.Add(Me.Label61)
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel49.Location = New System.Drawing.Point(0, 1392)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(1044, 24)
        Me.Panel49.TabIndex = 413
        Me.Panel49.Tag = "tag_contactb_aprazo"
        '
        'Panel48
        '
        Me.Panel48.Controls.Add(Me.txt_Conta_Ctb)
        Me.Panel48.Controls.Add(Me.lbl_ContaCtb)
        Me.Panel48.Controls.Add(Me.btn_ContaCtb)
        Me.Panel48.Controls.Add(Me.Label57)
        Me.Panel48.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel48.Location = New System.Drawing.Point(0, 1368)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(1044, 24)
        Me.Panel48.TabIndex = 411
        Me.Panel48.Tag = "tag_contactb"
        '
        'Panel47
        '
        Me.Panel47.Controls.Add(Me.txt_Medida)
        Me.Panel47.Controls.Add(Me.Label71)
        Me.Panel47.Controls.Add(Me.lbl_Medida)
        Me.Panel47.Controls.Add(Me.btn_Medida)
        Me.Panel47.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel47.Location = New System.Drawing.Point(0, 1344)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(1044, 24)
        Me.Panel47.TabIndex = 409
        Me.Panel47.Tag = "tag_Medida"
        '
        'Panel46
        '
        Me.Panel46.Controls.Add(Me.txt_Tipo_Embalagem)
        Me.Panel46.Controls.Add(Me.lab_Tipo_Embalagem)
        Me.Panel46.Controls.Add(Me.lbl_Tipo_Embalagem)
        Me.Panel46.Controls.Add(Me.btn_Tipo_Embalagem)
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel46.Location = New System.Drawing.Point(0, 1320)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(1044, 24)
        Me.Panel46.TabIndex = 407
        Me.Panel46.Tag = "tag_tipo_embalagem"
        '
        'Panel45
        '
        Me.Panel45.Controls.Add(Me.txt_Fornecedor)
        Me.Panel45.Controls.Add(Me.lbl_Fornecedor)
        Me.Panel45.Controls.Add(Me.btn_Fornecedor)
        Me.Panel45.Controls.Add(Me.Label68)
        Me.Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel45.Location = New System.Drawing.Point(0, 1296)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(1044, 24)
        Me.Panel45.TabIndex = 405
        Me.Panel45.Tag = "tag_fornecedor_principal"
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.txt_Material_Fracionado)
        Me.Panel44.Controls.Add(Me.lbl_Material_Fracionado)
        Me.Panel44.Controls.Add(Me.btn_Material_Fracionado)
        Me.Panel44.Controls.Add(Me.Label8)
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel44.Location = New System.Drawing.Point(0, 1272)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(1044, 24)
        Me.Panel44.TabIndex = 403
        Me.Panel44.Tag = "tag_material_fracionado"
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.txt_Localizacao_Estoque_Cadastro)
        Me.Panel43.Controls.Add(Me.lbl_Localizacao_Estoque_Cadastro)
        Me.Panel43.Controls.Add(Me.btn_Localizacao_Estoque_Cadastro)
        Me.Panel43.Controls.Add(Me.Label58)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(0, 1248)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(1044, 24)
        Me.Panel43.TabIndex = 401
        Me.Panel43.Tag = "tag_localizacao_estoque_cadastro"
        '
        'Panel42
        '
        Me.Panel42.Controls.Add(Me.txt_Localizacao_Estoque)
        Me.Panel42.Controls.Add(Me.Label55)
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel42.Location = New System.Drawing.Point(0, 1224)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(1044, 24)
        Me.Panel42.TabIndex = 399
        Me.Panel42.Tag = "tag_localizacao_estoque"
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.txtAreaAtendida)
        Me.Panel28.Controls.Add(Me.lbAreaAtendida)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 1200)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(1044, 24)
        Me.Panel28.TabIndex = 505
        Me.Panel28.Tag = "tag_nrespessura"
        '
        'txtAreaAtendida
        '
        Me.txtAreaAtendida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAreaAtendida.Location = New System.Drawing.Point(234, 3)
        Me.txtAreaAtendida.Name = "txtAreaAtendida"
        Me.txtAreaAtendida.ReadOnly = True
        Me.txtAreaAtendida.Size = New System.Drawing.Size(86, 21)
        Me.txtAreaAtendida.TabIndex = 56
        Me.txtAreaAtendida.Tag = "tag_AreaAtendida"
        Me.txtAreaAtendida.Text = "0,00"
        Me.txtAreaAtendida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbAreaAtendida
        '
        Me.lbAreaAtendida.AutoSize = True
        Me.lbAreaAtendida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAreaAtendida.Location = New System.Drawing.Point(142, 7)
        Me.lbAreaAtendida.Name = "lbAreaAtendida"
        Me.lbAreaAtendida.Size = New System.Drawing.Size(74, 13)
        Me.lbAreaAtendida.TabIndex = 238
        Me.lbAreaAtendida.Tag = "tag_AreaAtendida"
        Me.lbAreaAtendida.Text = "Área Atendida"
        '
        'Panel98
        '
        Me.Panel98.Controls.Add(Me.txt_NrCorte)
        Me.Panel98.Controls.Add(Me.Label139)
        Me.Panel98.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel98.Location = New System.Drawing.Point(0, 1176)
        Me.Panel98.Name = "Panel98"
        Me.Panel98.Size = New System.Drawing.Size(1044, 24)
        Me.Panel98.TabIndex = 398
        Me.Panel98.Tag = "tag_nrcorte"
        '
        'txt_NrCorte
        '
        Me.txt_NrCorte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCorte.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrCorte.Name = "txt_NrCorte"
        Me.txt_NrCorte.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrCorte.TabIndex = 55
        Me.txt_NrCorte.Tag = "tag_nrcorte"
        Me.txt_NrCorte.Text = "0,0000"
        Me.txt_NrCorte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label139.Location = New System.Drawing.Point(182, 6)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(32, 13)
        Me.Label139.TabIndex = 238
        Me.Label139.Tag = "tag_nrcorte"
        Me.Label139.Text = "Corte"
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.txt_NrEspessura)
        Me.Panel41.Controls.Add(Me.Label59)
        Me.Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel41.Location = New System.Drawing.Point(0, 1152)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(1044, 24)
        Me.Panel41.TabIndex = 397
        Me.Panel41.Tag = "tag_nrespessura"
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.txt_NrComprimento)
        Me.Panel40.Controls.Add(Me.Label35)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(0, 1128)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(1044, 24)
        Me.Panel40.TabIndex = 395
        Me.Panel40.Tag = "tag_nrcomprimento"
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.txt_NrLargura)
        Me.Panel39.Controls.Add(Me.Label30)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel39.Location = New System.Drawing.Point(0, 1104)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(1044, 24)
        Me.Panel39.TabIndex = 393
        Me.Panel39.Tag = "tag_nrlargura"
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.txt_NrAltura)
        Me.Panel38.Controls.Add(Me.Label9)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel38.Location = New System.Drawing.Point(0, 1080)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(1044, 24)
        Me.Panel38.TabIndex = 391
        Me.Panel38.Tag = "tag_nraltura"
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.txt_NrConcentracao)
        Me.Panel37.Controls.Add(Me.Label84)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(0, 1056)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(1044, 24)
        Me.Panel37.TabIndex = 389
        Me.Panel37.Tag = "tag_nrconcentracao"
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.txt_NrDensidade)
        Me.Panel36.Controls.Add(Me.Label5)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(0, 1032)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(1044, 24)
        Me.Panel36.TabIndex = 387
        Me.Panel36.Tag = "tag_nrdensidade"
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.txt_II)
        Me.Panel35.Controls.Add(Me.Label43)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel35.Location = New System.Drawing.Point(0, 1008)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(1044, 24)
        Me.Panel35.TabIndex = 385
        Me.Panel35.Tag = "tag_prii"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.txt_Valor_Pauta)
        Me.Panel34.Controls.Add(Me.Label48)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(0, 984)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(1044, 24)
        Me.Panel34.TabIndex = 383
        Me.Panel34.Tag = "tag_vlpauta"
        '
        'Panel89
        '
        Me.Panel89.Controls.Add(Me.txt_NrIndice_Volume)
        Me.Panel89.Controls.Add(Me.Label113)
        Me.Panel89.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel89.Location = New System.Drawing.Point(0, 960)
        Me.Panel89.Name = "Panel89"
        Me.Panel89.Size = New System.Drawing.Size(1044, 24)
        Me.Panel89.TabIndex = 382
        Me.Panel89.Tag = "tag_nrindice_volume"
        '
        'txt_NrIndice_Volume
        '
        Me.txt_NrIndice_Volume.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrIndice_Volume.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrIndice_Volume.Name = "txt_NrIndice_Volume"
        Me.txt_NrIndice_Volume.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrIndice_Volume.TabIndex = 42
        Me.txt_NrIndice_Volume.Tag = "tag_nrindice_volume"
        Me.txt_NrIndice_Volume.Text = "0,00"
        Me.txt_NrIndice_Volume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.Location = New System.Drawing.Point(85, 7)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(130, 13)
        Me.Label113.TabIndex = 113
        Me.Label113.Tag = "tag_nrindice_volume"
        Me.Label113.Text = "Índice Cálculo de Volumes"
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.txt_NrIndice)
        Me.Panel33.Controls.Add(Me.Label37)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(0, 936)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(1044, 24)
        Me.Panel33.TabIndex = 381
        Me.Panel33.Tag = "tag_nrindice"
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.txt_PrComissao)
        Me.Panel32.Controls.Add(Me.Label27)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(0, 912)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(1044, 24)
        Me.Panel32.TabIndex = 380
        Me.Panel32.Tag = "tag_prcomissao"
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.txt_Lucro_Minimo_Estimado)
        Me.Panel31.Controls.Add(Me.Label66)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(0, 888)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(1044, 24)
        Me.Panel31.TabIndex = 379
        Me.Panel31.Tag = "tag_lucro_minimo_estimado"
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.txt_Lucro_Estimado)
        Me.Panel30.Controls.Add(Me.Label65)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 864)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(1044, 24)
        Me.Panel30.TabIndex = 378
        Me.Panel30.Tag = "tag_lucro_estimado"
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.txt_VlCusto_Final)
        Me.Panel29.Controls.Add(Me.Label73)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 840)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(1044, 24)
        Me.Panel29.TabIndex = 377
        Me.Panel29.Tag = "tag_vlcusto_final"
        '
        'pnl_VlCusto_Gerencial
        '
        Me.pnl_VlCusto_Gerencial.Controls.Add(Me.txt_VlCusto_Gerencial)
        Me.pnl_VlCusto_Gerencial.Controls.Add(Me.label_VlCusto_Gerencial)
        Me.pnl_VlCusto_Gerencial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_VlCusto_Gerencial.Location = New System.Drawing.Point(0, 816)
        Me.pnl_VlCusto_Gerencial.Name = "pnl_VlCusto_Gerencial"
        Me.pnl_VlCusto_Gerencial.Size = New System.Drawing.Size(1044, 24)
        Me.pnl_VlCusto_Gerencial.TabIndex = 376
        Me.pnl_VlCusto_Gerencial.Tag = "tag_vlcusto_gerencial"
        '
        'pnl_VlVendaDois
        '
        Me.pnl_VlVendaDois.Controls.Add(Me.txt_VlVenda_Dois)
        Me.pnl_VlVendaDois.Controls.Add(Me.label_VlVendaDois)
        Me.pnl_VlVendaDois.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_VlVendaDois.Location = New System.Drawing.Point(0, 792)
        Me.pnl_VlVendaDois.Name = "pnl_VlVendaDois"
        Me.pnl_VlVendaDois.Size = New System.Drawing.Size(1044, 24)
        Me.pnl_VlVendaDois.TabIndex = 375
        Me.pnl_VlVendaDois.Tag = "tag_vlvenda_dois"
        '
        'pnl_VlVendaMinimo
        '
        Me.pnl_VlVendaMinimo.Controls.Add(Me.txt_VlVenda_Minimo)
        Me.pnl_VlVendaMinimo.Controls.Add(Me.label_VlVendaMinimo)
        Me.pnl_VlVendaMinimo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_VlVendaMinimo.Location = New System.Drawing.Point(0, 768)
        Me.pnl_VlVendaMinimo.Name = "pnl_VlVendaMinimo"
        Me.pnl_VlVendaMinimo.Size = New System.Drawing.Size(1044, 24)
        Me.pnl_VlVendaMinimo.TabIndex = 374
        Me.pnl_VlVendaMinimo.Tag = "tag_vlvenda_minimo"
        '
        'pnl_VlReposicao
        '
        Me.pnl_VlReposicao.Controls.Add(Me.txt_VlReposicao)
        Me.pnl_VlReposicao.Controls.Add(Me.label_VlReposicao)
        Me.pnl_VlReposicao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_VlReposicao.Location = New System.Drawing.Point(0, 744)
        Me.pnl_VlReposicao.Name = "pnl_VlReposicao"
        Me.pnl_VlReposicao.Size = New System.Drawing.Size(1044, 24)
        Me.pnl_VlReposicao.TabIndex = 373
        Me.pnl_VlReposicao.Tag = "tag_vlreposicao"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_FatorConversaoUnidadeTributavel)
        Me.Panel8.Controls.Add(Me.Label28)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 720)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1044, 24)
        Me.Panel8.TabIndex = 431
        Me.Panel8.Tag = "tag_FatorConversaoUnidadeTributavel"
        '
        'txt_FatorConversaoUnidadeTributavel
        '
        Me.txt_FatorConversaoUnidadeTributavel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FatorConversaoUnidadeTributavel.Location = New System.Drawing.Point(234, 3)
        Me.txt_FatorConversaoUnidadeTributavel.Name = "txt_FatorConversaoUnidadeTributavel"
        Me.txt_FatorConversaoUnidadeTributavel.Size = New System.Drawing.Size(86, 21)
        Me.txt_FatorConversaoUnidadeTributavel.TabIndex = 33
        Me.txt_FatorConversaoUnidadeTributavel.Tag = "tag_FatorConversaoUnidadeTributavel"
        Me.txt_FatorConversaoUnidadeTributavel.Text = "0,00"
        Me.txt_FatorConversaoUnidadeTributavel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(33, 7)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(181, 13)
        Me.Label28.TabIndex = 103
        Me.Label28.Tag = "tag_FatorConversaoUnidadeTributavel"
        Me.Label28.Text = "Fator Conversão Unidade Tributável"
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.txt_PrFunrural)
        Me.Panel24.Controls.Add(Me.Label32)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 696)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(1044, 24)
        Me.Panel24.TabIndex = 372
        Me.Panel24.Tag = "tag_prfunrural"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txt_PrICMS_DUF)
        Me.Panel23.Controls.Add(Me.Label33)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 672)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1044, 24)
        Me.Panel23.TabIndex = 371
        Me.Panel23.Tag = "tag_pricms_duf"
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txt_PrIPI)
        Me.Panel22.Controls.Add(Me.Label34)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 648)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1044, 24)
        Me.Panel22.TabIndex = 370
        Me.Panel22.Tag = "tag_pripi"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.txt_PrRed_ICMS)
        Me.Panel21.Controls.Add(Me.Label36)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 624)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1044, 24)
        Me.Panel21.TabIndex = 369
        Me.Panel21.Tag = "tag_prred_icms"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.txt_PrMargem_ST_Emp_Simples)
        Me.Panel20.Controls.Add(Me.Label64)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 600)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1044, 24)
        Me.Panel20.TabIndex = 368
        Me.Panel20.Tag = "tag_prmargem_stsimples"
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txt_PrMargem_ST)
        Me.Panel19.Controls.Add(Me.Label23)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 576)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(1044, 24)
        Me.Panel19.TabIndex = 367
        Me.Panel19.Tag = "tag_prmargem_st"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txt_NrPeso_Liquido)
        Me.Panel18.Controls.Add(Me.Label24)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 552)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1044, 24)
        Me.Panel18.TabIndex = 366
        Me.Panel18.Tag = "tag_nrpeso_bruto"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txt_NrPeso_Bruto)
        Me.Panel17.Controls.Add(Me.Label14)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 528)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1044, 24)
        Me.Panel17.TabIndex = 365
        Me.Panel17.Tag = "tag_nrpeso_bruto"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txt_NrDias_Reposicao)
        Me.Panel16.Controls.Add(Me.Label26)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 504)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1044, 24)
        Me.Panel16.TabIndex = 364
        Me.Panel16.Tag = "tag_nrdias_reposicao"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_NrEstoque_Maximo)
        Me.Panel15.Controls.Add(Me.Label21)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 480)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1044, 24)
        Me.Panel15.TabIndex = 363
        Me.Panel15.Tag = "tag_nrestoque_maximo"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_NrEstoque_Minimo)
        Me.Panel14.Controls.Add(Me.Label22)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 456)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1044, 24)
        Me.Panel14.TabIndex = 362
        Me.Panel14.Tag = "tag_nrestoque_minimo"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_EX)
        Me.Panel13.Controls.Add(Me.Label18)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 432)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1044, 24)
        Me.Panel13.TabIndex = 361
        Me.Panel13.Tag = "tag_ex"
        '
        'Panel95
        '
        Me.Panel95.Controls.Add(Me.txtCodigoNFCe)
        Me.Panel95.Controls.Add(Me.Label136)
        Me.Panel95.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel95.Location = New System.Drawing.Point(0, 408)
        Me.Panel95.Name = "Panel95"
        Me.Panel95.Size = New System.Drawing.Size(1044, 24)
        Me.Panel95.TabIndex = 361
        Me.Panel95.Tag = "tag_finame"
        '
        'txtCodigoNFCe
        '
        Me.txtCodigoNFCe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoNFCe.Location = New System.Drawing.Point(234, 3)
        Me.txtCodigoNFCe.MaxLength = 60
        Me.txtCodigoNFCe.Name = "txtCodigoNFCe"
        Me.txtCodigoNFCe.Size = New System.Drawing.Size(413, 21)
        Me.txtCodigoNFCe.TabIndex = 247
        Me.txtCodigoNFCe.Tag = "tag_finame"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label136.Location = New System.Drawing.Point(145, 6)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(69, 13)
        Me.Label136.TabIndex = 246
        Me.Label136.Tag = "tag_finame"
        Me.Label136.Text = "Código NFCe"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txt_Finame)
        Me.Panel12.Controls.Add(Me.Label46)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 384)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1044, 24)
        Me.Panel12.TabIndex = 360
        Me.Panel12.Tag = "tag_finame"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_NrCod_Inteligente)
        Me.Panel11.Controls.Add(Me.Label60)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 360)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1044, 24)
        Me.Panel11.TabIndex = 359
        Me.Panel11.Tag = "tag_nrcod_inteligente"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txt_CodIdentificacao)
        Me.Panel10.Controls.Add(Me.Label20)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 336)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1044, 24)
        Me.Panel10.TabIndex = 358
        Me.Panel10.Tag = "tag_codidentificacao"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.btnBuscarDetalhesByCodigoBarra)
        Me.Panel9.Controls.Add(Me.txt_CodBarras)
        Me.Panel9.Controls.Add(Me.Label10)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 312)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1044, 24)
        Me.Panel9.TabIndex = 357
        Me.Panel9.Tag = "tag_codbarras"
        '
        'btnBuscarDetalhesByCodigoBarra
        '
        Me.btnBuscarDetalhesByCodigoBarra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarDetalhesByCodigoBarra.Image = CType(resources.GetObject("btnBuscarDetalhesByCodigoBarra.Image"), System.Drawing.Image)
        Me.btnBuscarDetalhesByCodigoBarra.Location = New System.Drawing.Point(369, 2)
        Me.btnBuscarDetalhesByCodigoBarra.Name = "btnBuscarDetalhesByCodigoBarra"
        Me.btnBuscarDetalhesByCodigoBarra.Size = New System.Drawing.Size(25, 23)
        Me.btnBuscarDetalhesByCodigoBarra.TabIndex = 71
        Me.btnBuscarDetalhesByCodigoBarra.Tag = "tag_grade"
        Me.btnBuscarDetalhesByCodigoBarra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBuscarDetalhesByCodigoBarra.UseCompatibleTextRendering = True
        Me.btnBuscarDetalhesByCodigoBarra.UseVisualStyleBackColor = True
        '
        'pnl_Grade_Tributaria
        '
        Me.pnl_Grade_Tributaria.Controls.Add(Me.lkb_Grade_Tributaria)
        Me.pnl_Grade_Tributaria.Controls.Add(Me.txt_Grade_Tributaria)
        Me.pnl_Grade_Tributaria.Controls.Add(Me.lbl_Grade_Tributaria)
        Me.pnl_Grade_Tributaria.Controls.Add(Me.btn_Grade_Tributaria)
        Me.pnl_Grade_Tributaria.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Grade_Tributaria.Location = New System.Drawing.Point(0, 288)
        Me.pnl_Grade_Tributaria.Name = "pnl_Grade_Tributaria"
        Me.pnl_Grade_Tributaria.Size = New System.Drawing.Size(1044, 24)
        Me.pnl_Grade_Tributaria.TabIndex = 356
        Me.pnl_Grade_Tributaria.Tag = "tag_Grade"
        '
        'lkb_Grade_Tributaria
        '
        Me.lkb_Grade_Tributaria.AutoSize = True
        Me.lkb_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Grade_Tributaria.LinkColor = System.Drawing.Color.Black
        Me.lkb_Grade_Tributaria.Location = New System.Drawing.Point(130, 6)
        Me.lkb_Grade_Tributaria.Name = "lkb_Grade_Tributaria"
        Me.lkb_Grade_Tributaria.Size = New System.Drawing.Size(85, 13)
        Me.lkb_Grade_Tributaria.TabIndex = 291
        Me.lkb_Grade_Tributaria.TabStop = True
        Me.lkb_Grade_Tributaria.Tag = "tag_grade"
        Me.lkb_Grade_Tributaria.Text = "Grade Tributária"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txt_Tipo_Garantia)
        Me.Panel7.Controls.Add(Me.Label100)
        Me.Panel7.Controls.Add(Me.btn_Tipo_Garantia)
        Me.Panel7.Controls.Add(Me.lbl_Tipo_Garantia)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 264)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1044, 24)
        Me.Panel7.TabIndex = 355
        Me.Panel7.Tag = "tag_Tipo_Garantia"
        '
        'txt_Tipo_Garantia
        '
        Me.txt_Tipo_Garantia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Garantia.Location = New System.Drawing.Point(234, 3)
        Me.txt_Tipo_Garantia.Name = "txt_Tipo_Garantia"
        Me.txt_Tipo_Garantia.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Garantia.TabIndex = 14
        Me.txt_Tipo_Garantia.Tag = "tag_Tipo_Garantia"
        Me.txt_Tipo_Garantia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.Location = New System.Drawing.Point(129, 7)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(86, 13)
        Me.Label100.TabIndex = 337
        Me.Label100.Tag = "tag_Tipo_Garantia"
        Me.Label100.Text = "Tipo de Garantia"
        '
        'btn_Tipo_Garantia
        '
        Me.btn_Tipo_Garantia.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Garantia.Location = New System.Drawing.Point(294, 2)
        Me.btn_Tipo_Garantia.Name = "btn_Tipo_Garantia"
        Me.btn_Tipo_Garantia.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Garantia.TabIndex = 15
        Me.btn_Tipo_Garantia.Tag = "tag_Tipo_Garantia"
        Me.btn_Tipo_Garantia.Text = "..."
        Me.btn_Tipo_Garantia.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Garantia.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Garantia
        '
        Me.lbl_Tipo_Garantia.AutoSize = True
        Me.lbl_Tipo_Garantia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Garantia.Location = New System.Drawing.Point(321, 7)
        Me.lbl_Tipo_Garantia.Name = "lbl_Tipo_Garantia"
        Me.lbl_Tipo_Garantia.Size = New System.Drawing.Size(113, 13)
        Me.lbl_Tipo_Garantia.TabIndex = 338
        Me.lbl_Tipo_Garantia.Tag = ""
        Me.lbl_Tipo_Garantia.Text = "TIPO DE GARANTIA"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txt_Tipo)
        Me.Panel6.Controls.Add(Me.lbl_Tipo)
        Me.Panel6.Controls.Add(Me.btn_Tipo)
        Me.Panel6.Controls.Add(Me.Label63)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 240)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1044, 24)
        Me.Panel6.TabIndex = 354
        Me.Panel6.Tag = "tag_tipo"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_Forma)
        Me.Panel5.Controls.Add(Me.lbl_Forma)
        Me.Panel5.Controls.Add(Me.btn_Forma)
    End Sub
End Class
