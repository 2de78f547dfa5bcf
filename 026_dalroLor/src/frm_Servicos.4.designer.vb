Partial Class frm_Servicos
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.Panel12.Controls.Add(Me.Label4)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 360)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1242, 24)
        Me.Panel12.TabIndex = 482
        Me.Panel12.Tag = "tag_Vl_Minimo_Ret_INSS_PF"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_Vl_Minimo_Ret_INSS)
        Me.Panel11.Controls.Add(Me.Label24)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 336)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1242, 24)
        Me.Panel11.TabIndex = 481
        Me.Panel11.Tag = "tag_Vl_Minimo_Ret_INSS"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txt_PrRed_ISS)
        Me.Panel10.Controls.Add(Me.Label36)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 312)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1242, 24)
        Me.Panel10.TabIndex = 480
        Me.Panel10.Tag = "tag_prred_icms"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_PrComissao)
        Me.Panel9.Controls.Add(Me.Label27)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 288)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1242, 24)
        Me.Panel9.TabIndex = 479
        Me.Panel9.Tag = "tag_PrComissao"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_VlVenda_Minimo)
        Me.Panel8.Controls.Add(Me.Label28)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 264)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1242, 24)
        Me.Panel8.TabIndex = 478
        Me.Panel8.Tag = "tag_VlVenda_Minimo"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txt_ISS)
        Me.Panel7.Controls.Add(Me.Label34)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 240)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1242, 24)
        Me.Panel7.TabIndex = 477
        Me.Panel7.Tag = "tag_ISS"
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.txt_NrReferencia)
        Me.Panel41.Controls.Add(Me.Label68)
        Me.Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel41.Location = New System.Drawing.Point(0, 216)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(1242, 24)
        Me.Panel41.TabIndex = 477
        Me.Panel41.Tag = "tag_NrReferencia"
        '
        'txt_NrReferencia
        '
        Me.txt_NrReferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrReferencia.Location = New System.Drawing.Point(267, 2)
        Me.txt_NrReferencia.Name = "txt_NrReferencia"
        Me.txt_NrReferencia.Size = New System.Drawing.Size(135, 21)
        Me.txt_NrReferencia.TabIndex = 23
        Me.txt_NrReferencia.Tag = "tag_NrReferencia"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(137, 5)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(110, 13)
        Me.Label68.TabIndex = 168
        Me.Label68.Tag = "tag_NrReferencia"
        Me.Label68.Text = "Código de Referência"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txt_CodIdentificacao)
        Me.Panel6.Controls.Add(Me.Label20)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 192)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1242, 24)
        Me.Panel6.TabIndex = 476
        Me.Panel6.Tag = "tag_CodIdentificacao"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_Centro_Custo_Venda)
        Me.Panel5.Controls.Add(Me.Label26)
        Me.Panel5.Controls.Add(Me.btn_Centro_Custo_Venda)
        Me.Panel5.Controls.Add(Me.lbl_Centro_Custo_Venda)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 168)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1242, 24)
        Me.Panel5.TabIndex = 475
        Me.Panel5.Tag = "tag_Centro_Custo_Venda"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_Conta_Gerencial_Saida)
        Me.Panel4.Controls.Add(Me.Label30)
        Me.Panel4.Controls.Add(Me.btn_Conta_Gerencial_Saida)
        Me.Panel4.Controls.Add(Me.lbl_Conta_Gerencial_Saida)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 144)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1242, 24)
        Me.Panel4.TabIndex = 474
        Me.Panel4.Tag = "tag_Conta_Gerencial_Saida"
        '
        'pnlContaContabilDebito
        '
        Me.pnlContaContabilDebito.Controls.Add(Me.txt_ContaContabilDebito)
        Me.pnlContaContabilDebito.Controls.Add(Me.labelContaContabilDebito)
        Me.pnlContaContabilDebito.Controls.Add(Me.btn_ContaContabilDebito)
        Me.pnlContaContabilDebito.Controls.Add(Me.lbl_ContaContabilDebito)
        Me.pnlContaContabilDebito.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContaContabilDebito.Location = New System.Drawing.Point(0, 120)
        Me.pnlContaContabilDebito.Name = "pnlContaContabilDebito"
        Me.pnlContaContabilDebito.Size = New System.Drawing.Size(1242, 24)
        Me.pnlContaContabilDebito.TabIndex = 539
        Me.pnlContaContabilDebito.Tag = "tag_ContaContabilDebito"
        '
        'txt_ContaContabilDebito
        '
        Me.txt_ContaContabilDebito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContaContabilDebito.Location = New System.Drawing.Point(267, 3)
        Me.txt_ContaContabilDebito.Name = "txt_ContaContabilDebito"
        Me.txt_ContaContabilDebito.Size = New System.Drawing.Size(60, 21)
        Me.txt_ContaContabilDebito.TabIndex = 19
        Me.txt_ContaContabilDebito.Tag = "tag_ContaContabilDebito"
        Me.txt_ContaContabilDebito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelContaContabilDebito
        '
        Me.labelContaContabilDebito.AutoSize = True
        Me.labelContaContabilDebito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelContaContabilDebito.Location = New System.Drawing.Point(122, 7)
        Me.labelContaContabilDebito.Name = "labelContaContabilDebito"
        Me.labelContaContabilDebito.Size = New System.Drawing.Size(127, 13)
        Me.labelContaContabilDebito.TabIndex = 342
        Me.labelContaContabilDebito.Tag = "tag_ContaContabilDebito"
        Me.labelContaContabilDebito.Text = "Conta Contábil de Débito"
        '
        'btn_ContaContabilDebito
        '
        Me.btn_ContaContabilDebito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ContaContabilDebito.Location = New System.Drawing.Point(328, 2)
        Me.btn_ContaContabilDebito.Name = "btn_ContaContabilDebito"
        Me.btn_ContaContabilDebito.Size = New System.Drawing.Size(25, 23)
        Me.btn_ContaContabilDebito.TabIndex = 20
        Me.btn_ContaContabilDebito.TabStop = False
        Me.btn_ContaContabilDebito.Tag = "tag_ContaContabilDebito"
        Me.btn_ContaContabilDebito.Text = "..."
        Me.btn_ContaContabilDebito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_ContaContabilDebito.UseVisualStyleBackColor = True
        '
        'lbl_ContaContabilDebito
        '
        Me.lbl_ContaContabilDebito.AutoSize = True
        Me.lbl_ContaContabilDebito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ContaContabilDebito.Location = New System.Drawing.Point(354, 7)
        Me.lbl_ContaContabilDebito.Name = "lbl_ContaContabilDebito"
        Me.lbl_ContaContabilDebito.Size = New System.Drawing.Size(146, 13)
        Me.lbl_ContaContabilDebito.TabIndex = 343
        Me.lbl_ContaContabilDebito.Text = "CONTA CONTABIL DEBITO"
        Me.lbl_ContaContabilDebito.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlContaContabilCredito
        '
        Me.pnlContaContabilCredito.Controls.Add(Me.txt_ContaContabilCredito)
        Me.pnlContaContabilCredito.Controls.Add(Me.labelContaContabilCredito)
        Me.pnlContaContabilCredito.Controls.Add(Me.btn_ContaContabilCredito)
        Me.pnlContaContabilCredito.Controls.Add(Me.lbl_ContaContabilCredito)
        Me.pnlContaContabilCredito.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContaContabilCredito.Location = New System.Drawing.Point(0, 96)
        Me.pnlContaContabilCredito.Name = "pnlContaContabilCredito"
        Me.pnlContaContabilCredito.Size = New System.Drawing.Size(1242, 24)
        Me.pnlContaContabilCredito.TabIndex = 538
        Me.pnlContaContabilCredito.Tag = "tag_ContaContabilCredito"
        '
        'txt_ContaContabilCredito
        '
        Me.txt_ContaContabilCredito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContaContabilCredito.Location = New System.Drawing.Point(267, 3)
        Me.txt_ContaContabilCredito.Name = "txt_ContaContabilCredito"
        Me.txt_ContaContabilCredito.Size = New System.Drawing.Size(60, 21)
        Me.txt_ContaContabilCredito.TabIndex = 19
        Me.txt_ContaContabilCredito.Tag = "tag_ContaContabilCredito"
        Me.txt_ContaContabilCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelContaContabilCredito
        '
        Me.labelContaContabilCredito.AutoSize = True
        Me.labelContaContabilCredito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelContaContabilCredito.Location = New System.Drawing.Point(118, 7)
        Me.labelContaContabilCredito.Name = "labelContaContabilCredito"
        Me.labelContaContabilCredito.Size = New System.Drawing.Size(131, 13)
        Me.labelContaContabilCredito.TabIndex = 342
        Me.labelContaContabilCredito.Tag = "tag_ContaContabilCredito"
        Me.labelContaContabilCredito.Text = "Conta Contábil de Crédito"
        '
        'btn_ContaContabilCredito
        '
        Me.btn_ContaContabilCredito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ContaContabilCredito.Location = New System.Drawing.Point(328, 2)
        Me.btn_ContaContabilCredito.Name = "btn_ContaContabilCredito"
        Me.btn_ContaContabilCredito.Size = New System.Drawing.Size(25, 23)
        Me.btn_ContaContabilCredito.TabIndex = 20
        Me.btn_ContaContabilCredito.TabStop = False
        Me.btn_ContaContabilCredito.Tag = "tag_ContaContabilCredito"
        Me.btn_ContaContabilCredito.Text = "..."
        Me.btn_ContaContabilCredito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_ContaContabilCredito.UseVisualStyleBackColor = True
        '
        'lbl_ContaContabilCredito
        '
        Me.lbl_ContaContabilCredito.AutoSize = True
        Me.lbl_ContaContabilCredito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ContaContabilCredito.Location = New System.Drawing.Point(354, 7)
        Me.lbl_ContaContabilCredito.Name = "lbl_ContaContabilCredito"
        Me.lbl_ContaContabilCredito.Size = New System.Drawing.Size(154, 13)
        Me.lbl_ContaContabilCredito.TabIndex = 343
        Me.lbl_ContaContabilCredito.Text = "CONTA CONTABIL CREDITO"
        Me.lbl_ContaContabilCredito.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_Cidade)
        Me.Panel3.Controls.Add(Me.lbl_Cidade)
        Me.Panel3.Controls.Add(Me.btn_Cidade)
        Me.Panel3.Controls.Add(Me.Label35)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 72)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1242, 24)
        Me.Panel3.TabIndex = 473
        Me.Panel3.Tag = "tag_Cidade"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txt_NBS)
        Me.Panel2.Controls.Add(Me.btn_NBS)
        Me.Panel2.Controls.Add(Me.Label60)
        Me.Panel2.Controls.Add(Me.lbl_NBS)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1242, 24)
        Me.Panel2.TabIndex = 472
        Me.Panel2.Tag = "tag_NBS"
        '
        'txt_NBS
        '
        Me.txt_NBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NBS.Location = New System.Drawing.Point(267, 2)
        Me.txt_NBS.MaxLength = 8
        Me.txt_NBS.Name = "txt_NBS"
        Me.txt_NBS.Size = New System.Drawing.Size(60, 21)
        Me.txt_NBS.TabIndex = 17
        Me.txt_NBS.Tag = "tag_NBS"
        '
        'btn_NBS
        '
        Me.btn_NBS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NBS.Location = New System.Drawing.Point(328, 1)
        Me.btn_NBS.Name = "btn_NBS"
        Me.btn_NBS.Size = New System.Drawing.Size(25, 23)
        Me.btn_NBS.TabIndex = 18
        Me.btn_NBS.Tag = "tag_NBS"
        Me.btn_NBS.Text = "..."
        Me.btn_NBS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NBS.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(182, 6)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(66, 13)
        Me.Label60.TabIndex = 446
        Me.Label60.Tag = "tag_NBS"
        Me.Label60.Text = "Número NBS"
        '
        'lbl_NBS
        '
        Me.lbl_NBS.AutoSize = True
        Me.lbl_NBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NBS.Location = New System.Drawing.Point(355, 6)
        Me.lbl_NBS.Name = "lbl_NBS"
        Me.lbl_NBS.Size = New System.Drawing.Size(28, 13)
        Me.lbl_NBS.TabIndex = 447
        Me.lbl_NBS.Text = "NBS"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lkb_Natureza_DUF)
        Me.Panel1.Controls.Add(Me.txt_CME_DUF)
        Me.Panel1.Controls.Add(Me.lbl_CME_DUF)
        Me.Panel1.Controls.Add(Me.btn_CME_DUF)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1242, 24)
        Me.Panel1.TabIndex = 471
        Me.Panel1.Tag = "tag_CME_DUF"
        '
        'lkb_Natureza_DUF
        '
        Me.lkb_Natureza_DUF.AutoSize = True
        Me.lkb_Natureza_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Natureza_DUF.LinkColor = System.Drawing.Color.Black
        Me.lkb_Natureza_DUF.Location = New System.Drawing.Point(144, 7)
        Me.lkb_Natureza_DUF.Name = "lkb_Natureza_DUF"
        Me.lkb_Natureza_DUF.Size = New System.Drawing.Size(103, 13)
        Me.lkb_Natureza_DUF.TabIndex = 472
        Me.lkb_Natureza_DUF.TabStop = True
        Me.lkb_Natureza_DUF.Tag = "tag_CME_DUF"
        Me.lkb_Natureza_DUF.Text = "Natureza Dentro UF"
        '
        'Panel84
        '
        Me.Panel84.Controls.Add(Me.lkb_Natureza_FUF)
        Me.Panel84.Controls.Add(Me.txt_CME_FUF)
        Me.Panel84.Controls.Add(Me.btn_CME_FUF)
        Me.Panel84.Controls.Add(Me.lbl_CME_FUF)
        Me.Panel84.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel84.Location = New System.Drawing.Point(0, 0)
        Me.Panel84.Name = "Panel84"
        Me.Panel84.Size = New System.Drawing.Size(1242, 24)
        Me.Panel84.TabIndex = 470
        Me.Panel84.Tag = "tag_CME_FUF"
        '
        'lkb_Natureza_FUF
        '
        Me.lkb_Natureza_FUF.AutoSize = True
        Me.lkb_Natureza_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Natureza_FUF.LinkColor = System.Drawing.Color.Black
        Me.lkb_Natureza_FUF.Location = New System.Drawing.Point(155, 6)
        Me.lkb_Natureza_FUF.Name = "lkb_Natureza_FUF"
        Me.lkb_Natureza_FUF.Size = New System.Drawing.Size(92, 13)
        Me.lkb_Natureza_FUF.TabIndex = 471
        Me.lkb_Natureza_FUF.TabStop = True
        Me.lkb_Natureza_FUF.Tag = "tag_CME_FUF"
        Me.lkb_Natureza_FUF.Text = "Natureza Fora UF"
        '
        'cmbCategoriaServico
        '
        Me.cmbCategoriaServico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCategoriaServico.FormattingEnabled = True
        Me.cmbCategoriaServico.Items.AddRange(New Object() {"", "1 - Locação", "2 - Sublocação", "3 - Arrendamento", "4 - Direito de passagem", "5 - Permissão de uso"})
        Me.cmbCategoriaServico.Location = New System.Drawing.Point(267, 2)
        Me.cmbCategoriaServico.Name = "cmbCategoriaServico"
        Me.cmbCategoriaServico.Size = New System.Drawing.Size(211, 21)
        Me.cmbCategoriaServico.TabIndex = 191
        Me.cmbCategoriaServico.Tag = "tag_CategoriaServico"
        '
        'Label70
        '
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(11, 6)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(235, 13)
        Me.Label70.TabIndex = 192
        Me.Label70.Tag = "tag_CategoriaServico"
        Me.Label70.Text = "Categoria de Serviço"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTipoObjeto
        '
        Me.cmbTipoObjeto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoObjeto.FormattingEnabled = True
        Me.cmbTipoObjeto.Items.AddRange(New Object() {"", "1 - Ferrovia", "2 - Rodovia", "3 - Postes", "4 - Cabos", "5 - Dutos", "6 - Condutos de qualquer natureza"})
        Me.cmbTipoObjeto.Location = New System.Drawing.Point(267, 2)
        Me.cmbTipoObjeto.Name = "cmbTipoObjeto"
        Me.cmbTipoObjeto.Size = New System.Drawing.Size(211, 21)
        Me.cmbTipoObjeto.TabIndex = 191
        Me.cmbTipoObjeto.Tag = "tag_TipoObjeto"
        '
        'Label71
        '
        Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(11, 6)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(235, 13)
        Me.Label71.TabIndex = 192
        Me.Label71.Tag = "tag_TipoObjeto"
        Me.Label71.Text = "Tipo de Objeto"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(484, 6)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(469, 13)
        Me.Label72.TabIndex = 466
        Me.Label72.Tag = ""
        Me.Label72.Text = "Tipo de Objeto da locação, sublocação, arrendamento, direto de passagem ou permis" & _
    "são de uso"
        '
        'frm_Servicos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(1259, 873)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Servicos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "3"
        Me.Text = "Cadastro de Serviços"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_Dacon.ResumeLayout(False)
        Me.gb_Dacon.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.Panel67.ResumeLayout(False)
        Me.Panel67.PerformLayout()
        Me.Panel66.ResumeLayout(False)
        Me.Panel66.PerformLayout()
        Me.Panel65.ResumeLayout(False)
        Me.Panel65.PerformLayout()
        Me.Panel60.ResumeLayout(False)
        Me.Panel60.PerformLayout()
        Me.Panel59.ResumeLayout(False)
        Me.Panel59.PerformLayout()
        Me.Panel100.ResumeLayout(False)
        Me.gb_Reforma_Tributaria.ResumeLayout(False)
        Me.gb_Reforma_Tributaria.PerformLayout()
        Me.Panel58.ResumeLayout(False)
        Me.gb_Tributos_NF.ResumeLayout(False)
        Me.gb_Tributos_NF.PerformLayout()
        Me.Panel57.ResumeLayout(False)
        Me.Panel71.ResumeLayout(False)
        Me.Panel71.PerformLayout()
        Me.Panel70.ResumeLayout(False)
        Me.Panel69.ResumeLayout(False)
        Me.Panel63.ResumeLayout(False)
        Me.Panel63.PerformLayout()
        Me.Panel56.ResumeLayout(False)
        Me.Panel56.PerformLayout()
        Me.Panel55.ResumeLayout(False)
        Me.Panel55.PerformLayout()
        Me.Panel54.ResumeLayout(False)
        Me.Panel54.PerformLayout()
        Me.Panel53.ResumeLayout(False)
        Me.Panel53.PerformLayout()
        Me.Panel52.ResumeLayout(False)
        Me.Panel52.PerformLayout()
        Me.Panel62.ResumeLayout(False)
        Me.Panel62.PerformLayout()
        Me.Panel61.ResumeLayout(False)
        Me.Panel61.PerformLayout()
        Me.Panel51.ResumeLayout(False)
        Me.Panel51.PerformLayout()
        Me.Panel50.ResumeLayout(False)
        Me.Panel50.PerformLayout()
        Me.Panel49.ResumeLayout(False)
        Me.Panel49.PerformLayout()
        Me.Panel48.ResumeLayout(False)
        Me.Panel48.PerformLayout()
        Me.Panel47.ResumeLayout(False)
        Me.Panel47.PerformLayout()
        Me.Panel46.ResumeLayout(False)
        Me.Panel46.PerformLayout()
        Me.Panel45.ResumeLayout(False)
        Me.Panel45.PerformLayout()
        Me.Panel44.ResumeLayout(False)
        Me.Panel44.PerformLayout()
        Me.Panel68.ResumeLayout(False)
        Me.Panel68.PerformLayout()
        Me.Panel43.ResumeLayout(False)
        Me.Panel43.PerformLayout()
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        Me.Panel40.PerformLayout()
        Me.Panel39.ResumeLayout(False)
        Me.Panel39.PerformLayout()
        Me.Panel38.ResumeLayout(False)
        Me.Panel38.PerformLayout()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        Me.pnlValorIssRetido.ResumeLayout(False)
        Me.pnlValorIssRetido.PerformLayout()
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel64.ResumeLayout(False)
        Me.Panel64.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnlContaContabilDebito.ResumeLayout(False)
        Me.pnlContaContabilDebito.PerformLayout()
        Me.pnlContaContabilCredito.ResumeLayout(False)
        Me.pnlContaContabilCredito.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel84.ResumeLayout(False)
        Me.Panel84.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
