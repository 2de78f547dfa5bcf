Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Me.Panel5.Controls.Add(Me.Label56)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 216)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1044, 24)
        Me.Panel5.TabIndex = 353
        Me.Panel5.Tag = "tag_forma"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_Classificacao)
        Me.Panel4.Controls.Add(Me.Label45)
        Me.Panel4.Controls.Add(Me.btn_Classificacao)
        Me.Panel4.Controls.Add(Me.lbl_Classificacao)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 192)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1044, 24)
        Me.Panel4.TabIndex = 352
        Me.Panel4.Tag = "tag_classificacao"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lkb_Marca)
        Me.Panel3.Controls.Add(Me.txt_Marca)
        Me.Panel3.Controls.Add(Me.btn_Marca)
        Me.Panel3.Controls.Add(Me.lbl_Marca)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 168)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1044, 24)
        Me.Panel3.TabIndex = 351
        Me.Panel3.Tag = "tag_marca"
        '
        'lkb_Marca
        '
        Me.lkb_Marca.AutoSize = True
        Me.lkb_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Marca.LinkColor = System.Drawing.Color.Black
        Me.lkb_Marca.Location = New System.Drawing.Point(179, 7)
        Me.lkb_Marca.Name = "lkb_Marca"
        Me.lkb_Marca.Size = New System.Drawing.Size(36, 13)
        Me.lkb_Marca.TabIndex = 240
        Me.lkb_Marca.TabStop = True
        Me.lkb_Marca.Tag = "tag_marca"
        Me.lkb_Marca.Text = "Marca"
        '
        'pnl_Cest
        '
        Me.pnl_Cest.Controls.Add(Me.txt_Cest)
        Me.pnl_Cest.Controls.Add(Me.Label4)
        Me.pnl_Cest.Controls.Add(Me.btn_Cest)
        Me.pnl_Cest.Controls.Add(Me.lbl_Cest)
        Me.pnl_Cest.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cest.Location = New System.Drawing.Point(0, 144)
        Me.pnl_Cest.Name = "pnl_Cest"
        Me.pnl_Cest.Size = New System.Drawing.Size(1044, 24)
        Me.pnl_Cest.TabIndex = 499
        Me.pnl_Cest.Tag = "tag_CEST"
        '
        'txt_Cest
        '
        Me.txt_Cest.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cest.Location = New System.Drawing.Point(234, 3)
        Me.txt_Cest.Name = "txt_Cest"
        Me.txt_Cest.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cest.TabIndex = 14
        Me.txt_Cest.Tag = "tag_CEST"
        Me.txt_Cest.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(180, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 337
        Me.Label4.Tag = "tag_CEST"
        Me.Label4.Text = "CEST"
        '
        'btn_Cest
        '
        Me.btn_Cest.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cest.Location = New System.Drawing.Point(294, 2)
        Me.btn_Cest.Name = "btn_Cest"
        Me.btn_Cest.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cest.TabIndex = 15
        Me.btn_Cest.Tag = "tag_CEST"
        Me.btn_Cest.Text = "..."
        Me.btn_Cest.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cest.UseVisualStyleBackColor = True
        '
        'lbl_Cest
        '
        Me.lbl_Cest.AutoSize = True
        Me.lbl_Cest.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cest.Location = New System.Drawing.Point(321, 7)
        Me.lbl_Cest.Name = "lbl_Cest"
        Me.lbl_Cest.Size = New System.Drawing.Size(81, 13)
        Me.lbl_Cest.TabIndex = 338
        Me.lbl_Cest.Tag = ""
        Me.lbl_Cest.Text = "CODIGO CEST"
        '
        'Panel87
        '
        Me.Panel87.Controls.Add(Me.txt_Quantidade_Selos)
        Me.Panel87.Controls.Add(Me.Label31)
        Me.Panel87.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel87.Location = New System.Drawing.Point(0, 120)
        Me.Panel87.Name = "Panel87"
        Me.Panel87.Size = New System.Drawing.Size(1044, 24)
        Me.Panel87.TabIndex = 353
        Me.Panel87.Tag = "tag_classificacao"
        '
        'txt_Quantidade_Selos
        '
        Me.txt_Quantidade_Selos.Enabled = False
        Me.txt_Quantidade_Selos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Quantidade_Selos.Location = New System.Drawing.Point(234, 3)
        Me.txt_Quantidade_Selos.Name = "txt_Quantidade_Selos"
        Me.txt_Quantidade_Selos.Size = New System.Drawing.Size(86, 21)
        Me.txt_Quantidade_Selos.TabIndex = 346
        Me.txt_Quantidade_Selos.Tag = "tag_quantidade_selos"
        Me.txt_Quantidade_Selos.Text = "0,00"
        Me.txt_Quantidade_Selos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(151, 7)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(63, 13)
        Me.Label31.TabIndex = 347
        Me.Label31.Tag = "tag_quantidade_selos"
        Me.Label31.Text = "Qtde. Selos"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label131)
        Me.Panel2.Controls.Add(Me.btnCd_ProdutoTPN)
        Me.Panel2.Controls.Add(Me.lblTNP)
        Me.Panel2.Controls.Add(Me.txtCodigoTPN)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 96)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1044, 24)
        Me.Panel2.TabIndex = 354
        Me.Panel2.Tag = "tag_classificacao"
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label131.Location = New System.Drawing.Point(111, 6)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(104, 13)
        Me.Label131.TabIndex = 268
        Me.Label131.Text = "Código Produto/TPN"
        '
        'btnCd_ProdutoTPN
        '
        Me.btnCd_ProdutoTPN.Enabled = False
        Me.btnCd_ProdutoTPN.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCd_ProdutoTPN.Location = New System.Drawing.Point(294, 2)
        Me.btnCd_ProdutoTPN.Name = "btnCd_ProdutoTPN"
        Me.btnCd_ProdutoTPN.Size = New System.Drawing.Size(25, 23)
        Me.btnCd_ProdutoTPN.TabIndex = 272
        Me.btnCd_ProdutoTPN.Tag = "tag_cme_fuf"
        Me.btnCd_ProdutoTPN.Text = "..."
        Me.btnCd_ProdutoTPN.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCd_ProdutoTPN.UseVisualStyleBackColor = True
        '
        'lblTNP
        '
        Me.lblTNP.AutoSize = True
        Me.lblTNP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTNP.Location = New System.Drawing.Point(325, 6)
        Me.lblTNP.Name = "lblTNP"
        Me.lblTNP.Size = New System.Drawing.Size(28, 13)
        Me.lblTNP.TabIndex = 344
        Me.lblTNP.Text = "TPN"
        '
        'txtCodigoTPN
        '
        Me.txtCodigoTPN.Enabled = False
        Me.txtCodigoTPN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoTPN.Location = New System.Drawing.Point(234, 3)
        Me.txtCodigoTPN.MaxLength = 50
        Me.txtCodigoTPN.Name = "txtCodigoTPN"
        Me.txtCodigoTPN.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCodigoTPN.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigoTPN.TabIndex = 269
        '
        'Panel92
        '
        Me.Panel92.Controls.Add(Me.txt_NCM)
        Me.Panel92.Controls.Add(Me.Label129)
        Me.Panel92.Controls.Add(Me.lbl_NCM)
        Me.Panel92.Controls.Add(Me.btn_NCM)
        Me.Panel92.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel92.Location = New System.Drawing.Point(0, 72)
        Me.Panel92.Name = "Panel92"
        Me.Panel92.Size = New System.Drawing.Size(1044, 24)
        Me.Panel92.TabIndex = 355
        Me.Panel92.Tag = "tag_classificacao"
        '
        'txt_NCM
        '
        Me.txt_NCM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NCM.Location = New System.Drawing.Point(234, 3)
        Me.txt_NCM.MaxLength = 8
        Me.txt_NCM.Name = "txt_NCM"
        Me.txt_NCM.Size = New System.Drawing.Size(60, 21)
        Me.txt_NCM.TabIndex = 4
        Me.txt_NCM.Tag = "tag_ncm"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label129.Location = New System.Drawing.Point(145, 6)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(69, 13)
        Me.Label129.TabIndex = 72
        Me.Label129.Tag = "tag_ncm"
        Me.Label129.Text = "Número NCM"
        '
        'lbl_NCM
        '
        Me.lbl_NCM.AutoSize = True
        Me.lbl_NCM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NCM.Location = New System.Drawing.Point(325, 6)
        Me.lbl_NCM.Name = "lbl_NCM"
        Me.lbl_NCM.Size = New System.Drawing.Size(31, 13)
        Me.lbl_NCM.TabIndex = 343
        Me.lbl_NCM.Text = "NCM"
        '
        'btn_NCM
        '
        Me.btn_NCM.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NCM.Location = New System.Drawing.Point(294, 2)
        Me.btn_NCM.Name = "btn_NCM"
        Me.btn_NCM.Size = New System.Drawing.Size(25, 23)
        Me.btn_NCM.TabIndex = 5
        Me.btn_NCM.Tag = "tag_ncm"
        Me.btn_NCM.Text = "..."
        Me.btn_NCM.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NCM.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_CME_DUF)
        Me.Panel1.Controls.Add(Me.lbl_CME_DUF)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.btn_CME_DUF)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1044, 24)
        Me.Panel1.TabIndex = 349
        Me.Panel1.Tag = "tag_cme_duf"
        '
        'lay_Produto
        '
        Me.lay_Produto.Controls.Add(Me.txt_CME_FUF)
        Me.lay_Produto.Controls.Add(Me.Label15)
        Me.lay_Produto.Controls.Add(Me.btn_CME_FUF)
        Me.lay_Produto.Controls.Add(Me.lbl_CME_FUF)
        Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Produto.Location = New System.Drawing.Point(0, 24)
        Me.lay_Produto.Name = "lay_Produto"
        Me.lay_Produto.Size = New System.Drawing.Size(1044, 24)
        Me.lay_Produto.TabIndex = 348
        Me.lay_Produto.Tag = "tag_cme_fuf"
        '
        'Panel79
        '
        Me.Panel79.Controls.Add(Me.cbxTipoProdutoTalroLix)
        Me.Panel79.Controls.Add(Me.Label121)
        Me.Panel79.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel79.Location = New System.Drawing.Point(0, 0)
        Me.Panel79.Name = "Panel79"
        Me.Panel79.Size = New System.Drawing.Size(1044, 24)
        Me.Panel79.TabIndex = 506
        Me.Panel79.Tag = "tag_SitTributariaECF"
        '
        'cbxTipoProdutoTalroLix
        '
        Me.cbxTipoProdutoTalroLix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTipoProdutoTalroLix.FormattingEnabled = True
        Me.cbxTipoProdutoTalroLix.Items.AddRange(New Object() {"0 - Não Informado", "1 - Bebida Alcóolica", "5 - Cigarro", "6 - Charuto Ou Cigarrilha", "7 - Fumo"})
        Me.cbxTipoProdutoTalroLix.Location = New System.Drawing.Point(234, 3)
        Me.cbxTipoProdutoTalroLix.Name = "cbxTipoProdutoTalroLix"
        Me.cbxTipoProdutoTalroLix.Size = New System.Drawing.Size(135, 21)
        Me.cbxTipoProdutoTalroLix.TabIndex = 81
        Me.cbxTipoProdutoTalroLix.Tag = "tag_SitTributariaECF"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(88, 7)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(127, 13)
        Me.Label121.TabIndex = 169
        Me.Label121.Tag = "tag_SitTributariaECF"
        Me.Label121.Text = "Tipo Produto TalroLix"
        '
        'frm_Materiais
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1061, 813)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Materiais"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "3"
        Me.Text = "Cadastro de Produtos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_Dacon.ResumeLayout(False)
        Me.gb_Dacon.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.Panel85.ResumeLayout(False)
        Me.Panel85.PerformLayout()
        CType(Me.img_Foto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel84.ResumeLayout(False)
        Me.Panel84.PerformLayout()
        Me.Panel83.ResumeLayout(False)
        Me.Panel83.PerformLayout()
        Me.Panel82.ResumeLayout(False)
        Me.Panel82.PerformLayout()
        Me.pnl_Reforma_Tributaria.ResumeLayout(False)
        Me.gb_Reforma_Tributaria.ResumeLayout(False)
        Me.gb_Reforma_Tributaria.PerformLayout()
        Me.pnl_Tributos_NF.ResumeLayout(False)
        Me.gb_Aliquota_Quantidade.ResumeLayout(False)
        Me.gb_Aliquota_Quantidade.PerformLayout()
        Me.Panel81.ResumeLayout(False)
        Me.gb_Tributos_NF.ResumeLayout(False)
        Me.gb_Tributos_NF.PerformLayout()
        Me.pnl_Configuracoes_Markup.ResumeLayout(False)
        Me.gb_Configuracoes_Markup.ResumeLayout(False)
        Me.gb_Configuracoes_Markup.PerformLayout()
        Me.pnl_Dacon.ResumeLayout(False)
        Me.pnlRetencaoPisCofins.ResumeLayout(False)
        Me.pnlRetencaoPisCofins.PerformLayout()
        Me.pnlTemRetencaoPisCofins.ResumeLayout(False)
        Me.pnlTemRetencaoPisCofins.PerformLayout()
        Me.PanelCalibre.ResumeLayout(False)
        Me.PanelCalibre.PerformLayout()
        Me.PanelArmamentos.ResumeLayout(False)
        Me.PanelArmamentos.PerformLayout()
        Me.Panel93.ResumeLayout(False)
        Me.Panel93.PerformLayout()
        Me.Panel94.ResumeLayout(False)
        Me.Panel94.PerformLayout()
        Me.pnlRastreabilidade.ResumeLayout(False)
        Me.pnlRastreabilidade.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel88.ResumeLayout(False)
        Me.Panel88.PerformLayout()
        Me.pnl_Entidade_Indicador_Propriedade.ResumeLayout(False)
        Me.pnl_Entidade_Indicador_Propriedade.PerformLayout()
        Me.Panel78.ResumeLayout(False)
        Me.Panel78.PerformLayout()
        Me.Panel77.ResumeLayout(False)
        Me.Panel77.PerformLayout()
        Me.Panel76.ResumeLayout(False)
        Me.Panel76.PerformLayout()
        Me.Panel75.ResumeLayout(False)
        Me.Panel75.PerformLayout()
        Me.Panel74.ResumeLayout(False)
        Me.Panel74.PerformLayout()
        Me.Panel73.ResumeLayout(False)
        Me.Panel73.PerformLayout()
        Me.Panel72.ResumeLayout(False)
        Me.Panel72.PerformLayout()
        Me.Panel71.ResumeLayout(False)
        Me.Panel71.PerformLayout()
        Me.Panel70.ResumeLayout(False)
        Me.Panel70.PerformLayout()
        Me.Panel69.ResumeLayout(False)
        Me.Panel69.PerformLayout()
        Me.Panel68.ResumeLayout(False)
        Me.Panel68.PerformLayout()
        Me.Panel67.ResumeLayout(False)
        Me.Panel67.PerformLayout()
        Me.Panel66.ResumeLayout(False)
        Me.Panel66.PerformLayout()
        Me.Panel65.ResumeLayout(False)
        Me.Panel65.PerformLayout()
        Me.Panel64.ResumeLayout(False)
        Me.Panel64.PerformLayout()
        Me.Panel99.ResumeLayout(False)
        Me.Panel99.PerformLayout()
        Me.Panel97.ResumeLayout(False)
        Me.Panel97.PerformLayout()
        Me.Panel90.ResumeLayout(False)
        Me.Panel90.PerformLayout()
        Me.Panel63.ResumeLayout(False)
        Me.Panel63.PerformLayout()
        Me.Panel62.ResumeLayout(False)
        Me.Panel62.PerformLayout()
        Me.Panel61.ResumeLayout(False)
        Me.Panel61.PerformLayout()
        Me.Panel80.ResumeLayout(False)
        Me.Panel80.PerformLayout()
        Me.Panel60.ResumeLayout(False)
        Me.Panel60.PerformLayout()
        Me.Panel59.ResumeLayout(False)
        Me.Panel59.PerformLayout()
        Me.Panel58.ResumeLayout(False)
        Me.Panel58.PerformLayout()
        Me.PanelPF.ResumeLayout(False)
        Me.PanelPF.PerformLayout()
        Me.Panel100.ResumeLayout(False)
        Me.Panel100.PerformLayout()
        Me.Panel57.ResumeLayout(False)
        Me.Panel57.PerformLayout()
        Me.Panel96.ResumeLayout(False)
        Me.Panel96.PerformLayout()
        Me.Panel56.ResumeLayout(False)
        Me.Panel56.PerformLayout()
        Me.Panel55.ResumeLayout(False)
        Me.Panel55.PerformLayout()
        Me.Panel54.ResumeLayout(False)
        Me.Panel54.PerformLayout()
        Me.Panel53.ResumeLayout(False)
        Me.Panel53.PerformLayout()
        Me.pnlFundoCombatePobrezaST.ResumeLayout(False)
        Me.pnlFundoCombatePobrezaST.PerformLayout()
        Me.pnl_Fundo_Combate_Pobreza.ResumeLayout(False)
        Me.pnl_Fundo_Combate_Pobreza.PerformLayout()
        Me.pnl_ControleEstoquePorNumeroSerie.ResumeLayout(False)
        Me.pnl_ControleEstoquePorNumeroSerie.PerformLayout()
        Me.pnl_ControleEstoquePorLote.ResumeLayout(False)
        Me.pnl_ControleEstoquePorLote.PerformLayout()
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.Panel91.ResumeLayout(False)
        Me.Panel91.PerformLayout()
        Me.Panel86.ResumeLayout(False)
        Me.Panel86.PerformLayout()
        Me.Panel52.ResumeLayout(False)
        Me.Panel52.PerformLayout()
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
        Me.Panel43.ResumeLayout(False)
        Me.Panel43.PerformLayout()
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        Me.Panel98.ResumeLayout(False)
        Me.Panel98.PerformLayout()
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        Me.Panel40.PerformLayout()
        Me.Panel39.ResumeLayout(False)
        Me.Panel39.PerformLayout()
        Me.Panel38.ResumeLayout(False)
        Me.Panel38.PerformLayout()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel89.ResumeLayout(False)
        Me.Panel89.PerformLayout()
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
        Me.pnl_VlCusto_Gerencial.ResumeLayout(False)
        Me.pnl_VlCusto_Gerencial.PerformLayout()
        Me.pnl_VlVendaDois.ResumeLayout(False)
        Me.pnl_VlVendaDois.PerformLayout()
        Me.pnl_VlVendaMinimo.ResumeLayout(False)
        Me.pnl_VlVendaMinimo.PerformLayout()
        Me.pnl_VlReposicao.ResumeLayout(False)
        Me.pnl_VlReposicao.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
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
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel95.ResumeLayout(False)
        Me.Panel95.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.pnl_Grade_Tributaria.ResumeLayout(False)
        Me.pnl_Grade_Tributaria.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnl_Cest.ResumeLayout(False)
        Me.pnl_Cest.PerformLayout()
        Me.Panel87.ResumeLayout(False)
        Me.Panel87.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel92.ResumeLayout(False)
        Me.Panel92.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.lay_Produto.ResumeLayout(False)
        Me.lay_Produto.PerformLayout()
        Me.Panel79.ResumeLayout(False)
        Me.Panel79.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
