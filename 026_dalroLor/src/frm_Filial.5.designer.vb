Partial Class frm_Filial
   Inherits System.Windows.Forms.Form

   'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
   'Pode ser modificado usando o Windows Form Designer.  
   'Não o modifique usando o editor de códigos.
   <System.Diagnostics.DebuggerStepThrough()>
   Private Sub InitializeComponentPart5()
        Me.lblContaCorrenteAdiantamento.TabIndex = 137
        Me.lblContaCorrenteAdiantamento.Text = "CONTA CORRENTE ACERTO FINANCEIRO"
        Me.Panel12.Controls.Add(Me.txt_Historico_Adiantamento_Rec)
        Me.Panel12.Controls.Add(Me.Label40)
        Me.Panel12.Controls.Add(Me.btn_Historico_Adiantamento_Rec)
        Me.Panel12.Controls.Add(Me.lbl_Historico_Adiantamento_Rec)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 314)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1260, 24)
        Me.Panel12.TabIndex = 12
        Me.Panel11.Controls.Add(Me.txt_Historico_Desconto_Rec)
        Me.Panel11.Controls.Add(Me.Label31)
        Me.Panel11.Controls.Add(Me.btn_Historico_Desconto_Rec)
        Me.Panel11.Controls.Add(Me.lbl_Historico_Desconto_Rec)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 290)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1260, 24)
        Me.Panel11.TabIndex = 11
        Me.Panel10.Controls.Add(Me.txt_Historico_Juros_Rec)
        Me.Panel10.Controls.Add(Me.Label28)
        Me.Panel10.Controls.Add(Me.btn_Historico_Juros_Rec)
        Me.Panel10.Controls.Add(Me.lbl_Historico_Juros_Rec)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 266)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1260, 24)
        Me.Panel10.TabIndex = 10
        Me.Panel9.Controls.Add(Me.txt_Historico_Recebimentos)
        Me.Panel9.Controls.Add(Me.Label13)
        Me.Panel9.Controls.Add(Me.btn_Historico_Recebimentos)
        Me.Panel9.Controls.Add(Me.lbl_Historico_Recebimentos)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 242)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1260, 24)
        Me.Panel9.TabIndex = 9
        Me.Panel8.Controls.Add(Me.txt_Conta_CTB_RecebimentoAVista)
        Me.Panel8.Controls.Add(Me.Label19)
        Me.Panel8.Controls.Add(Me.btn_Conta_CTB_RecebimentoAVista)
        Me.Panel8.Controls.Add(Me.lbl_Conta_CTB_RecebimentoAVista)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 218)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1260, 24)
        Me.Panel8.TabIndex = 8
        Me.Panel7.Controls.Add(Me.txt_Conta_Caixa_Recebimentos)
        Me.Panel7.Controls.Add(Me.Label20)
        Me.Panel7.Controls.Add(Me.btn_Conta_Caixa_Recebimentos)
        Me.Panel7.Controls.Add(Me.lbl_Conta_Caixa_Recebimentos)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 193)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1260, 25)
        Me.Panel7.TabIndex = 7
        Me.PanelHistoricoVariacaoAtiva.Controls.Add(Me.txtHistoricoVariacaoAtiva)
        Me.PanelHistoricoVariacaoAtiva.Controls.Add(Me.LabelHistoricoVariacaoAtiva)
        Me.PanelHistoricoVariacaoAtiva.Controls.Add(Me.btnHistoricoVariacaoAtiva)
        Me.PanelHistoricoVariacaoAtiva.Controls.Add(Me.lblHistoricoVariacaoAtiva)
        Me.PanelHistoricoVariacaoAtiva.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHistoricoVariacaoAtiva.Location = New System.Drawing.Point(0, 169)
        Me.PanelHistoricoVariacaoAtiva.Name = "PanelHistoricoVariacaoAtiva"
        Me.PanelHistoricoVariacaoAtiva.Size = New System.Drawing.Size(1260, 24)
        Me.PanelHistoricoVariacaoAtiva.TabIndex = 331
        Me.txtHistoricoVariacaoAtiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricoVariacaoAtiva.Location = New System.Drawing.Point(304, 3)
        Me.txtHistoricoVariacaoAtiva.Name = "txtHistoricoVariacaoAtiva"
        Me.txtHistoricoVariacaoAtiva.Size = New System.Drawing.Size(60, 21)
        Me.txtHistoricoVariacaoAtiva.TabIndex = 0
        Me.txtHistoricoVariacaoAtiva.Tag = "tag_HistoricoVariacaoAtiva"
        Me.txtHistoricoVariacaoAtiva.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LabelHistoricoVariacaoAtiva.AutoSize = True
        Me.LabelHistoricoVariacaoAtiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHistoricoVariacaoAtiva.Location = New System.Drawing.Point(166, 7)
        Me.LabelHistoricoVariacaoAtiva.Name = "LabelHistoricoVariacaoAtiva"
        Me.LabelHistoricoVariacaoAtiva.Size = New System.Drawing.Size(120, 13)
        Me.LabelHistoricoVariacaoAtiva.TabIndex = 124
        Me.LabelHistoricoVariacaoAtiva.Tag = "tag_HistoricoVariacaoAtiva"
        Me.LabelHistoricoVariacaoAtiva.Text = "Historico Variação Ativa"
        Me.btnHistoricoVariacaoAtiva.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHistoricoVariacaoAtiva.Location = New System.Drawing.Point(365, 2)
        Me.btnHistoricoVariacaoAtiva.Name = "btnHistoricoVariacaoAtiva"
        Me.btnHistoricoVariacaoAtiva.Size = New System.Drawing.Size(25, 23)
        Me.btnHistoricoVariacaoAtiva.TabIndex = 1
        Me.btnHistoricoVariacaoAtiva.TabStop = False
        Me.btnHistoricoVariacaoAtiva.Tag = "tag_HistoricoVariacaoAtiva"
        Me.btnHistoricoVariacaoAtiva.Text = "..."
        Me.btnHistoricoVariacaoAtiva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHistoricoVariacaoAtiva.UseVisualStyleBackColor = True
        Me.lblHistoricoVariacaoAtiva.AutoSize = True
        Me.lblHistoricoVariacaoAtiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHistoricoVariacaoAtiva.Location = New System.Drawing.Point(392, 7)
        Me.lblHistoricoVariacaoAtiva.Name = "lblHistoricoVariacaoAtiva"
        Me.lblHistoricoVariacaoAtiva.Size = New System.Drawing.Size(170, 13)
        Me.lblHistoricoVariacaoAtiva.TabIndex = 125
        Me.lblHistoricoVariacaoAtiva.Text = "HISTÓRICO VARIACAO ATIVA"
        Me.Panel6.Controls.Add(Me.txt_Conta_CTB_Variacao_Rec)
        Me.Panel6.Controls.Add(Me.Label12)
        Me.Panel6.Controls.Add(Me.btn_Conta_CTB_Variacao_Rec)
        Me.Panel6.Controls.Add(Me.lbl_Conta_CTB_Variacao_Rec)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 145)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1260, 24)
        Me.Panel6.TabIndex = 6
        Me.Panel5.Controls.Add(Me.txt_Conta_CTB_Descontos_Rec)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Controls.Add(Me.btn_Conta_CTB_Descontos_Rec)
        Me.Panel5.Controls.Add(Me.lbl_Conta_CTB_Descontos_Rec)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 121)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1260, 24)
        Me.Panel5.TabIndex = 5
        Me.Panel4.Controls.Add(Me.txt_Conta_CTB_Juros_Rec)
        Me.Panel4.Controls.Add(Me.Label30)
        Me.Panel4.Controls.Add(Me.btn_Conta_CTB_Juros_Rec)
        Me.Panel4.Controls.Add(Me.lbl_Conta_CTB_Juros_Rec)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 97)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1260, 24)
        Me.Panel4.TabIndex = 4
        Me.Label60.BackColor = System.Drawing.SystemColors.Control
        Me.Label60.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(0, 77)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(1260, 20)
        Me.Label60.TabIndex = 3
        Me.Label60.Tag = ""
        Me.Label60.Text = " Configuração Contábil Recebimentos "
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label63.BackColor = System.Drawing.SystemColors.Control
        Me.Label63.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label63.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(0, 75)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(1260, 2)
        Me.Label63.TabIndex = 326
        Me.Label63.Tag = ""
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel3.Controls.Add(Me.txt_Cme_Imp_Ord_Compra)
        Me.Panel3.Controls.Add(Me.lbl_Cme_Imp_Ord_Compra)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.btn_Cme_Ord_Compra)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 48)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1260, 27)
        Me.Panel3.TabIndex = 2
        Me.Panel1.Controls.Add(Me.txt_CME_DUF)
        Me.Panel1.Controls.Add(Me.lbl_CME_DUF)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.btn_CME_DUF)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1260, 24)
        Me.Panel1.TabIndex = 1
        Me.Panel2.Controls.Add(Me.txt_CME_FUF)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.btn_CME_FUF)
        Me.Panel2.Controls.Add(Me.lbl_CME_FUF)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1260, 24)
        Me.Panel2.TabIndex = 0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1277, 766)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Filial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.Panel57.ResumeLayout(False)
        Me.Panel57.PerformLayout()
        CType(Me.img_Foto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_ConfiguracaoSigaV2.ResumeLayout(False)
        Me.gbx_ConfiguracaoSigaV2.ResumeLayout(False)
        Me.gbx_ConfiguracaoSigaV2.PerformLayout()
        Me.pnlConfiguracaoCidasc.ResumeLayout(False)
        Me.gbxConfiguracaoCidasc.ResumeLayout(False)
        Me.gbxConfiguracaoCidasc.PerformLayout()
        Me.Panel56.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel55.ResumeLayout(False)
        Me.PanelUrlIntegracaoZen.ResumeLayout(False)
        Me.PanelUrlIntegracaoZen.PerformLayout()
        Me.PanelCodigoFabricanteDfcp.ResumeLayout(False)
        Me.PanelCodigoFabricanteDfcp.PerformLayout()
        Me.Panel54.ResumeLayout(False)
        Me.Panel54.PerformLayout()
        Me.Panel53.ResumeLayout(False)
        Me.Panel53.PerformLayout()
        Me.Panel52.ResumeLayout(False)
        Me.Panel52.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        Me.Panel40.PerformLayout()
        Me.pnl_Habilitar_Personalizar_Menu.ResumeLayout(False)
        Me.pnl_Habilitar_Personalizar_Menu.PerformLayout()
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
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
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel60.ResumeLayout(False)
        Me.Panel60.PerformLayout()
        Me.Panel61.ResumeLayout(False)
        Me.Panel61.PerformLayout()
        Me.pnl_Historico_Multa_Pag.ResumeLayout(False)
        Me.pnl_Historico_Multa_Pag.PerformLayout()
        Me.pnl_Conta_CTB_Multa_Pag.ResumeLayout(False)
        Me.pnl_Conta_CTB_Multa_Pag.PerformLayout()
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
        Me.PanelHistoricoVariacaoPassiva.ResumeLayout(False)
        Me.PanelHistoricoVariacaoPassiva.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel59.ResumeLayout(False)
        Me.Panel59.PerformLayout()
        Me.Panel58.ResumeLayout(False)
        Me.Panel58.PerformLayout()
        Me.pnl_Historico_Multa_Rec.ResumeLayout(False)
        Me.pnl_Historico_Multa_Rec.PerformLayout()
        Me.pnl_Conta_CTB_Multa_Rec.ResumeLayout(False)
        Me.pnl_Conta_CTB_Multa_Rec.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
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
        Me.PanelHistoricoVariacaoAtiva.ResumeLayout(False)
        Me.PanelHistoricoVariacaoAtiva.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
