Partial Class frm_CME
    Inherits System.Windows.Forms.Form

    'NOTA: 'as linhas a seguir foram incluídas pelo Windows Form Designer
    'Não é necessário modificá-las utilizando o editor de códigos. Este pode 
    'ser feito utilizando o Windows Form Designer.  

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()

        Me.Label180.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label180.Location = New System.Drawing.Point(92, 25)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(159, 13)
        Me.Label180.TabIndex = 226
        Me.Label180.Tag = ""
        Me.Label180.Text = "Classificação Tributária IBS/CBS"
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Location = New System.Drawing.Point(171, 73)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(80, 13)
        Me.Label181.TabIndex = 161
        Me.Label181.Tag = ""
        Me.Label181.Text = "Calcular IBS UF"
        '
        'cmbCalcularIBSUf
        '
        Me.cmbCalcularIBSUf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcularIBSUf.FormattingEnabled = True
        Me.cmbCalcularIBSUf.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCalcularIBSUf.Location = New System.Drawing.Point(270, 69)
        Me.cmbCalcularIBSUf.Name = "cmbCalcularIBSUf"
        Me.cmbCalcularIBSUf.Size = New System.Drawing.Size(60, 21)
        Me.cmbCalcularIBSUf.TabIndex = 1
        Me.cmbCalcularIBSUf.Tag = "tag_ISIMP"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.gb_TRR)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 4497)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1317, 200)
        Me.Panel14.TabIndex = 0
        Me.Panel14.Tag = "tag_Opcoes_Integracao_ANP"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.gb_Lei_Transparencia)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 4407)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1317, 90)
        Me.Panel13.TabIndex = 14
        Me.Panel13.Tag = "tag_Lei_Transparencia"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.gb_Opcoes_Integracao)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 4069)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1317, 338)
        Me.Panel12.TabIndex = 13
        Me.Panel12.Tag = "tag_Opcoes_Integracao_Fiscal"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.gb_Opcoes_ST)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 3976)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1317, 93)
        Me.Panel11.TabIndex = 12
        Me.Panel11.Tag = "tag_Opcoes_Zerar_Base_Calcula_Valor_ICMS"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.GroupBox4)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 3791)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1317, 185)
        Me.Panel16.TabIndex = 429
        Me.Panel16.Tag = "tag_Opcoes_Zerar_Base_Calcula_Valor_ICMS"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.txtRegraBaseFunttel)
        Me.GroupBox4.Controls.Add(Me.btnRegraBaseFunttel)
        Me.GroupBox4.Controls.Add(Me.Label184)
        Me.GroupBox4.Controls.Add(Me.txtRegraValorFunttel)
        Me.GroupBox4.Controls.Add(Me.btnRegraValorFunttel)
        Me.GroupBox4.Controls.Add(Me.Label185)
        Me.GroupBox4.Controls.Add(Me.Label186)
        Me.GroupBox4.Controls.Add(Me.txtPercentualFuntel)
        Me.GroupBox4.Controls.Add(Me.txtRegraBaseFUST)
        Me.GroupBox4.Controls.Add(Me.btnRegraBaseFUST)
        Me.GroupBox4.Controls.Add(Me.Label187)
        Me.GroupBox4.Controls.Add(Me.txtRegraValorFUST)
        Me.GroupBox4.Controls.Add(Me.btnRegraValorFUST)
        Me.GroupBox4.Controls.Add(Me.Label188)
        Me.GroupBox4.Controls.Add(Me.Label189)
        Me.GroupBox4.Controls.Add(Me.txtPercentualFust)
        Me.GroupBox4.Location = New System.Drawing.Point(13, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1148, 174)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Tag = "tag_FUST_Funttel"
        Me.GroupBox4.Text = "FUST e Funttel"
        '
        'txtRegraBaseFunttel
        '
        Me.txtRegraBaseFunttel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegraBaseFunttel.Location = New System.Drawing.Point(269, 115)
        Me.txtRegraBaseFunttel.MaxLength = 150
        Me.txtRegraBaseFunttel.Name = "txtRegraBaseFunttel"
        Me.txtRegraBaseFunttel.Size = New System.Drawing.Size(624, 21)
        Me.txtRegraBaseFunttel.TabIndex = 357
        Me.txtRegraBaseFunttel.Tag = "tag_Regra_Base_Funttel"
        '
        'btnRegraBaseFunttel
        '
        Me.btnRegraBaseFunttel.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegraBaseFunttel.Location = New System.Drawing.Point(895, 114)
        Me.btnRegraBaseFunttel.Name = "btnRegraBaseFunttel"
        Me.btnRegraBaseFunttel.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraBaseFunttel.TabIndex = 358
        Me.btnRegraBaseFunttel.Tag = "tag_Regra_Base_Funttel"
        Me.btnRegraBaseFunttel.Text = "..."
        Me.btnRegraBaseFunttel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraBaseFunttel.UseVisualStyleBackColor = True
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label184.Location = New System.Drawing.Point(100, 121)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(151, 13)
        Me.Label184.TabIndex = 361
        Me.Label184.Tag = "tag_Regra_Base_Funttel"
        Me.Label184.Text = "Regra Base de Cálculo Funttel"
        '
        'txtRegraValorFunttel
        '
        Me.txtRegraValorFunttel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegraValorFunttel.Location = New System.Drawing.Point(269, 139)
        Me.txtRegraValorFunttel.MaxLength = 150
        Me.txtRegraValorFunttel.Name = "txtRegraValorFunttel"
        Me.txtRegraValorFunttel.Size = New System.Drawing.Size(624, 21)
        Me.txtRegraValorFunttel.TabIndex = 359
        Me.txtRegraValorFunttel.Tag = "tag_Regra_Valor_Funttel"
        '
        'btnRegraValorFunttel
        '
        Me.btnRegraValorFunttel.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegraValorFunttel.Location = New System.Drawing.Point(895, 138)
        Me.btnRegraValorFunttel.Name = "btnRegraValorFunttel"
        Me.btnRegraValorFunttel.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraValorFunttel.TabIndex = 360
        Me.btnRegraValorFunttel.Tag = "tag_Regra_Valor_Funttel"
        Me.btnRegraValorFunttel.Text = "..."
        Me.btnRegraValorFunttel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraValorFunttel.UseVisualStyleBackColor = True
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label185.Location = New System.Drawing.Point(151, 146)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(100, 13)
        Me.Label185.TabIndex = 362
        Me.Label185.Tag = "tag_Regra_Valor_Funttel"
        Me.Label185.Text = "Regra Valor Funttel"
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label186.Location = New System.Drawing.Point(187, 95)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(64, 13)
        Me.Label186.TabIndex = 356
        Me.Label186.Tag = ""
        Me.Label186.Text = "% FUNTTEL"
        '
        'txtPercentualFuntel
        '
        Me.txtPercentualFuntel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualFuntel.Location = New System.Drawing.Point(269, 91)
        Me.txtPercentualFuntel.Name = "txtPercentualFuntel"
        Me.txtPercentualFuntel.Size = New System.Drawing.Size(86, 21)
        Me.txtPercentualFuntel.TabIndex = 355
        Me.txtPercentualFuntel.Tag = ""
        Me.txtPercentualFuntel.Text = "0,00"
        Me.txtPercentualFuntel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRegraBaseFUST
        '
        Me.txtRegraBaseFUST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegraBaseFUST.Location = New System.Drawing.Point(269, 43)
        Me.txtRegraBaseFUST.MaxLength = 150
        Me.txtRegraBaseFUST.Name = "txtRegraBaseFUST"
        Me.txtRegraBaseFUST.Size = New System.Drawing.Size(624, 21)
        Me.txtRegraBaseFUST.TabIndex = 349
        Me.txtRegraBaseFUST.Tag = "tag_Regra_Base_FUST"
        '
        'btnRegraBaseFUST
        '
        Me.btnRegraBaseFUST.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegraBaseFUST.Location = New System.Drawing.Point(895, 42)
        Me.btnRegraBaseFUST.Name = "btnRegraBaseFUST"
        Me.btnRegraBaseFUST.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraBaseFUST.TabIndex = 350
        Me.btnRegraBaseFUST.Tag = "tag_Regra_Base_FUST"
        Me.btnRegraBaseFUST.Text = "..."
        Me.btnRegraBaseFUST.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraBaseFUST.UseVisualStyleBackColor = True
        '
        'Label187
        '
        Me.Label187.AutoSize = True
        Me.Label187.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label187.Location = New System.Drawing.Point(109, 49)
        Me.Label187.Name = "Label187"
        Me.Label187.Size = New System.Drawing.Size(142, 13)
        Me.Label187.TabIndex = 353
        Me.Label187.Tag = "tag_Regra_Base_FUST"
        Me.Label187.Text = "Regra Base de Cálculo FUST"
        '
        'txtRegraValorFUST
        '
        Me.txtRegraValorFUST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegraValorFUST.Location = New System.Drawing.Point(269, 67)
        Me.txtRegraValorFUST.MaxLength = 150
        Me.txtRegraValorFUST.Name = "txtRegraValorFUST"
        Me.txtRegraValorFUST.Size = New System.Drawing.Size(624, 21)
        Me.txtRegraValorFUST.TabIndex = 351
        Me.txtRegraValorFUST.Tag = "tag_Regra_Valor_FUST"
        '
        'btnRegraValorFUST
        '
        Me.btnRegraValorFUST.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegraValorFUST.Location = New System.Drawing.Point(895, 66)
        Me.btnRegraValorFUST.Name = "btnRegraValorFUST"
        Me.btnRegraValorFUST.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraValorFUST.TabIndex = 352
        Me.btnRegraValorFUST.Tag = "tag_Regra_Valor_FUST"
        Me.btnRegraValorFUST.Text = "..."
        Me.btnRegraValorFUST.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraValorFUST.UseVisualStyleBackColor = True
        '
        'Label188
        '
        Me.Label188.AutoSize = True
        Me.Label188.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label188.Location = New System.Drawing.Point(160, 73)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(91, 13)
        Me.Label188.TabIndex = 354
        Me.Label188.Tag = "tag_Regra_Valor_FUST"
        Me.Label188.Text = "Regra Valor FUST"
        '
        'Label189
        '
        Me.Label189.AutoSize = True
        Me.Label189.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label189.Location = New System.Drawing.Point(205, 22)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(46, 13)
        Me.Label189.TabIndex = 243
        Me.Label189.Tag = ""
        Me.Label189.Text = "% FUST"
        '
        'txtPercentualFust
        '
        Me.txtPercentualFust.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualFust.Location = New System.Drawing.Point(269, 18)
        Me.txtPercentualFust.Name = "txtPercentualFust"
        Me.txtPercentualFust.Size = New System.Drawing.Size(86, 21)
        Me.txtPercentualFust.TabIndex = 240
        Me.txtPercentualFust.Tag = ""
        Me.txtPercentualFust.Text = "0,00"
        Me.txtPercentualFust.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.gb_Impostos)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 2588)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1317, 1203)
        Me.Panel10.TabIndex = 11
        Me.Panel10.Tag = "tag_Outras_Configuracoes"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.gb_IPI)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 2366)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1317, 222)
        Me.Panel9.TabIndex = 10
        Me.Panel9.Tag = "tag_IPI"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.gb_COFINS)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 2091)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1317, 275)
        Me.Panel8.TabIndex = 9
        Me.Panel8.Tag = "tag_Cofins"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.gb_PIS)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 1868)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1317, 223)
        Me.Panel7.TabIndex = 8
        Me.Panel7.Tag = "tag_PIS"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.gb_ICMS_ST)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 1419)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1317, 449)
        Me.Panel6.TabIndex = 7
        Me.Panel6.Tag = "tag_ICMS_ST"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.gb_ICMS)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 932)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1317, 487)
        Me.Panel5.TabIndex = 6
        Me.Panel5.Tag = "tag_ICMS"
        '
        'pnl_STSaidas
        '
        Me.pnl_STSaidas.Controls.Add(Me.gb_STSaidas)
        Me.pnl_STSaidas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_STSaidas.Location = New System.Drawing.Point(0, 807)
        Me.pnl_STSaidas.Name = "pnl_STSaidas"
        Me.pnl_STSaidas.Size = New System.Drawing.Size(1317, 125)
        Me.pnl_STSaidas.TabIndex = 5
        Me.pnl_STSaidas.Tag = "tag_Configuracoes_Saidas"
        '
        'pnl_STEntradas
        '
        Me.pnl_STEntradas.Controls.Add(Me.gb_STEntradas)
        Me.pnl_STEntradas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_STEntradas.Location = New System.Drawing.Point(0, 661)
        Me.pnl_STEntradas.Name = "pnl_STEntradas"
        Me.pnl_STEntradas.Size = New System.Drawing.Size(1317, 146)
        Me.pnl_STEntradas.TabIndex = 4
        Me.pnl_STEntradas.Tag = "tag_Configuracoes_Entradas"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.gb_Nao_Contribuinte)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 578)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1317, 83)
        Me.Panel2.TabIndex = 3
        Me.Panel2.Tag = "tag_Nao_Contribuintes"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.gb_Contribuinte)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 495)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1317, 83)
        Me.Panel1.TabIndex = 2
        Me.Panel1.Tag = "tag_Contribuintes"
        '
        'Panel
        '
        Me.Panel.Controls.Add(Me.gb_Configuracao_Padrao)
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel.Location = New System.Drawing.Point(0, 0)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(1317, 495)
        Me.Panel.TabIndex = 1
        Me.Panel.Tag = "tag_Opcoes"
        '
        'frm_CME
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1334, 881)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_CME"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "6"
        Me.Text = "Cadastro de Naturezas do Estoque"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_Contribuinte.ResumeLayout(False)
        Me.gb_Contribuinte.PerformLayout()
        Me.gb_Nao_Contribuinte.ResumeLayout(False)
        Me.gb_Nao_Contribuinte.PerformLayout()
        Me.gb_Impostos.ResumeLayout(False)
        Me.gb_Impostos.PerformLayout()
        Me.gb_Opcoes_Integracao.ResumeLayout(False)
        Me.gb_Opcoes_Integracao.PerformLayout()
        Me.gb_Opcoes_ST.ResumeLayout(False)
        Me.gb_Opcoes_ST.PerformLayout()
        Me.gb_TRR.ResumeLayout(False)
        Me.gb_TRR.PerformLayout()
        Me.gb_STSaidas.ResumeLayout(False)
        Me.gb_STSaidas.PerformLayout()
        Me.gb_STEntradas.ResumeLayout(False)
        Me.gb_STEntradas.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.pnlMovimentacao.ResumeLayout(False)
        Me.pnlMovimentacao.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.gb_Lei_Transparencia.ResumeLayout(False)
        Me.gb_Lei_Transparencia.PerformLayout()
        Me.gb_Configuracao_Padrao.ResumeLayout(False)
        Me.pnl_simplesFaturado.ResumeLayout(False)
        Me.pnl_simplesFaturado.PerformLayout()
        Me.pnlEnviarCalculoISSTransmissaoNfse.ResumeLayout(False)
        Me.pnlEnviarCalculoISSTransmissaoNfse.PerformLayout()
        Me.pnl_indicadorIncentivoFiscal.ResumeLayout(False)
        Me.pnl_indicadorIncentivoFiscal.PerformLayout()
        Me.pnl_indicadorExigibilidade.ResumeLayout(False)
        Me.pnl_indicadorExigibilidade.PerformLayout()
        Me.pnl_exigibilidadeSuspensa.ResumeLayout(False)
        Me.pnl_exigibilidadeSuspensa.PerformLayout()
        Me.pnl_geraPrestacao.ResumeLayout(False)
        Me.pnl_geraPrestacao.PerformLayout()
        Me.pnlTipoTributacaoPrestador.ResumeLayout(False)
        Me.pnlTipoTributacaoPrestador.PerformLayout()
        Me.pnlTipoRetencaoISSQN.ResumeLayout(False)
        Me.pnlTipoRetencaoISSQN.PerformLayout()
        Me.pnlDescontarDeducoes.ResumeLayout(False)
        Me.pnlDescontarDeducoes.PerformLayout()
        Me.pnl_tributacaoIssqn.ResumeLayout(False)
        Me.pnl_tributacaoIssqn.PerformLayout()
        Me.pnl_modalidadeBcInss.ResumeLayout(False)
        Me.pnl_modalidadeBcInss.PerformLayout()
        Me.pnl_modalidadeBcIcmsSt.ResumeLayout(False)
        Me.pnl_modalidadeBcIcmsSt.PerformLayout()
        Me.pnl_modalidadeBcIcms.ResumeLayout(False)
        Me.pnl_modalidadeBcIcms.PerformLayout()
        Me.pnl_sitTributaria.ResumeLayout(False)
        Me.pnl_sitTributaria.PerformLayout()
        Me.pnl_naturezaDevolucao.ResumeLayout(False)
        Me.pnl_naturezaDevolucao.PerformLayout()
        Me.pnl_cfopEcf.ResumeLayout(False)
        Me.pnl_cfopEcf.PerformLayout()
        Me.pnl_cfopServico.ResumeLayout(False)
        Me.pnl_cfopServico.PerformLayout()
        Me.pnl_extensaoVista.ResumeLayout(False)
        Me.pnl_extensaoVista.PerformLayout()
        Me.pnl_extensaoPrazo.ResumeLayout(False)
        Me.pnl_extensaoPrazo.PerformLayout()
        Me.gb_ICMS.ResumeLayout(False)
        Me.gb_ICMS.PerformLayout()
        Me.gb_ICMS_ST.ResumeLayout(False)
        Me.gb_ICMS_ST.PerformLayout()
        Me.gb_PIS.ResumeLayout(False)
        Me.gb_PIS.PerformLayout()
        Me.gb_COFINS.ResumeLayout(False)
        Me.gb_COFINS.PerformLayout()
        Me.gb_IPI.ResumeLayout(False)
        Me.gb_IPI.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.gbReformaTributaria.ResumeLayout(False)
        Me.gbReformaTributaria.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.pnl_STSaidas.ResumeLayout(False)
        Me.pnl_STEntradas.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
