Partial Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        'ed_VlTotalFUST
        '
        Me.ed_VlTotalFUST.Name = "ed_VlTotalFUST"
        Me.ed_VlTotalFUST.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlTotalFUST.TabIndex = 97
        Me.ed_VlTotalFUST.Text = "0,00"
        Me.ed_VlTotalFUST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(61, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(47, 13)
        Me.Label68.TabIndex = 98
        Me.Label68.Text = "Vl. FUST"
        '
        'Panel77
        '
        Me.Panel77.Controls.Add(Me.ed_VlTotalFunttel)
        Me.Panel77.Controls.Add(Me.Label69)
        Me.Panel77.Location = New System.Drawing.Point(573, 49)
        Me.Panel77.Name = "Panel77"
        Me.Panel77.Size = New System.Drawing.Size(108, 40)
        Me.Panel77.TabIndex = 179
        '
        'ed_VlTotalFunttel
        '
        Me.ed_VlTotalFunttel.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotalFunttel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotalFunttel.Location = New System.Drawing.Point(-2, 17)
        Me.ed_VlTotalFunttel.Name = "ed_VlTotalFunttel"
        Me.ed_VlTotalFunttel.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlTotalFunttel.TabIndex = 97
        Me.ed_VlTotalFunttel.Text = "0,00"
        Me.ed_VlTotalFunttel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(52, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(56, 13)
        Me.Label69.TabIndex = 98
        Me.Label69.Text = "Vl. Funttel"
        '
        'Panel71
        '
        Me.Panel71.Controls.Add(Me.ed_ValorBaseImpostoSeletivo)
        Me.Panel71.Controls.Add(Me.Label65)
        Me.Panel71.Location = New System.Drawing.Point(687, 49)
        Me.Panel71.Name = "Panel71"
        Me.Panel71.Size = New System.Drawing.Size(108, 40)
        Me.Panel71.TabIndex = 187
        '
        'ed_ValorBaseImpostoSeletivo
        '
        Me.ed_ValorBaseImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseImpostoSeletivo.Location = New System.Drawing.Point(-2, 17)
        Me.ed_ValorBaseImpostoSeletivo.Name = "ed_ValorBaseImpostoSeletivo"
        Me.ed_ValorBaseImpostoSeletivo.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorBaseImpostoSeletivo.TabIndex = 143
        Me.ed_ValorBaseImpostoSeletivo.Text = "0,00"
        Me.ed_ValorBaseImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(-1, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(111, 13)
        Me.Label65.TabIndex = 144
        Me.Label65.Text = "Vl. Base Imp. Seletivo"
        '
        'Panel70
        '
        Me.Panel70.Controls.Add(Me.ed_ValorImpostoSeletivo)
        Me.Panel70.Controls.Add(Me.Label64)
        Me.Panel70.Location = New System.Drawing.Point(801, 49)
        Me.Panel70.Name = "Panel70"
        Me.Panel70.Size = New System.Drawing.Size(108, 40)
        Me.Panel70.TabIndex = 186
        '
        'ed_ValorImpostoSeletivo
        '
        Me.ed_ValorImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorImpostoSeletivo.Location = New System.Drawing.Point(-2, 17)
        Me.ed_ValorImpostoSeletivo.Name = "ed_ValorImpostoSeletivo"
        Me.ed_ValorImpostoSeletivo.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorImpostoSeletivo.TabIndex = 145
        Me.ed_ValorImpostoSeletivo.Text = "0,00"
        Me.ed_ValorImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(8, 0)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(102, 13)
        Me.Label64.TabIndex = 149
        Me.Label64.Text = "Vl. Imposto Seletivo"
        '
        'Panel69
        '
        Me.Panel69.Controls.Add(Me.ed_ValorBaseIbsCbs)
        Me.Panel69.Controls.Add(Me.Label62)
        Me.Panel69.Location = New System.Drawing.Point(915, 49)
        Me.Panel69.Name = "Panel69"
        Me.Panel69.Size = New System.Drawing.Size(108, 40)
        Me.Panel69.TabIndex = 185
        '
        'ed_ValorBaseIbsCbs
        '
        Me.ed_ValorBaseIbsCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseIbsCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseIbsCbs.Location = New System.Drawing.Point(-2, 17)
        Me.ed_ValorBaseIbsCbs.Name = "ed_ValorBaseIbsCbs"
        Me.ed_ValorBaseIbsCbs.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorBaseIbsCbs.TabIndex = 146
        Me.ed_ValorBaseIbsCbs.Text = "0,00"
        Me.ed_ValorBaseIbsCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(23, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(87, 13)
        Me.Label62.TabIndex = 151
        Me.Label62.Text = "Vl. Base IBS/CBS"
        '
        'Panel68
        '
        Me.Panel68.Controls.Add(Me.ed_ValorIbsMunicipal)
        Me.Panel68.Controls.Add(Me.Label60)
        Me.Panel68.Location = New System.Drawing.Point(1029, 49)
        Me.Panel68.Name = "Panel68"
        Me.Panel68.Size = New System.Drawing.Size(108, 40)
        Me.Panel68.TabIndex = 184
        '
        'ed_ValorIbsMunicipal
        '
        Me.ed_ValorIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsMunicipal.Location = New System.Drawing.Point(-2, 17)
        Me.ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
        Me.ed_ValorIbsMunicipal.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorIbsMunicipal.TabIndex = 153
        Me.ed_ValorIbsMunicipal.Text = "0,00"
        Me.ed_ValorIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(26, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(84, 13)
        Me.Label60.TabIndex = 154
        Me.Label60.Text = "Vl. IBS Municipal"
        '
        'Panel67
        '
        Me.Panel67.Controls.Add(Me.ed_ValorIbsEstadual)
        Me.Panel67.Controls.Add(Me.Label63)
        Me.Panel67.Location = New System.Drawing.Point(1143, 49)
        Me.Panel67.Name = "Panel67"
        Me.Panel67.Size = New System.Drawing.Size(108, 40)
        Me.Panel67.TabIndex = 183
        '
        'ed_ValorIbsEstadual
        '
        Me.ed_ValorIbsEstadual.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsEstadual.Location = New System.Drawing.Point(-2, 17)
        Me.ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
        Me.ed_ValorIbsEstadual.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorIbsEstadual.TabIndex = 147
        Me.ed_ValorIbsEstadual.Text = "0,00"
        Me.ed_ValorIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(28, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(82, 13)
        Me.Label63.TabIndex = 150
        Me.Label63.Text = "Vl. IBS Estadual"
        '
        'Panel66
        '
        Me.Panel66.Controls.Add(Me.ed_ValorCbs)
        Me.Panel66.Controls.Add(Me.Label61)
        Me.Panel66.Location = New System.Drawing.Point(3, 95)
        Me.Panel66.Name = "Panel66"
        Me.Panel66.Size = New System.Drawing.Size(108, 40)
        Me.Panel66.TabIndex = 182
        '
        'ed_ValorCbs
        '
        Me.ed_ValorCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorCbs.Location = New System.Drawing.Point(-2, 17)
        Me.ed_ValorCbs.Name = "ed_ValorCbs"
        Me.ed_ValorCbs.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorCbs.TabIndex = 148
        Me.ed_ValorCbs.Text = "0,00"
        Me.ed_ValorCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(69, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(41, 13)
        Me.Label61.TabIndex = 152
        Me.Label61.Text = "Vl. CBS"
        '
        'Panel65
        '
        Me.Panel65.Controls.Add(Me.ed_VlProdutos)
        Me.Panel65.Controls.Add(Me.Label28)
        Me.Panel65.Location = New System.Drawing.Point(117, 95)
        Me.Panel65.Name = "Panel65"
        Me.Panel65.Size = New System.Drawing.Size(108, 40)
        Me.Panel65.TabIndex = 181
        '
        'ed_VlProdutos
        '
        Me.ed_VlProdutos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlProdutos.Location = New System.Drawing.Point(-2, 17)
        Me.ed_VlProdutos.Name = "ed_VlProdutos"
        Me.ed_VlProdutos.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlProdutos.TabIndex = 84
        Me.ed_VlProdutos.Text = "0,00"
        Me.ed_VlProdutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(43, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(65, 13)
        Me.Label28.TabIndex = 85
        Me.Label28.Text = "Vl. Produtos"
        '
        'Panel64
        '
        Me.Panel64.Controls.Add(Me.ed_VlTotalNF)
        Me.Panel64.Controls.Add(Me.Label25)
        Me.Panel64.Location = New System.Drawing.Point(231, 95)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Size = New System.Drawing.Size(108, 40)
        Me.Panel64.TabIndex = 180
        '
        'ed_VlTotalNF
        '
        Me.ed_VlTotalNF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotalNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotalNF.Location = New System.Drawing.Point(-2, 17)
        Me.ed_VlTotalNF.Name = "ed_VlTotalNF"
        Me.ed_VlTotalNF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlTotalNF.TabIndex = 97
        Me.ed_VlTotalNF.Text = "0,00"
        Me.ed_VlTotalNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(48, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(62, 13)
        Me.Label25.TabIndex = 98
        Me.Label25.Text = "Vl. Total NF"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Panel48)
        Me.pnl_Principal.Controls.Add(Me.Panel43)
        Me.pnl_Principal.Controls.Add(Me.Panel78)
        Me.pnl_Principal.Controls.Add(Me.pnlEntidadeIntermediador)
        Me.pnl_Principal.Controls.Add(Me.Panel50)
        Me.pnl_Principal.Controls.Add(Me.Panel42)
        Me.pnl_Principal.Controls.Add(Me.pnl_TabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.Panel49)
        Me.pnl_Principal.Controls.Add(Me.Panel41)
        Me.pnl_Principal.Controls.Add(Me.Panel40)
        Me.pnl_Principal.Controls.Add(Me.Panel39)
        Me.pnl_Principal.Controls.Add(Me.Panel44)
        Me.pnl_Principal.Controls.Add(Me.Panel38)
        Me.pnl_Principal.Controls.Add(Me.Panel37)
        Me.pnl_Principal.Controls.Add(Me.Panel36)
        Me.pnl_Principal.Controls.Add(Me.Panel35)
        Me.pnl_Principal.Controls.Add(Me.Panel34)
        Me.pnl_Principal.Controls.Add(Me.Panel33)
        Me.pnl_Principal.Controls.Add(Me.Panel32)
        Me.pnl_Principal.Controls.Add(Me.Panel31)
        Me.pnl_Principal.Controls.Add(Me.Panel30)
        Me.pnl_Principal.Controls.Add(Me.Panel29)
        Me.pnl_Principal.Controls.Add(Me.Panel28)
        Me.pnl_Principal.Controls.Add(Me.Panel27)
        Me.pnl_Principal.Controls.Add(Me.Panel26)
        Me.pnl_Principal.Controls.Add(Me.Panel25)
        Me.pnl_Principal.Controls.Add(Me.Panel24)
        Me.pnl_Principal.Controls.Add(Me.Panel23)
        Me.pnl_Principal.Controls.Add(Me.Panel45)
        Me.pnl_Principal.Controls.Add(Me.Panel46)
        Me.pnl_Principal.Controls.Add(Me.Pnl_Destino_Operacao)
        Me.pnl_Principal.Controls.Add(Me.pnlDispensadoLicicacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Ind_Pres)
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.Panel52)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.pnlEnderecoEntrega)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.pnlMotivoSubstituicao)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.pnlFinalidadeNFCom)
        Me.pnl_Principal.Controls.Add(Me.pnlTipoNotaFinalidade)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel7)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.pnlNotaComplementada)
        Me.pnl_Principal.Controls.Add(Me.pnlSintegra)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.Panel47)
        Me.pnl_Principal.Controls.Add(Me.Panel51)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.lay_Produto)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1444, 630)
        Me.pnl_Principal.TabIndex = 1
        '
        'Panel48
        '
        Me.Panel48.Controls.Add(Me.txtUltimaClassificacao)
        Me.Panel48.Controls.Add(Me.Label54)
        Me.Panel48.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel48.Location = New System.Drawing.Point(0, 1621)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(1427, 24)
        Me.Panel48.TabIndex = 77
        Me.Panel48.Tag = ""
        Me.Panel48.Visible = False
        '
        'txtUltimaClassificacao
        '
        Me.txtUltimaClassificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUltimaClassificacao.Location = New System.Drawing.Point(165, 2)
        Me.txtUltimaClassificacao.Name = "txtUltimaClassificacao"
        Me.txtUltimaClassificacao.Size = New System.Drawing.Size(60, 21)
        Me.txtUltimaClassificacao.TabIndex = 51
        Me.txtUltimaClassificacao.Tag = ""
        Me.txtUltimaClassificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtUltimaClassificacao.Visible = False
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(46, 7)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(100, 13)
        Me.Label54.TabIndex = 268
        Me.Label54.Tag = ""
        Me.Label54.Text = "Ultima Classificacao"
        Me.Label54.Visible = False
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.txt_OBS)
        Me.Panel43.Controls.Add(Me.Label2)
        Me.Panel43.Controls.Add(Me.btn_Mensagem_ICMS_TRR)
        Me.Panel43.Controls.Add(Me.btn_Regra_OBS)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(0, 1534)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(1427, 87)
        Me.Panel43.TabIndex = 45
        Me.Panel43.Tag = "tag_obs"
        '
        'btn_Mensagem_ICMS_TRR
        '
        Me.btn_Mensagem_ICMS_TRR.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Mensagem_ICMS_TRR.Location = New System.Drawing.Point(866, 3)
        Me.btn_Mensagem_ICMS_TRR.Name = "btn_Mensagem_ICMS_TRR"
        Me.btn_Mensagem_ICMS_TRR.Size = New System.Drawing.Size(25, 23)
        Me.btn_Mensagem_ICMS_TRR.TabIndex = 62
        Me.btn_Mensagem_ICMS_TRR.TabStop = False
        Me.btn_Mensagem_ICMS_TRR.Text = "..."
        Me.btn_Mensagem_ICMS_TRR.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Mensagem_ICMS_TRR.UseVisualStyleBackColor = True
        Me.btn_Mensagem_ICMS_TRR.Visible = False
        '
        'btn_Regra_OBS
        '
        Me.btn_Regra_OBS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_OBS.Location = New System.Drawing.Point(866, 28)
        Me.btn_Regra_OBS.Name = "btn_Regra_OBS"
        Me.btn_Regra_OBS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_OBS.TabIndex = 63
        Me.btn_Regra_OBS.TabStop = False
        Me.btn_Regra_OBS.Text = "..."
        Me.btn_Regra_OBS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_OBS.UseVisualStyleBackColor = True
        '
        'Panel78
        '
        Me.Panel78.Controls.Add(Me.txtIntermediadorPagador)
        Me.Panel78.Controls.Add(Me.btnIntermediadorPagador)
        Me.Panel78.Controls.Add(Me.lblIntermediadorPagador)
        Me.Panel78.Controls.Add(Me.Label70)
        Me.Panel78.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel78.Location = New System.Drawing.Point(0, 1510)
        Me.Panel78.Name = "Panel78"
        Me.Panel78.Size = New System.Drawing.Size(1427, 24)
        Me.Panel78.TabIndex = 254
        Me.Panel78.Tag = ""
        '
        'txtIntermediadorPagador
        '
        Me.txtIntermediadorPagador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIntermediadorPagador.Location = New System.Drawing.Point(165, 3)
        Me.txtIntermediadorPagador.Name = "txtIntermediadorPagador"
        Me.txtIntermediadorPagador.Size = New System.Drawing.Size(60, 21)
        Me.txtIntermediadorPagador.TabIndex = 248
        Me.txtIntermediadorPagador.Tag = ""
        Me.txtIntermediadorPagador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnIntermediadorPagador
        '
        Me.btnIntermediadorPagador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIntermediadorPagador.Location = New System.Drawing.Point(227, 2)
        Me.btnIntermediadorPagador.Name = "btnIntermediadorPagador"
        Me.btnIntermediadorPagador.Size = New System.Drawing.Size(25, 23)
        Me.btnIntermediadorPagador.TabIndex = 249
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
        Me.lblIntermediadorPagador.Location = New System.Drawing.Point(254, 7)
        Me.lblIntermediadorPagador.Name = "lblIntermediadorPagador"
        Me.lblIntermediadorPagador.Size = New System.Drawing.Size(173, 13)
        Me.lblIntermediadorPagador.TabIndex = 250
        Me.lblIntermediadorPagador.Text = "INTERMEDIADOR PAGAMENTO"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(15, 8)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(132, 13)
        Me.Label70.TabIndex = 86
        Me.Label70.Tag = ""
        Me.Label70.Text = "Intermediador Pagamento"
        '
        'pnlEntidadeIntermediador
        '
        Me.pnlEntidadeIntermediador.Controls.Add(Me.txtEntidadeIntermediador)
        Me.pnlEntidadeIntermediador.Controls.Add(Me.btnEntidadeIntermediador)
        Me.pnlEntidadeIntermediador.Controls.Add(Me.lblEntidadeIntermediador)
        Me.pnlEntidadeIntermediador.Controls.Add(Me.Label57)
        Me.pnlEntidadeIntermediador.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEntidadeIntermediador.Location = New System.Drawing.Point(0, 1486)
        Me.pnlEntidadeIntermediador.Name = "pnlEntidadeIntermediador"
        Me.pnlEntidadeIntermediador.Size = New System.Drawing.Size(1427, 24)
        Me.pnlEntidadeIntermediador.TabIndex = 90
        Me.pnlEntidadeIntermediador.Tag = ""
        '
        'txtEntidadeIntermediador
        '
        Me.txtEntidadeIntermediador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntidadeIntermediador.Location = New System.Drawing.Point(165, 3)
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
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(27, 8)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(120, 13)
        Me.Label57.TabIndex = 86
        Me.Label57.Tag = ""
        Me.Label57.Text = "Entidade Intermediador"
        '
        'Panel50
        '
        Me.Panel50.Controls.Add(Me.cmbIntermediadorMarketplace)
        Me.Panel50.Controls.Add(Me.Label56)
        Me.Panel50.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel50.Location = New System.Drawing.Point(0, 1462)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(1427, 24)
        Me.Panel50.TabIndex = 80
        Me.Panel50.Tag = ""
        '
        'cmbIntermediadorMarketplace
        '
        Me.cmbIntermediadorMarketplace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntermediadorMarketplace.FormattingEnabled = True
        Me.cmbIntermediadorMarketplace.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIntermediadorMarketplace.Location = New System.Drawing.Point(165, 2)
        Me.cmbIntermediadorMarketplace.Name = "cmbIntermediadorMarketplace"
        Me.cmbIntermediadorMarketplace.Size = New System.Drawing.Size(85, 21)
        Me.cmbIntermediadorMarketplace.TabIndex = 269
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(9, 7)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(137, 13)
        Me.Label56.TabIndex = 268
        Me.Label56.Tag = "tag_indicador_presenca"
        Me.Label56.Text = "Intermediador/Marketplace"
        Me.Label56.Visible = False
        '
        'Panel42
        '
        Me.Panel42.Controls.Add(Me.txt_OBSSped)
        Me.Panel42.Controls.Add(Me.Label9)
        Me.Panel42.Controls.Add(Me.btn_OBSSped)
        Me.Panel42.Controls.Add(Me.lbl_OBSSped)
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel42.Location = New System.Drawing.Point(0, 1438)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(1427, 24)
        Me.Panel42.TabIndex = 44
        Me.Panel42.Tag = "tag_obssped"
        '
        'txt_OBSSped
        '
        Me.txt_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSSped.Location = New System.Drawing.Point(165, 3)
        Me.txt_OBSSped.MaxLength = 7
        Me.txt_OBSSped.Name = "txt_OBSSped"
        Me.txt_OBSSped.Size = New System.Drawing.Size(60, 21)
        Me.txt_OBSSped.TabIndex = 59
        Me.txt_OBSSped.Tag = "tag_obssped"
        Me.txt_OBSSped.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(81, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 13)
        Me.Label9.TabIndex = 254
        Me.Label9.Tag = "tag_obssped"
        Me.Label9.Text = "Observação"
        '
        'btn_OBSSped
        '
        Me.btn_OBSSped.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OBSSped.Location = New System.Drawing.Point(225, 2)
        Me.btn_OBSSped.Name = "btn_OBSSped"
        Me.btn_OBSSped.Size = New System.Drawing.Size(25, 23)
        Me.btn_OBSSped.TabIndex = 60
        Me.btn_OBSSped.Tag = "tag_obssped"
        Me.btn_OBSSped.Text = "..."
        Me.btn_OBSSped.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_OBSSped.UseVisualStyleBackColor = True
        '
        'lbl_OBSSped
        '
        Me.lbl_OBSSped.AutoSize = True
        Me.lbl_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OBSSped.Location = New System.Drawing.Point(253, 7)
        Me.lbl_OBSSped.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lbl_OBSSped.Name = "lbl_OBSSped"
        Me.lbl_OBSSped.Size = New System.Drawing.Size(550, 13)
        Me.lbl_OBSSped.TabIndex = 60
        Me.lbl_OBSSped.Tag = ""
        Me.lbl_OBSSped.Text = "OBSERVACAO"
        '
        'pnl_TabelaContabil
        '
        Me.pnl_TabelaContabil.Controls.Add(Me.txt_TabelaContabil)
        Me.pnl_TabelaContabil.Controls.Add(Me.Label7)
        Me.pnl_TabelaContabil.Controls.Add(Me.btn_TabelaContabil)
        Me.pnl_TabelaContabil.Controls.Add(Me.lbl_TabelaContabil)
        Me.pnl_TabelaContabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_TabelaContabil.Location = New System.Drawing.Point(0, 1414)
        Me.pnl_TabelaContabil.Name = "pnl_TabelaContabil"
        Me.pnl_TabelaContabil.Size = New System.Drawing.Size(1427, 24)
        Me.pnl_TabelaContabil.TabIndex = 71
        Me.pnl_TabelaContabil.Tag = "tag_TabelaContabil"
        '
        'txt_TabelaContabil
        '
        Me.txt_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TabelaContabil.Location = New System.Drawing.Point(165, 3)
        Me.txt_TabelaContabil.MaxLength = 7
        Me.txt_TabelaContabil.Name = "txt_TabelaContabil"
        Me.txt_TabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_TabelaContabil.TabIndex = 59
        Me.txt_TabelaContabil.Tag = "tag_TabelaContabil"
        Me.txt_TabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(65, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 254
        Me.Label7.Tag = "tag_TabelaContabil"
        Me.Label7.Text = "Tabela Contábil"
        '
        'btn_TabelaContabil
        '
        Me.btn_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaContabil.Location = New System.Drawing.Point(225, 2)
        Me.btn_TabelaContabil.Name = "btn_TabelaContabil"
        Me.btn_TabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaContabil.TabIndex = 60
        Me.btn_TabelaContabil.Tag = "tag_TabelaContabil"
        Me.btn_TabelaContabil.Text = "..."
        Me.btn_TabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaContabil.UseVisualStyleBackColor = True
        '
        'lbl_TabelaContabil
        '
        Me.lbl_TabelaContabil.AutoSize = True
        Me.lbl_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TabelaContabil.Location = New System.Drawing.Point(253, 7)
        Me.lbl_TabelaContabil.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lbl_TabelaContabil.Name = "lbl_TabelaContabil"
        Me.lbl_TabelaContabil.Size = New System.Drawing.Size(550, 13)
        Me.lbl_TabelaContabil.TabIndex = 60
        Me.lbl_TabelaContabil.Tag = "tag_TabelaContabil"
        Me.lbl_TabelaContabil.Text = "TABELACONTABIL"
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.txtObra)
        Me.Panel49.Controls.Add(Me.Label39)
        Me.Panel49.Controls.Add(Me.btnObra)
        Me.Panel49.Controls.Add(Me.lblObra)
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel49.Location = New System.Drawing.Point(0, 1390)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(1427, 24)
        Me.Panel49.TabIndex = 78
        Me.Panel49.Tag = "tag_obssped"
        '
        'txtObra
        '
        Me.txtObra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObra.Location = New System.Drawing.Point(165, 3)
        Me.txtObra.MaxLength = 7
        Me.txtObra.Name = "txtObra"
        Me.txtObra.Size = New System.Drawing.Size(60, 21)
        Me.txtObra.TabIndex = 59
        Me.txtObra.Tag = "tag_obssped"
        Me.txtObra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(115, 7)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(31, 13)
        Me.Label39.TabIndex = 254
        Me.Label39.Tag = "tag_obra"
        Me.Label39.Text = "Obra"
        '
        'btnObra
        '
        Me.btnObra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnObra.Location = New System.Drawing.Point(225, 2)
        Me.btnObra.Name = "btnObra"
        Me.btnObra.Size = New System.Drawing.Size(25, 23)
        Me.btnObra.TabIndex = 60
        Me.btnObra.Tag = "tag_obssped"
        Me.btnObra.Text = "..."
        Me.btnObra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnObra.UseVisualStyleBackColor = True
        '
        'lblObra
        '
        Me.lblObra.AutoSize = True
        Me.lblObra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObra.Location = New System.Drawing.Point(253, 7)
        Me.lblObra.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lblObra.Name = "lblObra"
        Me.lblObra.Size = New System.Drawing.Size(550, 13)
        Me.lblObra.TabIndex = 60
        Me.lblObra.Tag = ""
        Me.lblObra.Text = "OBRA"
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.txt_UF_Embarque)
        Me.Panel41.Controls.Add(Me.lab_UF_Embarque)
        Me.Panel41.Controls.Add(Me.lbl_UF_Embarque)
        Me.Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel41.Location = New System.Drawing.Point(0, 1366)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(1427, 24)
        Me.Panel41.TabIndex = 43
        Me.Panel41.Tag = "tag_uf_embarque"
        '
        'txt_UF_Embarque
        '
        Me.txt_UF_Embarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF_Embarque.Location = New System.Drawing.Point(165, 3)
        Me.txt_UF_Embarque.MaxLength = 2
        Me.txt_UF_Embarque.Name = "txt_UF_Embarque"
        Me.txt_UF_Embarque.Size = New System.Drawing.Size(42, 21)
        Me.txt_UF_Embarque.TabIndex = 58
        Me.txt_UF_Embarque.Tag = "tag_uf_embarque"
        '
        'lab_UF_Embarque
        '
        Me.lab_UF_Embarque.AutoSize = True
        Me.lab_UF_Embarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_UF_Embarque.Location = New System.Drawing.Point(17, 6)
        Me.lab_UF_Embarque.Name = "lab_UF_Embarque"
        Me.lab_UF_Embarque.Size = New System.Drawing.Size(129, 13)
        Me.lab_UF_Embarque.TabIndex = 202
        Me.lab_UF_Embarque.Tag = "tag_uf_embarque"
        Me.lab_UF_Embarque.Text = "UF Embarque Exportação"
        '
        'lbl_UF_Embarque
        '
        Me.lbl_UF_Embarque.AutoSize = True
        Me.lbl_UF_Embarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF_Embarque.Location = New System.Drawing.Point(210, 7)
        Me.lbl_UF_Embarque.Name = "lbl_UF_Embarque"
        Me.lbl_UF_Embarque.Size = New System.Drawing.Size(51, 13)
        Me.lbl_UF_Embarque.TabIndex = 57
        Me.lbl_UF_Embarque.Text = "ESTADO"
        Me.lbl_UF_Embarque.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.txt_Local_Embarque)
        Me.Panel40.Controls.Add(Me.lab_Local_Embarque)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(0, 1342)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(1427, 24)
        Me.Panel40.TabIndex = 42
        Me.Panel40.Tag = "tag_local_embarque"
        '
        'txt_Local_Embarque
        '
        Me.txt_Local_Embarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Local_Embarque.Location = New System.Drawing.Point(165, 3)
        Me.txt_Local_Embarque.MaxLength = 60
        Me.txt_Local_Embarque.Name = "txt_Local_Embarque"
        Me.txt_Local_Embarque.Size = New System.Drawing.Size(434, 21)
        Me.txt_Local_Embarque.TabIndex = 57
        Me.txt_Local_Embarque.Tag = "tag_local_embarque"
        '
        'lab_Local_Embarque
        '
        Me.lab_Local_Embarque.AutoSize = True
        Me.lab_Local_Embarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Local_Embarque.Location = New System.Drawing.Point(6, 6)
        Me.lab_Local_Embarque.Name = "lab_Local_Embarque"
        Me.lab_Local_Embarque.Size = New System.Drawing.Size(140, 13)
        Me.lab_Local_Embarque.TabIndex = 201
        Me.lab_Local_Embarque.Tag = "tag_local_embarque"
        Me.lab_Local_Embarque.Text = "Local Embarque Exportação"
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.txt_Lacres)
        Me.Panel39.Controls.Add(Me.Label50)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel39.Location = New System.Drawing.Point(0, 1318)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(1427, 24)
        Me.Panel39.TabIndex = 41
        Me.Panel39.Tag = "tag_lacres"
        '
        'txt_Lacres
        '
        Me.txt_Lacres.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lacres.Location = New System.Drawing.Point(165, 3)
        Me.txt_Lacres.MaxLength = 60
        Me.txt_Lacres.Name = "txt_Lacres"
        Me.txt_Lacres.Size = New System.Drawing.Size(700, 21)
        Me.txt_Lacres.TabIndex = 56
        Me.txt_Lacres.Tag = "tag_lacres"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(48, 7)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(98, 13)
        Me.Label50.TabIndex = 188
        Me.Label50.Tag = "tag_lacres"
        Me.Label50.Text = "Número dos Lacres"
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.Label53)
        Me.Panel44.Controls.Add(Me.txt_VlAdicionalUnitario)
        Me.Panel44.Controls.Add(Me.Label37)
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel44.Location = New System.Drawing.Point(0, 1294)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(1427, 24)
        Me.Panel44.TabIndex = 40
        Me.Panel44.Tag = "tag_vlseguro"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(253, 6)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(362, 13)
        Me.Label53.TabIndex = 270
        Me.Label53.Tag = "tag_vlAdicionalUnitario"
        Me.Label53.Text = "SERÁ RATEADO E ACRESCIDO AO VALOR UNITÁRIO DO PRODUTO"
        '
        'txt_VlAdicionalUnitario
        '
        Me.txt_VlAdicionalUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlAdicionalUnitario.Location = New System.Drawing.Point(165, 3)
        Me.txt_VlAdicionalUnitario.Name = "txt_VlAdicionalUnitario"
        Me.txt_VlAdicionalUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlAdicionalUnitario.TabIndex = 55
        Me.txt_VlAdicionalUnitario.Tag = "tag_vlAdicionalUnitario"
        Me.txt_VlAdicionalUnitario.Text = "0,00"
        Me.txt_VlAdicionalUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(30, 6)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(116, 13)
        Me.Label37.TabIndex = 76
        Me.Label37.Tag = "tag_VlAdicionalUnitario"
        Me.Label37.Text = "Valor Adicional Unitário"
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.txt_VlSeguro)
        Me.Panel38.Controls.Add(Me.Label33)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel38.Location = New System.Drawing.Point(0, 1270)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(1427, 24)
        Me.Panel38.TabIndex = 39
        Me.Panel38.Tag = "tag_vlseguro"
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.txt_VlOutras)
        Me.Panel37.Controls.Add(Me.Label34)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(0, 1246)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(1427, 24)
        Me.Panel37.TabIndex = 38
        Me.Panel37.Tag = "tag_vloutras"
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.txt_VlDesconto)
        Me.Panel36.Controls.Add(Me.Label30)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(0, 1222)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(1427, 24)
        Me.Panel36.TabIndex = 37
        Me.Panel36.Tag = "tag_vldesconto"
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.txt_tomador_Frete)
        Me.Panel35.Controls.Add(Me.lbl_tomador_Frete)
        Me.Panel35.Controls.Add(Me.btn_tomador_Frete)
        Me.Panel35.Controls.Add(Me.Label13)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel35.Location = New System.Drawing.Point(0, 1198)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(1427, 24)
        Me.Panel35.TabIndex = 36
        Me.Panel35.Tag = "tag_fomador_Frete"
        '
        'txt_tomador_Frete
        '
        Me.txt_tomador_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_tomador_Frete.Location = New System.Drawing.Point(165, 3)
        Me.txt_tomador_Frete.Name = "txt_tomador_Frete"
        Me.txt_tomador_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_tomador_Frete.TabIndex = 51
        Me.txt_tomador_Frete.Tag = "tag_fomador_Frete"
        Me.txt_tomador_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_tomador_Frete
        '
        Me.lbl_tomador_Frete.AutoSize = True
        Me.lbl_tomador_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_tomador_Frete.Location = New System.Drawing.Point(253, 6)
        Me.lbl_tomador_Frete.Name = "lbl_tomador_Frete"
        Me.lbl_tomador_Frete.Size = New System.Drawing.Size(100, 13)
        Me.lbl_tomador_Frete.TabIndex = 269
        Me.lbl_tomador_Frete.Text = "TOMADOR FRETE"
        '
        'btn_tomador_Frete
        '
        Me.btn_tomador_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_tomador_Frete.Location = New System.Drawing.Point(225, 2)
        Me.btn_tomador_Frete.Name = "btn_tomador_Frete"
        Me.btn_tomador_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_tomador_Frete.TabIndex = 52
        Me.btn_tomador_Frete.TabStop = False
        Me.btn_tomador_Frete.Tag = "tag_fomador_Frete"
        Me.btn_tomador_Frete.Text = "..."
        Me.btn_tomador_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_tomador_Frete.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(68, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(78, 13)
        Me.Label13.TabIndex = 268
        Me.Label13.Tag = "tag_fomador_Frete"
        Me.Label13.Text = "Tomador Frete"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.txt_VlFrete_FOB)
        Me.Panel34.Controls.Add(Me.Label49)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(0, 1174)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(1427, 24)
        Me.Panel34.TabIndex = 35
        Me.Panel34.Tag = "tag_vlfrete_fob"
        '
        'txt_VlFrete_FOB
        '
        Me.txt_VlFrete_FOB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_FOB.Location = New System.Drawing.Point(165, 3)
        Me.txt_VlFrete_FOB.Name = "txt_VlFrete_FOB"
        Me.txt_VlFrete_FOB.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_FOB.TabIndex = 50
        Me.txt_VlFrete_FOB.Tag = "tag_vlfrete_fob"
        Me.txt_VlFrete_FOB.Text = "0,00"
        Me.txt_VlFrete_FOB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(63, 7)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(83, 13)
        Me.Label49.TabIndex = 182
        Me.Label49.Tag = "tag_vlfrete_fob"
        Me.Label49.Text = "Valor Frete FOB"
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.txt_VlFrete_NF)
        Me.Panel33.Controls.Add(Me.Label35)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(0, 1150)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(1427, 24)
        Me.Panel33.TabIndex = 34
        Me.Panel33.Tag = "tag_vlfrete_nf"
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.txt_VlFrete_Conhecimento)
        Me.Panel32.Controls.Add(Me.Label45)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(0, 1126)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(1427, 24)
        Me.Panel32.TabIndex = 33
        Me.Panel32.Tag = "tag_vlfrete_conhecimento"
        '
        'txt_VlFrete_Conhecimento
        '
        Me.txt_VlFrete_Conhecimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_Conhecimento.Location = New System.Drawing.Point(165, 3)
        Me.txt_VlFrete_Conhecimento.Name = "txt_VlFrete_Conhecimento"
        Me.txt_VlFrete_Conhecimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_Conhecimento.TabIndex = 48
        Me.txt_VlFrete_Conhecimento.Tag = "tag_vlfrete_conhecimento"
        Me.txt_VlFrete_Conhecimento.Text = "0,00"
        Me.txt_VlFrete_Conhecimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(46, 7)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(100, 13)
        Me.Label45.TabIndex = 143
        Me.Label45.Tag = "tag_vlfrete_conhecimento"
        Me.Label45.Text = "Valor Frete a Pagar"
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.ed_NrPeso_Destino)
        Me.Panel31.Controls.Add(Me.Label52)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(0, 1102)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(1427, 24)
        Me.Panel31.TabIndex = 32
        Me.Panel31.Tag = "tag_vlfrete_conhecimento"
        '
        'ed_NrPeso_Destino
        '
        Me.ed_NrPeso_Destino.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrPeso_Destino.Location = New System.Drawing.Point(165, 3)
        Me.ed_NrPeso_Destino.Name = "ed_NrPeso_Destino"
        Me.ed_NrPeso_Destino.Size = New System.Drawing.Size(86, 21)
        Me.ed_NrPeso_Destino.TabIndex = 47
        Me.ed_NrPeso_Destino.Text = "0,00"
        Me.ed_NrPeso_Destino.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(62, 7)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(84, 13)
        Me.Label52.TabIndex = 198
        Me.Label52.Text = "Peso no Destino"
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.txt_NrPeso_Bruto)
        Me.Panel30.Controls.Add(Me.Label41)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 1078)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(1427, 24)
        Me.Panel30.TabIndex = 31
        Me.Panel30.Tag = "tag_nrpeso_bruto"
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.txt_NrPeso_Liquido)
        Me.Panel29.Controls.Add(Me.Label40)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 1054)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(1427, 24)
        Me.Panel29.TabIndex = 30
        Me.Panel29.Tag = "tag_nrpeso_liquido"
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.txt_QtdeVolumes)
        Me.Panel28.Controls.Add(Me.Label42)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 1030)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(1427, 24)
        Me.Panel28.TabIndex = 29
        Me.Panel28.Tag = "tag_qtdevolumes"
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.txt_NrOrdemCarregamento)
        Me.Panel27.Controls.Add(Me.lab_NrOrdemCompra)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 1006)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(1427, 24)
        Me.Panel27.TabIndex = 28
        Me.Panel27.Tag = "tag_nrordem_carregamento"
        '
        'txt_NrOrdemCarregamento
        '
        Me.txt_NrOrdemCarregamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrOrdemCarregamento.Location = New System.Drawing.Point(165, 3)
        Me.txt_NrOrdemCarregamento.MaxLength = 100
        Me.txt_NrOrdemCarregamento.Name = "txt_NrOrdemCarregamento"
        Me.txt_NrOrdemCarregamento.Size = New System.Drawing.Size(270, 21)
        Me.txt_NrOrdemCarregamento.TabIndex = 43
        Me.txt_NrOrdemCarregamento.Tag = "tag_nrordem_carregamento"
        '
        'lab_NrOrdemCompra
        '
        Me.lab_NrOrdemCompra.AutoSize = True
        Me.lab_NrOrdemCompra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrOrdemCompra.Location = New System.Drawing.Point(17, 6)
        Me.lab_NrOrdemCompra.Name = "lab_NrOrdemCompra"
        Me.lab_NrOrdemCompra.Size = New System.Drawing.Size(129, 13)
        Me.lab_NrOrdemCompra.TabIndex = 257
        Me.lab_NrOrdemCompra.Tag = "tag_nrordem_carregamento"
        Me.lab_NrOrdemCompra.Text = "Nr. Ordem Carregamento"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.txt_NrVolumes)
        Me.Panel26.Controls.Add(Me.Label8)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 982)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1427, 24)
        Me.Panel26.TabIndex = 27
        Me.Panel26.Tag = "tag_nrVolumes"
        '
        'txt_NrVolumes
        '
        Me.txt_NrVolumes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrVolumes.Location = New System.Drawing.Point(165, 3)
        Me.txt_NrVolumes.MaxLength = 60
        Me.txt_NrVolumes.Name = "txt_NrVolumes"
        Me.txt_NrVolumes.Size = New System.Drawing.Size(270, 21)
        Me.txt_NrVolumes.TabIndex = 42
        Me.txt_NrVolumes.Tag = "tag_nrVolumes"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(43, 6)
        Me.Label8.Name = "Label8"
    End Sub

End Class
