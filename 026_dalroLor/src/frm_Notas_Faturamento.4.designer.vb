Partial Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.cmbDispensadoLicicacao.Name = "cmbDispensadoLicicacao"
        Me.cmbDispensadoLicicacao.Size = New System.Drawing.Size(86, 21)
        Me.cmbDispensadoLicicacao.TabIndex = 87
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(39, 6)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(106, 13)
        Me.Label68.TabIndex = 86
        Me.Label68.Tag = ""
        Me.Label68.Text = "Dispensado Licitação"
        '
        'pnl_Ind_Pres
        '
        Me.pnl_Ind_Pres.Controls.Add(Me.cmb_Nr_Ind_Pres)
        Me.pnl_Ind_Pres.Controls.Add(Me.Label300)
        Me.pnl_Ind_Pres.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Ind_Pres.Location = New System.Drawing.Point(0, 790)
        Me.pnl_Ind_Pres.Name = "pnl_Ind_Pres"
        Me.pnl_Ind_Pres.Size = New System.Drawing.Size(1353, 24)
        Me.pnl_Ind_Pres.TabIndex = 68
        Me.pnl_Ind_Pres.Tag = ""
        '
        'cmb_Nr_Ind_Pres
        '
        Me.cmb_Nr_Ind_Pres.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nr_Ind_Pres.FormattingEnabled = True
        Me.cmb_Nr_Ind_Pres.Items.AddRange(New Object() {"0 - Não se aplica", "1 - Operação presencial", "2 - Operação não presencial, pela Internet", "3 - Operação não presencial, Teleatendimento", "4 - NFC-e em operação com entrega a domicílio", "5 - Operação presencial, fora do estabelecimento", "9 - Operação não presencial, outros"})
        Me.cmb_Nr_Ind_Pres.Location = New System.Drawing.Point(167, 3)
        Me.cmb_Nr_Ind_Pres.Name = "cmb_Nr_Ind_Pres"
        Me.cmb_Nr_Ind_Pres.Size = New System.Drawing.Size(269, 21)
        Me.cmb_Nr_Ind_Pres.TabIndex = 87
        '
        'Label300
        '
        Me.Label300.AutoSize = True
        Me.Label300.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label300.Location = New System.Drawing.Point(33, 7)
        Me.Label300.Name = "Label300"
        Me.Label300.Size = New System.Drawing.Size(114, 13)
        Me.Label300.TabIndex = 86
        Me.Label300.Tag = "tag_indicador_presenca"
        Me.Label300.Text = "Indicador de Presença"
        '
        'pnlIntermediadorPagamento
        '
        Me.pnlIntermediadorPagamento.Controls.Add(Me.txtIntermediadorPagador)
        Me.pnlIntermediadorPagamento.Controls.Add(Me.btnIntermediadorPagador)
        Me.pnlIntermediadorPagamento.Controls.Add(Me.lblIntermediadorPagador)
        Me.pnlIntermediadorPagamento.Controls.Add(Me.Label56)
        Me.pnlIntermediadorPagamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIntermediadorPagamento.Location = New System.Drawing.Point(0, 766)
        Me.pnlIntermediadorPagamento.Name = "pnlIntermediadorPagamento"
        Me.pnlIntermediadorPagamento.Size = New System.Drawing.Size(1353, 24)
        Me.pnlIntermediadorPagamento.TabIndex = 91
        '
        'txtIntermediadorPagador
        '
        Me.txtIntermediadorPagador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntermediadorPagador.Location = New System.Drawing.Point(167, 3)
        Me.txtIntermediadorPagador.Name = "txtIntermediadorPagador"
        Me.txtIntermediadorPagador.Size = New System.Drawing.Size(60, 21)
        Me.txtIntermediadorPagador.TabIndex = 252
        Me.txtIntermediadorPagador.Tag = ""
        Me.txtIntermediadorPagador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnIntermediadorPagador
        '
        Me.btnIntermediadorPagador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIntermediadorPagador.Location = New System.Drawing.Point(227, 2)
        Me.btnIntermediadorPagador.Name = "btnIntermediadorPagador"
        Me.btnIntermediadorPagador.Size = New System.Drawing.Size(25, 23)
        Me.btnIntermediadorPagador.TabIndex = 253
        Me.btnIntermediadorPagador.TabStop = False
        Me.btnIntermediadorPagador.Tag = ""
        Me.btnIntermediadorPagador.Text = "..."
        Me.btnIntermediadorPagador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIntermediadorPagador.UseVisualStyleBackColor = True
        '
        'lblIntermediadorPagador
        '
        Me.lblIntermediadorPagador.AutoSize = True
        Me.lblIntermediadorPagador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntermediadorPagador.Location = New System.Drawing.Point(254, 6)
        Me.lblIntermediadorPagador.Name = "lblIntermediadorPagador"
        Me.lblIntermediadorPagador.Size = New System.Drawing.Size(173, 13)
        Me.lblIntermediadorPagador.TabIndex = 254
        Me.lblIntermediadorPagador.Text = "INTERMEDIADOR PAGAMENTO"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(15, 7)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(132, 13)
        Me.Label56.TabIndex = 251
        Me.Label56.Tag = ""
        Me.Label56.Text = "Intermediador Pagamento"
        '
        'pnlEntidadeIntermediador
        '
        Me.pnlEntidadeIntermediador.Controls.Add(Me.txtEntidadeIntermediador)
        Me.pnlEntidadeIntermediador.Controls.Add(Me.btnEntidadeIntermediador)
        Me.pnlEntidadeIntermediador.Controls.Add(Me.lblEntidadeIntermediador)
        Me.pnlEntidadeIntermediador.Controls.Add(Me.Label54)
        Me.pnlEntidadeIntermediador.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEntidadeIntermediador.Location = New System.Drawing.Point(0, 742)
        Me.pnlEntidadeIntermediador.Name = "pnlEntidadeIntermediador"
        Me.pnlEntidadeIntermediador.Size = New System.Drawing.Size(1353, 24)
        Me.pnlEntidadeIntermediador.TabIndex = 89
        Me.pnlEntidadeIntermediador.Tag = ""
        '
        'txtEntidadeIntermediador
        '
        Me.txtEntidadeIntermediador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntidadeIntermediador.Location = New System.Drawing.Point(167, 3)
        Me.txtEntidadeIntermediador.Name = "txtEntidadeIntermediador"
        Me.txtEntidadeIntermediador.Size = New System.Drawing.Size(60, 21)
        Me.txtEntidadeIntermediador.TabIndex = 248
        Me.txtEntidadeIntermediador.Tag = ""
        Me.txtEntidadeIntermediador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnEntidadeIntermediador
        '
        Me.btnEntidadeIntermediador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEntidadeIntermediador.Location = New System.Drawing.Point(227, 2)
        Me.btnEntidadeIntermediador.Name = "btnEntidadeIntermediador"
        Me.btnEntidadeIntermediador.Size = New System.Drawing.Size(25, 23)
        Me.btnEntidadeIntermediador.TabIndex = 249
        Me.btnEntidadeIntermediador.TabStop = False
        Me.btnEntidadeIntermediador.Tag = ""
        Me.btnEntidadeIntermediador.Text = "..."
        Me.btnEntidadeIntermediador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEntidadeIntermediador.UseVisualStyleBackColor = True
        '
        'lblEntidadeIntermediador
        '
        Me.lblEntidadeIntermediador.AutoSize = True
        Me.lblEntidadeIntermediador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntidadeIntermediador.Location = New System.Drawing.Point(254, 7)
        Me.lblEntidadeIntermediador.Name = "lblEntidadeIntermediador"
        Me.lblEntidadeIntermediador.Size = New System.Drawing.Size(159, 13)
        Me.lblEntidadeIntermediador.TabIndex = 250
        Me.lblEntidadeIntermediador.Text = "ENTIDADE INTERMEDIADOR"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(27, 7)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(120, 13)
        Me.Label54.TabIndex = 86
        Me.Label54.Tag = ""
        Me.Label54.Text = "Entidade Intermediador"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cmbIntermediadorMarketplace)
        Me.Panel3.Controls.Add(Me.Label53)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 718)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1353, 24)
        Me.Panel3.TabIndex = 88
        Me.Panel3.Tag = ""
        '
        'cmbIntermediadorMarketplace
        '
        Me.cmbIntermediadorMarketplace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntermediadorMarketplace.FormattingEnabled = True
        Me.cmbIntermediadorMarketplace.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIntermediadorMarketplace.Location = New System.Drawing.Point(167, 3)
        Me.cmbIntermediadorMarketplace.Name = "cmbIntermediadorMarketplace"
        Me.cmbIntermediadorMarketplace.Size = New System.Drawing.Size(85, 21)
        Me.cmbIntermediadorMarketplace.TabIndex = 88
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(11, 7)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(137, 13)
        Me.Label53.TabIndex = 86
        Me.Label53.Tag = "tag_indicador_presenca"
        Me.Label53.Text = "Intermediador/Marketplace"
        '
        'pnl_Tabela_Preco
        '
        Me.pnl_Tabela_Preco.Controls.Add(Me.lkb_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.txt_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.btn_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.lbl_Tabela_Preco)
        Me.pnl_Tabela_Preco.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tabela_Preco.Location = New System.Drawing.Point(0, 694)
        Me.pnl_Tabela_Preco.Name = "pnl_Tabela_Preco"
        Me.pnl_Tabela_Preco.Size = New System.Drawing.Size(1353, 24)
        Me.pnl_Tabela_Preco.TabIndex = 23
        Me.pnl_Tabela_Preco.Tag = "tag_Tabela_Preco"
        '
        'lkb_Tabela_Preco
        '
        Me.lkb_Tabela_Preco.AutoSize = True
        Me.lkb_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Tabela_Preco.LinkColor = System.Drawing.Color.Black
        Me.lkb_Tabela_Preco.Location = New System.Drawing.Point(78, 7)
        Me.lkb_Tabela_Preco.Name = "lkb_Tabela_Preco"
        Me.lkb_Tabela_Preco.Size = New System.Drawing.Size(69, 13)
        Me.lkb_Tabela_Preco.TabIndex = 298
        Me.lkb_Tabela_Preco.TabStop = True
        Me.lkb_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.lkb_Tabela_Preco.Text = "Tabela Preço"
        '
        'txt_Tabela_Preco
        '
        Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela_Preco.Location = New System.Drawing.Point(167, 3)
        Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tabela_Preco.TabIndex = 39
        Me.txt_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Tabela_Preco
        '
        Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tabela_Preco.Location = New System.Drawing.Point(227, 2)
        Me.btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        Me.btn_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tabela_Preco.TabIndex = 245
        Me.btn_Tabela_Preco.TabStop = False
        Me.btn_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.btn_Tabela_Preco.Text = "..."
        Me.btn_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tabela_Preco.UseVisualStyleBackColor = True
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.AutoSize = True
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(254, 7)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Tabela_Preco.TabIndex = 247
        Me.lbl_Tabela_Preco.Text = "TABELA PRECO"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.lkb_Indicador_Venda)
        Me.Panel20.Controls.Add(Me.txt_Vendedor_Indicador_Venda)
        Me.Panel20.Controls.Add(Me.btn_Indicador_Venda)
        Me.Panel20.Controls.Add(Me.lbl_Vendedor_Indicador_Venda)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 670)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1353, 24)
        Me.Panel20.TabIndex = 21
        Me.Panel20.Tag = "tag_Vendedor_Indicador_Venda"
        '
        'lkb_Indicador_Venda
        '
        Me.lkb_Indicador_Venda.AutoSize = True
        Me.lkb_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Indicador_Venda.LinkColor = System.Drawing.Color.Black
        Me.lkb_Indicador_Venda.Location = New System.Drawing.Point(62, 7)
        Me.lkb_Indicador_Venda.Name = "lkb_Indicador_Venda"
        Me.lkb_Indicador_Venda.Size = New System.Drawing.Size(85, 13)
        Me.lkb_Indicador_Venda.TabIndex = 295
        Me.lkb_Indicador_Venda.TabStop = True
        Me.lkb_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.lkb_Indicador_Venda.Text = "Indicador Venda"
        '
        'txt_Vendedor_Indicador_Venda
        '
        Me.txt_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(167, 3)
        Me.txt_Vendedor_Indicador_Venda.Name = "txt_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor_Indicador_Venda.TabIndex = 38
        Me.txt_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Indicador_Venda
        '
        Me.btn_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Indicador_Venda.Location = New System.Drawing.Point(227, 2)
        Me.btn_Indicador_Venda.Name = "btn_Indicador_Venda"
        Me.btn_Indicador_Venda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Indicador_Venda.TabIndex = 39
        Me.btn_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.btn_Indicador_Venda.Text = "..."
        Me.btn_Indicador_Venda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Indicador_Venda.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor_Indicador_Venda
        '
        Me.lbl_Vendedor_Indicador_Venda.AutoSize = True
        Me.lbl_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(255, 6)
        Me.lbl_Vendedor_Indicador_Venda.Name = "lbl_Vendedor_Indicador_Venda"
        Me.lbl_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(171, 13)
        Me.lbl_Vendedor_Indicador_Venda.TabIndex = 269
        Me.lbl_Vendedor_Indicador_Venda.Text = "VENDEDOR INDICADOR VENDA"
        '
        'Panel_Moeda
        '
        Me.Panel_Moeda.Controls.Add(Me.lkb_Moeda)
        Me.Panel_Moeda.Controls.Add(Me.txt_Moeda)
        Me.Panel_Moeda.Controls.Add(Me.btn_Moeda)
        Me.Panel_Moeda.Controls.Add(Me.lbl_Moeda)
        Me.Panel_Moeda.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_Moeda.Location = New System.Drawing.Point(0, 646)
        Me.Panel_Moeda.Name = "Panel_Moeda"
        Me.Panel_Moeda.Size = New System.Drawing.Size(1353, 24)
        Me.Panel_Moeda.TabIndex = 20
        Me.Panel_Moeda.Tag = "tag_moeda"
        '
        'lkb_Moeda
        '
        Me.lkb_Moeda.AutoSize = True
        Me.lkb_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Moeda.LinkColor = System.Drawing.Color.Black
        Me.lkb_Moeda.Location = New System.Drawing.Point(108, 7)
        Me.lkb_Moeda.Name = "lkb_Moeda"
        Me.lkb_Moeda.Size = New System.Drawing.Size(39, 13)
        Me.lkb_Moeda.TabIndex = 294
        Me.lkb_Moeda.TabStop = True
        Me.lkb_Moeda.Tag = "tag_Moeda"
        Me.lkb_Moeda.Text = "Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(167, 3)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 36
        Me.txt_Moeda.Tag = "tag_Moeda"
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(227, 2)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 37
        Me.btn_Moeda.Tag = "tag_Moeda"
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(255, 6)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 198
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'pnlIntermediarioServico
        '
        Me.pnlIntermediarioServico.Controls.Add(Me.Label19)
        Me.pnlIntermediarioServico.Controls.Add(Me.txt_IntermediarioServico)
        Me.pnlIntermediarioServico.Controls.Add(Me.btn_IntermediarioServico)
        Me.pnlIntermediarioServico.Controls.Add(Me.lbl_IntermediarioServico)
        Me.pnlIntermediarioServico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIntermediarioServico.Location = New System.Drawing.Point(0, 622)
        Me.pnlIntermediarioServico.Name = "pnlIntermediarioServico"
        Me.pnlIntermediarioServico.Size = New System.Drawing.Size(1353, 24)
        Me.pnlIntermediarioServico.TabIndex = 71
        Me.pnlIntermediarioServico.Tag = "tag_IntermediarioServico"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label19.Location = New System.Drawing.Point(38, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(109, 13)
        Me.Label19.TabIndex = 431
        Me.Label19.Tag = "tag_IntermediarioServico"
        Me.Label19.Text = "Intermediário Serviço"
        '
        'txt_IntermediarioServico
        '
        Me.txt_IntermediarioServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IntermediarioServico.Location = New System.Drawing.Point(167, 3)
        Me.txt_IntermediarioServico.Name = "txt_IntermediarioServico"
        Me.txt_IntermediarioServico.Size = New System.Drawing.Size(59, 21)
        Me.txt_IntermediarioServico.TabIndex = 428
        Me.txt_IntermediarioServico.Tag = "tag_IntermediarioServico"
        Me.txt_IntermediarioServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_IntermediarioServico
        '
        Me.btn_IntermediarioServico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_IntermediarioServico.Location = New System.Drawing.Point(226, 2)
        Me.btn_IntermediarioServico.Name = "btn_IntermediarioServico"
        Me.btn_IntermediarioServico.Size = New System.Drawing.Size(26, 23)
        Me.btn_IntermediarioServico.TabIndex = 429
        Me.btn_IntermediarioServico.TabStop = False
        Me.btn_IntermediarioServico.Tag = "tag_IntermediarioServico"
        Me.btn_IntermediarioServico.Text = "..."
        Me.btn_IntermediarioServico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_IntermediarioServico.UseVisualStyleBackColor = True
        '
        'lbl_IntermediarioServico
        '
        Me.lbl_IntermediarioServico.AutoSize = True
        Me.lbl_IntermediarioServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_IntermediarioServico.Location = New System.Drawing.Point(255, 6)
        Me.lbl_IntermediarioServico.Name = "lbl_IntermediarioServico"
        Me.lbl_IntermediarioServico.Size = New System.Drawing.Size(149, 13)
        Me.lbl_IntermediarioServico.TabIndex = 430
        Me.lbl_IntermediarioServico.Tag = "tag_IntermediarioServico"
        Me.lbl_IntermediarioServico.Text = "INTERMEDIÁRIO SERVIÇO"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txt_Transportador_Redespacho)
        Me.Panel18.Controls.Add(Me.lbl_Transportador_Redespacho)
        Me.Panel18.Controls.Add(Me.btn_Transportador_Redespacho)
        Me.Panel18.Controls.Add(Me.Label45)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 598)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1353, 24)
        Me.Panel18.TabIndex = 19
        Me.Panel18.Tag = "tag_transportador_redespacho"
        '
        'txt_Transportador_Redespacho
        '
        Me.txt_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador_Redespacho.Location = New System.Drawing.Point(167, 3)
        Me.txt_Transportador_Redespacho.Name = "txt_Transportador_Redespacho"
        Me.txt_Transportador_Redespacho.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador_Redespacho.TabIndex = 34
        Me.txt_Transportador_Redespacho.Tag = "tag_transportador_redespacho"
        Me.txt_Transportador_Redespacho.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Transportador_Redespacho
        '
        Me.lbl_Transportador_Redespacho.AutoSize = True
        Me.lbl_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador_Redespacho.Location = New System.Drawing.Point(255, 6)
        Me.lbl_Transportador_Redespacho.Name = "lbl_Transportador_Redespacho"
        Me.lbl_Transportador_Redespacho.Size = New System.Drawing.Size(182, 13)
        Me.lbl_Transportador_Redespacho.TabIndex = 192
        Me.lbl_Transportador_Redespacho.Text = "TRANSPORTADOR REDESPACHO"
        '
        'btn_Transportador_Redespacho
        '
        Me.btn_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador_Redespacho.Location = New System.Drawing.Point(227, 2)
        Me.btn_Transportador_Redespacho.Name = "btn_Transportador_Redespacho"
        Me.btn_Transportador_Redespacho.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador_Redespacho.TabIndex = 35
        Me.btn_Transportador_Redespacho.TabStop = False
        Me.btn_Transportador_Redespacho.Tag = "tag_transportador_redespacho"
        Me.btn_Transportador_Redespacho.Text = "..."
        Me.btn_Transportador_Redespacho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador_Redespacho.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(9, 7)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(138, 13)
        Me.Label45.TabIndex = 191
        Me.Label45.Tag = "tag_transportador_redespacho"
        Me.Label45.Text = "Transportador Redespacho"
        '
        'Panel61
        '
        Me.Panel61.Controls.Add(Me.txtDtPrevisaoEntrega)
        Me.Panel61.Controls.Add(Me.Label66)
        Me.Panel61.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel61.Location = New System.Drawing.Point(0, 574)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(1353, 24)
        Me.Panel61.TabIndex = 252
        Me.Panel61.Tag = "tag_dtsaida"
        '
        'txtDtPrevisaoEntrega
        '
        Me.txtDtPrevisaoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtPrevisaoEntrega.Location = New System.Drawing.Point(167, 3)
        Me.txtDtPrevisaoEntrega.Name = "txtDtPrevisaoEntrega"
        Me.txtDtPrevisaoEntrega.Size = New System.Drawing.Size(86, 21)
        Me.txtDtPrevisaoEntrega.TabIndex = 26
        Me.txtDtPrevisaoEntrega.Tag = "tag_dtentrega"
        Me.txtDtPrevisaoEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(33, 7)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(115, 13)
        Me.Label66.TabIndex = 81
        Me.Label66.Tag = "tag_dtsaida"
        Me.Label66.Text = "Data Previsão Entrega"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.lkb_Veiculo)
        Me.Panel17.Controls.Add(Me.txt_Veiculo)
        Me.Panel17.Controls.Add(Me.lbl_Veiculo)
        Me.Panel17.Controls.Add(Me.btn_Veiculo)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 550)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1353, 24)
        Me.Panel17.TabIndex = 18
        Me.Panel17.Tag = "tag_veiculo"
        '
        'lkb_Veiculo
        '
        Me.lkb_Veiculo.AutoSize = True
        Me.lkb_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Veiculo.LinkColor = System.Drawing.Color.Black
        Me.lkb_Veiculo.Location = New System.Drawing.Point(107, 7)
        Me.lkb_Veiculo.Name = "lkb_Veiculo"
        Me.lkb_Veiculo.Size = New System.Drawing.Size(40, 13)
        Me.lkb_Veiculo.TabIndex = 245
        Me.lkb_Veiculo.TabStop = True
        Me.lkb_Veiculo.Tag = "tag_veiculo"
        Me.lkb_Veiculo.Text = "Veículo"
        '
        'txt_Veiculo
        '
        Me.txt_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo.Location = New System.Drawing.Point(167, 3)
        Me.txt_Veiculo.Name = "txt_Veiculo"
        Me.txt_Veiculo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Veiculo.TabIndex = 32
        Me.txt_Veiculo.Tag = "tag_veiculo"
        Me.txt_Veiculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Veiculo
        '
        Me.lbl_Veiculo.AutoSize = True
        Me.lbl_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Veiculo.Location = New System.Drawing.Point(255, 6)
        Me.lbl_Veiculo.Name = "lbl_Veiculo"
        Me.lbl_Veiculo.Size = New System.Drawing.Size(54, 13)
        Me.lbl_Veiculo.TabIndex = 105
        Me.lbl_Veiculo.Text = "VEICULO"
        '
        'btn_Veiculo
        '
        Me.btn_Veiculo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Veiculo.Location = New System.Drawing.Point(227, 2)
        Me.btn_Veiculo.Name = "btn_Veiculo"
        Me.btn_Veiculo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Veiculo.TabIndex = 33
        Me.btn_Veiculo.TabStop = False
        Me.btn_Veiculo.Tag = "tag_veiculo"
        Me.btn_Veiculo.Text = "..."
        Me.btn_Veiculo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Veiculo.UseVisualStyleBackColor = True
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.lkb_Transportador)
        Me.Panel16.Controls.Add(Me.txt_Transportador)
        Me.Panel16.Controls.Add(Me.lbl_Transportador)
        Me.Panel16.Controls.Add(Me.btn_Transportador)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 526)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1353, 24)
        Me.Panel16.TabIndex = 17
        Me.Panel16.Tag = "tag_transportador"
        '
        'lkb_Transportador
        '
        Me.lkb_Transportador.AutoSize = True
        Me.lkb_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Transportador.LinkColor = System.Drawing.Color.Black
        Me.lkb_Transportador.Location = New System.Drawing.Point(71, 7)
        Me.lkb_Transportador.Name = "lkb_Transportador"
        Me.lkb_Transportador.Size = New System.Drawing.Size(76, 13)
        Me.lkb_Transportador.TabIndex = 246
        Me.lkb_Transportador.TabStop = True
        Me.lkb_Transportador.Tag = "tag_transportador"
        Me.lkb_Transportador.Text = "Transportador"
        '
        'pnlEnderecoEntrega
        '
        Me.pnlEnderecoEntrega.Controls.Add(Me.txtEnderecoEntrega)
        Me.pnlEnderecoEntrega.Controls.Add(Me.btnEnderecoEntrega)
        Me.pnlEnderecoEntrega.Controls.Add(Me.lblEnderecoEntrega)
        Me.pnlEnderecoEntrega.Controls.Add(Me.Label50)
        Me.pnlEnderecoEntrega.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEnderecoEntrega.Location = New System.Drawing.Point(0, 502)
        Me.pnlEnderecoEntrega.Name = "pnlEnderecoEntrega"
        Me.pnlEnderecoEntrega.Size = New System.Drawing.Size(1353, 24)
        Me.pnlEnderecoEntrega.TabIndex = 73
        Me.pnlEnderecoEntrega.Tag = "tag_especie"
        Me.pnlEnderecoEntrega.Visible = False
        '
        'txtEnderecoEntrega
        '
        Me.txtEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEnderecoEntrega.Location = New System.Drawing.Point(167, 3)
        Me.txtEnderecoEntrega.Name = "txtEnderecoEntrega"
        Me.txtEnderecoEntrega.Size = New System.Drawing.Size(60, 21)
        Me.txtEnderecoEntrega.TabIndex = 248
        Me.txtEnderecoEntrega.Tag = "tag_Tabela_Preco"
        Me.txtEnderecoEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnEnderecoEntrega
        '
        Me.btnEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnderecoEntrega.Location = New System.Drawing.Point(227, 2)
        Me.btnEnderecoEntrega.Name = "btnEnderecoEntrega"
        Me.btnEnderecoEntrega.Size = New System.Drawing.Size(25, 23)
        Me.btnEnderecoEntrega.TabIndex = 249
        Me.btnEnderecoEntrega.TabStop = False
        Me.btnEnderecoEntrega.Tag = "tag_Tabela_Preco"
        Me.btnEnderecoEntrega.Text = "..."
        Me.btnEnderecoEntrega.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnderecoEntrega.UseVisualStyleBackColor = True
        '
        'lblEnderecoEntrega
        '
        Me.lblEnderecoEntrega.AutoSize = True
        Me.lblEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnderecoEntrega.Location = New System.Drawing.Point(256, 6)
        Me.lblEnderecoEntrega.Name = "lblEnderecoEntrega"
        Me.lblEnderecoEntrega.Size = New System.Drawing.Size(133, 13)
        Me.lblEnderecoEntrega.TabIndex = 250
        Me.lblEnderecoEntrega.Text = "ENDEREÇO DE ENTREGA"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(39, 7)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(108, 13)
        Me.Label50.TabIndex = 86
        Me.Label50.Tag = ""
        Me.Label50.Text = "Endereço de Entrega"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_Frete)
        Me.Panel15.Controls.Add(Me.Label39)
        Me.Panel15.Controls.Add(Me.btn_Frete)
        Me.Panel15.Controls.Add(Me.lbl_Frete)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 478)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1353, 24)
        Me.Panel15.TabIndex = 16
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(167, 3)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 28
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(110, 7)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(37, 13)
        Me.Label39.TabIndex = 169
        Me.Label39.Text = "Frete"
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(227, 2)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 29
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(255, 7)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 170
        Me.lbl_Frete.Text = "FRETE"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_Hora_Saida)
        Me.Panel14.Controls.Add(Me.Label13)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 454)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1353, 24)
        Me.Panel14.TabIndex = 15
        Me.Panel14.Tag = "tag_hora_saida"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.lbl_Convenio)
        Me.Panel13.Controls.Add(Me.txt_DtSaida)
        Me.Panel13.Controls.Add(Me.Label11)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 430)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1353, 24)
        Me.Panel13.TabIndex = 14
        Me.Panel13.Tag = "tag_dtsaida"
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(255, 6)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 82
        Me.lbl_Convenio.Text = "CONVENIO"
        Me.lbl_Convenio.Visible = False
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txt_DtCompetencia)
        Me.Panel12.Controls.Add(Me.Label17)
        Me.Panel12.Controls.Add(Me.txt_DtEmissao)
        Me.Panel12.Controls.Add(Me.Label12)
        Me.Panel12.Controls.Add(Me.lbl_Orcamento)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 382)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1353, 48)
        Me.Panel12.TabIndex = 13
        '
        'txt_DtCompetencia
        '
        Me.txt_DtCompetencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtCompetencia.Location = New System.Drawing.Point(167, 27)
        Me.txt_DtCompetencia.MaxLength = 7
        Me.txt_DtCompetencia.Name = "txt_DtCompetencia"
        Me.txt_DtCompetencia.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtCompetencia.TabIndex = 271
        Me.txt_DtCompetencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(52, 31)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(95, 13)
        Me.Label17.TabIndex = 272
        Me.Label17.Text = "Data Competência"
        '
        'lbl_Orcamento
        '
        Me.lbl_Orcamento.AutoSize = True
        Me.lbl_Orcamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Orcamento.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lbl_Orcamento.Location = New System.Drawing.Point(255, 7)
        Me.lbl_Orcamento.Name = "lbl_Orcamento"
        Me.lbl_Orcamento.Size = New System.Drawing.Size(76, 13)
        Me.lbl_Orcamento.TabIndex = 270
        Me.lbl_Orcamento.TabStop = True
        Me.lbl_Orcamento.Text = "ORÇAMENTO"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.btnFormasMultiplasPagamento)
        Me.Panel11.Controls.Add(Me.lkCidadePrestacaoServico)
        Me.Panel11.Controls.Add(Me.txtCidade)
        Me.Panel11.Controls.Add(Me.btnCidade)
        Me.Panel11.Controls.Add(Me.lbl_Cidade)
        Me.Panel11.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.Panel11.Controls.Add(Me.txt_FrPagto)
        Me.Panel11.Controls.Add(Me.lbl_FrPagto)
        Me.Panel11.Controls.Add(Me.btn_FrPagto)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 334)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1353, 48)
        Me.Panel11.TabIndex = 12
        '
        'btnFormasMultiplasPagamento
        '
        Me.btnFormasMultiplasPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormasMultiplasPagamento.Location = New System.Drawing.Point(251, 2)
        Me.btnFormasMultiplasPagamento.Name = "btnFormasMultiplasPagamento"
        Me.btnFormasMultiplasPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btnFormasMultiplasPagamento.TabIndex = 409
        Me.btnFormasMultiplasPagamento.TabStop = False
        Me.btnFormasMultiplasPagamento.Text = "..."
        Me.btnFormasMultiplasPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormasMultiplasPagamento.UseVisualStyleBackColor = True
        '
        'lkCidadePrestacaoServico
        '
        Me.lkCidadePrestacaoServico.AutoSize = True
        Me.lkCidadePrestacaoServico.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkCidadePrestacaoServico.LinkColor = System.Drawing.Color.Black
        Me.lkCidadePrestacaoServico.Location = New System.Drawing.Point(18, 31)
        Me.lkCidadePrestacaoServico.Name = "lkCidadePrestacaoServico"
        Me.lkCidadePrestacaoServico.Size = New System.Drawing.Size(129, 13)
        Me.lkCidadePrestacaoServico.TabIndex = 408
        Me.lkCidadePrestacaoServico.TabStop = True
        Me.lkCidadePrestacaoServico.Tag = "tag_Cidade"
        Me.lkCidadePrestacaoServico.Text = "Cidade Prestação Serviço"
        '
        'txtCidade
        '
        Me.txtCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCidade.Location = New System.Drawing.Point(167, 27)
        Me.txtCidade.Name = "txtCidade"
        Me.txtCidade.Size = New System.Drawing.Size(60, 21)
        Me.txtCidade.TabIndex = 405
        Me.txtCidade.Tag = "tag_Cidade"
        Me.txtCidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnCidade
        '
        Me.btnCidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCidade.Location = New System.Drawing.Point(227, 26)
        Me.btnCidade.Name = "btnCidade"
        Me.btnCidade.Size = New System.Drawing.Size(25, 23)
        Me.btnCidade.TabIndex = 406
        Me.btnCidade.TabStop = False
        Me.btnCidade.Tag = "tag_Cidade"
        Me.btnCidade.Text = "..."
        Me.btnCidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCidade.UseVisualStyleBackColor = True
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(255, 31)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade.TabIndex = 407
        Me.lbl_Cidade.Text = "CIDADE"
        '
        'lkb_Forma_Pagamento
        '
        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(35, 7)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(111, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 245
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lkb_Carteira)
        Me.Panel10.Controls.Add(Me.txt_Carteira)
        Me.Panel10.Controls.Add(Me.lbl_Carteira)
        Me.Panel10.Controls.Add(Me.btn_Carteira)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 310)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1353, 24)
        Me.Panel10.TabIndex = 11
        '
        'lkb_Carteira
        '
        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(93, 7)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(53, 13)
        Me.lkb_Carteira.TabIndex = 244
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Text = "Carteira"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.ed_NrProtocoloNFE)
        Me.Panel9.Controls.Add(Me.Label36)
        Me.Panel9.Controls.Add(Me.lbl_RPS)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 286)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1353, 24)
        Me.Panel9.TabIndex = 10
        '
        'lbl_RPS
        '
        Me.lbl_RPS.AutoSize = True
        Me.lbl_RPS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_RPS.Location = New System.Drawing.Point(799, 7)
        Me.lbl_RPS.Name = "lbl_RPS"
        Me.lbl_RPS.Size = New System.Drawing.Size(29, 13)
        Me.lbl_RPS.TabIndex = 20
        Me.lbl_RPS.Text = "RPS"
        '
        'lay_Produto
        '
        Me.lay_Produto.Controls.Add(Me.Label64)
        Me.lay_Produto.Controls.Add(Me.txtTipoOperacao)
        Me.lay_Produto.Controls.Add(Me.lblTipoOperacao)
        Me.lay_Produto.Controls.Add(Me.btnTipoOperacao)
        Me.lay_Produto.Controls.Add(Me.lkbUnidadeProdutiva)
        Me.lay_Produto.Controls.Add(Me.txtUnidadeProdutiva)
        Me.lay_Produto.Controls.Add(Me.lblDescricaoUnidadeProdutiva)
        Me.lay_Produto.Controls.Add(Me.btnUnidadeProdutiva)
        Me.lay_Produto.Controls.Add(Me.FatAutorizado)
        Me.lay_Produto.Controls.Add(Me.cmb_Aut_Fat)
        Me.lay_Produto.Controls.Add(Me.gbxRecebimentoDiversasMoedas)
        Me.lay_Produto.Controls.Add(Me.ed_Status_NFE)
        Me.lay_Produto.Controls.Add(Me.Label32)
        Me.lay_Produto.Controls.Add(Me.ed_NFE)
        Me.lay_Produto.Controls.Add(Me.Label31)
        Me.lay_Produto.Controls.Add(Me.txt_Tipo_NFe)
        Me.lay_Produto.Controls.Add(Me.lbl_Tipo_NFe)
        Me.lay_Produto.Controls.Add(Me.ed_Documento)
        Me.lay_Produto.Controls.Add(Me.btn_Tipo_NFe)
        Me.lay_Produto.Controls.Add(Me.Label6)
        Me.lay_Produto.Controls.Add(Me.Label43)
        Me.lay_Produto.Controls.Add(Me.txt_SerieNF)
        Me.lay_Produto.Controls.Add(Me.lbl_Cod_Modelo)
        Me.lay_Produto.Controls.Add(Me.Label10)
        Me.lay_Produto.Controls.Add(Me.ed_Status)
        Me.lay_Produto.Controls.Add(Me.lbl_SerieNF)
        Me.lay_Produto.Controls.Add(Me.Label24)
        Me.lay_Produto.Controls.Add(Me.btn_SerieNF)
        Me.lay_Produto.Controls.Add(Me.lkb_Filial)
        Me.lay_Produto.Controls.Add(Me.lbl_Status)
        Me.lay_Produto.Controls.Add(Me.txt_Cliente)
        Me.lay_Produto.Controls.Add(Me.ed_Filial)
        Me.lay_Produto.Controls.Add(Me.lbl_Cliente)
        Me.lay_Produto.Controls.Add(Me.lbl_Filial)
        Me.lay_Produto.Controls.Add(Me.txt_Codigo)
        Me.lay_Produto.Controls.Add(Me.btn_Filial)
        Me.lay_Produto.Controls.Add(Me.btn_Cliente)
        Me.lay_Produto.Controls.Add(Me.Label1)
        Me.lay_Produto.Controls.Add(Me.lkb_Cliente)
        Me.lay_Produto.Controls.Add(Me.lbl_Cod)
        Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Produto.Location = New System.Drawing.Point(0, 22)
        Me.lay_Produto.Name = "lay_Produto"
        Me.lay_Produto.Size = New System.Drawing.Size(1353, 264)
        Me.lay_Produto.TabIndex = 1
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(21, 56)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(123, 13)
        Me.Label64.TabIndex = 256
        Me.Label64.Text = "Tipo Op. Ente Público"
        '
        'txtTipoOperacao
        '
        Me.txtTipoOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoOperacao.Location = New System.Drawing.Point(167, 51)
        Me.txtTipoOperacao.Name = "txtTipoOperacao"
        Me.txtTipoOperacao.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoOperacao.TabIndex = 253
        Me.txtTipoOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTipoOperacao
        '
        Me.lblTipoOperacao.AutoSize = True
        Me.lblTipoOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoOperacao.Location = New System.Drawing.Point(255, 55)
        Me.lblTipoOperacao.Name = "lblTipoOperacao"
        Me.lblTipoOperacao.Size = New System.Drawing.Size(177, 13)
        Me.lblTipoOperacao.TabIndex = 255
        Me.lblTipoOperacao.Text = "TIPO OPERAÇÃO ENTE PÚBLICO"
        '
        'btnTipoOperacao
        '
        Me.btnTipoOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoOperacao.Location = New System.Drawing.Point(227, 50)
        Me.btnTipoOperacao.Name = "btnTipoOperacao"
        Me.btnTipoOperacao.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoOperacao.TabIndex = 254
        Me.btnTipoOperacao.TabStop = False
        Me.btnTipoOperacao.Text = "..."
        Me.btnTipoOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoOperacao.UseVisualStyleBackColor = True
        '
        'lkbUnidadeProdutiva
        '
        Me.lkbUnidadeProdutiva.AutoSize = True
        Me.lkbUnidadeProdutiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkbUnidadeProdutiva.Location = New System.Drawing.Point(53, 78)
        Me.lkbUnidadeProdutiva.Name = "lkbUnidadeProdutiva"
        Me.lkbUnidadeProdutiva.Size = New System.Drawing.Size(95, 13)
        Me.lkbUnidadeProdutiva.TabIndex = 252
        Me.lkbUnidadeProdutiva.Tag = "tag_UProdutiva"
        Me.lkbUnidadeProdutiva.Text = "Unidade Produtiva"
        Me.lkbUnidadeProdutiva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUnidadeProdutiva
        '
        Me.txtUnidadeProdutiva.Enabled = False
        Me.txtUnidadeProdutiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnidadeProdutiva.Location = New System.Drawing.Point(167, 75)
        Me.txtUnidadeProdutiva.Name = "txtUnidadeProdutiva"
        Me.txtUnidadeProdutiva.Size = New System.Drawing.Size(60, 21)
        Me.txtUnidadeProdutiva.TabIndex = 249
        Me.txtUnidadeProdutiva.Tag = "tagUnidadeProdutiva"
        Me.txtUnidadeProdutiva.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDescricaoUnidadeProdutiva
        '
        Me.lblDescricaoUnidadeProdutiva.AutoSize = True
        Me.lblDescricaoUnidadeProdutiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricaoUnidadeProdutiva.Location = New System.Drawing.Point(255, 79)
        Me.lblDescricaoUnidadeProdutiva.Name = "lblDescricaoUnidadeProdutiva"
        Me.lblDescricaoUnidadeProdutiva.Size = New System.Drawing.Size(126, 13)
        Me.lblDescricaoUnidadeProdutiva.TabIndex = 251
        Me.lblDescricaoUnidadeProdutiva.Tag = "tag_UProdutiva"
        Me.lblDescricaoUnidadeProdutiva.Text = "UNIDADE PRODUTIVA"
        '
        'btnUnidadeProdutiva
        '
        Me.btnUnidadeProdutiva.Enabled = False
        Me.btnUnidadeProdutiva.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnidadeProdutiva.Location = New System.Drawing.Point(227, 74)
        Me.btnUnidadeProdutiva.Name = "btnUnidadeProdutiva"
        Me.btnUnidadeProdutiva.Size = New System.Drawing.Size(25, 23)
        Me.btnUnidadeProdutiva.TabIndex = 250
        Me.btnUnidadeProdutiva.TabStop = False
        Me.btnUnidadeProdutiva.Text = "..."
        Me.btnUnidadeProdutiva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUnidadeProdutiva.UseVisualStyleBackColor = True
        '
        'FatAutorizado
        '
        Me.FatAutorizado.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FatAutorizado.AutoSize = True
        Me.FatAutorizado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FatAutorizado.Location = New System.Drawing.Point(550, 154)
        Me.FatAutorizado.Margin = New System.Windows.Forms.Padding(3, 0, 15, 0)
        Me.FatAutorizado.Name = "FatAutorizado"
        Me.FatAutorizado.Size = New System.Drawing.Size(146, 13)
        Me.FatAutorizado.TabIndex = 248
        Me.FatAutorizado.Text = "Faturamento Autorizado"
        Me.FatAutorizado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmb_Aut_Fat
        '
        Me.cmb_Aut_Fat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Aut_Fat.Enabled = False
        Me.cmb_Aut_Fat.FormattingEnabled = True
        Me.cmb_Aut_Fat.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Aut_Fat.Location = New System.Drawing.Point(708, 151)
        Me.cmb_Aut_Fat.Name = "cmb_Aut_Fat"
        Me.cmb_Aut_Fat.Size = New System.Drawing.Size(73, 21)
        Me.cmb_Aut_Fat.TabIndex = 246
        '
        'gbxRecebimentoDiversasMoedas
        '
        Me.gbxRecebimentoDiversasMoedas.Controls.Add(Me.lkbMoeda)
        Me.gbxRecebimentoDiversasMoedas.Controls.Add(Me.Panel1)
        Me.gbxRecebimentoDiversasMoedas.Controls.Add(Me.txtValorRecebido)
        Me.gbxRecebimentoDiversasMoedas.Controls.Add(Me.lblValorRecebido)
        Me.gbxRecebimentoDiversasMoedas.Controls.Add(Me.cmbMoeda)
        Me.gbxRecebimentoDiversasMoedas.Controls.Add(Me.lblSaldoReceber)
        Me.gbxRecebimentoDiversasMoedas.Controls.Add(Me.lblSaldo)
        Me.gbxRecebimentoDiversasMoedas.Controls.Add(Me.lblValorReceber)
        Me.gbxRecebimentoDiversasMoedas.Controls.Add(Me.Label38)
        Me.gbxRecebimentoDiversasMoedas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxRecebimentoDiversasMoedas.Location = New System.Drawing.Point(817, 7)
        Me.gbxRecebimentoDiversasMoedas.Name = "gbxRecebimentoDiversasMoedas"
        Me.gbxRecebimentoDiversasMoedas.Size = New System.Drawing.Size(535, 195)
        Me.gbxRecebimentoDiversasMoedas.TabIndex = 244
        Me.gbxRecebimentoDiversasMoedas.TabStop = False
        Me.gbxRecebimentoDiversasMoedas.Text = "Recebimento Diversas Moedas"
        Me.gbxRecebimentoDiversasMoedas.Visible = False
        '
        'lkbMoeda
        '
        Me.lkbMoeda.AutoSize = True
        Me.lkbMoeda.LinkColor = System.Drawing.Color.Black
        Me.lkbMoeda.Location = New System.Drawing.Point(14, 62)
        Me.lkbMoeda.Name = "lkbMoeda"
        Me.lkbMoeda.Size = New System.Drawing.Size(45, 13)
        Me.lkbMoeda.TabIndex = 9
        Me.lkbMoeda.TabStop = True
        Me.lkbMoeda.Text = "Moeda"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dgvCotacao)
        Me.Panel1.Location = New System.Drawing.Point(0, 85)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(535, 110)
        Me.Panel1.TabIndex = 8
        '
        'dgvCotacao
        '
        Me.dgvCotacao.AllowUserToAddRows = False
        Me.dgvCotacao.AllowUserToDeleteRows = False
        Me.dgvCotacao.BackgroundColor = System.Drawing.Color.White
        Me.dgvCotacao.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCotacao.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Codigo, Me.Moeda, Me.Cotação, Me.Valor_recebido, Me.Valor_Convertido, Me.X_REMOVER_CONVERSAO, Me.CD_MOEDA})
        Me.dgvCotacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCotacao.Location = New System.Drawing.Point(0, 0)
        Me.dgvCotacao.Name = "dgvCotacao"
        Me.dgvCotacao.ReadOnly = True
        Me.dgvCotacao.RowHeadersWidth = 51
        Me.dgvCotacao.Size = New System.Drawing.Size(535, 110)
        Me.dgvCotacao.TabIndex = 0
        '
    End Sub

End Class
