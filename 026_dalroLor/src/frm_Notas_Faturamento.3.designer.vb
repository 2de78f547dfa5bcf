Partial Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txt_VlFrete_NF As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Hora_Saida As System.Windows.Forms.TextBox
    Friend WithEvents txt_Especie As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtSaida As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents ed_NrProtocoloNFE As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents Pnl_Destino_Operacao As System.Windows.Forms.Panel
    Friend WithEvents lay_Produto As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents txt_NrOrdemCompra As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrOrdemCompra As System.Windows.Forms.Label
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents txt_NrOrdemCarregamento As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents txt_NrVolumes As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txt_CdOrdemServico As System.Windows.Forms.TextBox
    Friend WithEvents lab_CdOrdemServico As System.Windows.Forms.Label
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents txt_QtdeVolumes As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents txt_NrPeso_Liquido As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents txt_NrPeso_Bruto As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents ed_NrPeso_Destino As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents txt_VlFrete_FOB As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents txt_tomador_Frete As System.Windows.Forms.TextBox
    Friend WithEvents lbl_tomador_Frete As System.Windows.Forms.Label
    Friend WithEvents btn_tomador_Frete As System.Windows.Forms.Button
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents pnl_Desconto As System.Windows.Forms.Panel
    Friend WithEvents txt_VlDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents txt_VlOutras As System.Windows.Forms.TextBox
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents txt_VlSeguro As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents txt_VlCotacao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents txt_PrDesconto_Financeiro As System.Windows.Forms.TextBox
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents txt_Lacres As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Panel39 As System.Windows.Forms.Panel
    Friend WithEvents txt_Local_Embarque As System.Windows.Forms.TextBox
    Friend WithEvents lab_Local_Embarque As System.Windows.Forms.Label
    Friend WithEvents Panel40 As System.Windows.Forms.Panel
    Friend WithEvents txt_UF_Embarque As System.Windows.Forms.TextBox
    Friend WithEvents lab_UF_Embarque As System.Windows.Forms.Label
    Friend WithEvents lbl_UF_Embarque As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtObra As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents btnObra As System.Windows.Forms.Button
    Friend WithEvents lblObra As System.Windows.Forms.Label
    Friend WithEvents Panel41 As System.Windows.Forms.Panel
    Friend WithEvents txt_OBSSped As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btn_OBSSped As System.Windows.Forms.Button
    Friend WithEvents lbl_OBSSped As System.Windows.Forms.Label
    Friend WithEvents pnl_TabelaContabil As System.Windows.Forms.Panel
    Friend WithEvents txt_TabelaContabil As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_TabelaContabil As System.Windows.Forms.Button
    Friend WithEvents lbl_TabelaContabil As System.Windows.Forms.Label
    Friend WithEvents Panel42 As System.Windows.Forms.Panel
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_Mensagem_ICMS_TRR As System.Windows.Forms.Button
    Friend WithEvents btn_Regra_OBS As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtUltimaClassificacao As TextBox
    Friend WithEvents LabelUltimaClassificacao As Label
    Friend WithEvents pnlLocalRetirada As Panel
    Friend WithEvents txtLocalRetirada As TextBox
    Friend WithEvents btnLocalRetirada As Button
    Friend WithEvents lblLocalRetirada As Label
    Friend WithEvents Label58 As Label
    Friend WithEvents cmb_Nr_Destino_Operacao As ComboBox
    Friend WithEvents pnlDispensadoLicicacao As Panel
    Friend WithEvents cmbDispensadoLicicacao As ComboBox
    Friend WithEvents Label68 As Label
    Friend WithEvents cmbIntegradoEdoc As ComboBox
    Friend WithEvents pnl_Ind_Pres As Panel
    Friend WithEvents pnlIntermediadorPagamento As Panel
    Friend WithEvents pnlEntidadeIntermediador As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents pnl_Tabela_Preco As Panel
    Friend WithEvents Panel20 As Panel
    Friend WithEvents Panel_Moeda As Panel
    Friend WithEvents pnlIntermediarioServico As Panel
    Friend WithEvents Panel18 As Panel
    Friend WithEvents Panel61 As Panel
    Friend WithEvents Panel17 As Panel
    Friend WithEvents Panel16 As Panel
    Friend WithEvents pnlEnderecoEntrega As Panel
    Friend WithEvents Panel15 As Panel
    Friend WithEvents Panel14 As Panel
    Friend WithEvents Panel13 As Panel
    Friend WithEvents Panel12 As Panel
    Friend WithEvents Panel11 As Panel
    Friend WithEvents Panel10 As Panel
    Friend WithEvents Panel9 As Panel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.Label34.Tag = "tag_vloutras"
        Me.Label34.Text = "Outros Valores"
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(87, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(60, 13)
        Me.Label35.TabIndex = 73
        Me.Label35.Tag = "tag_vlfrete_nf"
        Me.Label35.Text = "Valor Frete"
        Me.txt_VlFrete_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_NF.Location = New System.Drawing.Point(167, 3)
        Me.txt_VlFrete_NF.Name = "txt_VlFrete_NF"
        Me.txt_VlFrete_NF.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_NF.TabIndex = 49
        Me.txt_VlFrete_NF.Tag = "tag_vlfrete_nf"
        Me.txt_VlFrete_NF.Text = "0,00"
        Me.txt_VlFrete_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(68, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(79, 13)
        Me.Label30.TabIndex = 79
        Me.Label30.Tag = "tag_vldesconto"
        Me.Label30.Text = "Valor Desconto"
        Me.txt_VlSeguro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlSeguro.Location = New System.Drawing.Point(167, 3)
        Me.txt_VlSeguro.Name = "txt_VlSeguro"
        Me.txt_VlSeguro.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlSeguro.TabIndex = 55
        Me.txt_VlSeguro.Tag = "tag_vlseguro"
        Me.txt_VlSeguro.Text = "0,00"
        Me.txt_VlSeguro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(88, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 13)
        Me.Label11.TabIndex = 81
        Me.Label11.Tag = "tag_dtsaida"
        Me.Label11.Text = "Data Saída"
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(64, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 80
        Me.Label12.Text = "Data Emissão"
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(88, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 13)
        Me.Label13.TabIndex = 82
        Me.Label13.Tag = "tag_hora_saida"
        Me.Label13.Text = "Hora Saída"
        Me.txt_Hora_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Hora_Saida.Location = New System.Drawing.Point(167, 3)
        Me.txt_Hora_Saida.Name = "txt_Hora_Saida"
        Me.txt_Hora_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Hora_Saida.TabIndex = 27
        Me.txt_Hora_Saida.Tag = "tag_hora_saida"
        Me.txt_Hora_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_Especie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Especie.Location = New System.Drawing.Point(167, 3)
        Me.txt_Especie.MaxLength = 20
        Me.txt_Especie.Name = "txt_Especie"
        Me.txt_Especie.Size = New System.Drawing.Size(132, 21)
        Me.txt_Especie.TabIndex = 40
        Me.txt_Especie.Tag = "tag_especie"
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(104, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 13)
        Me.Label14.TabIndex = 86
        Me.Label14.Tag = "tag_especie"
        Me.Label14.Text = "Espécie"
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(167, 3)
        Me.txt_Marca.MaxLength = 20
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(132, 21)
        Me.txt_Marca.TabIndex = 41
        Me.txt_Marca.Tag = "tag_marca"
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(111, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 13)
        Me.Label15.TabIndex = 88
        Me.Label15.Tag = "tag_marca"
        Me.Label15.Text = "Marca"
        Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao.Location = New System.Drawing.Point(167, 3)
        Me.txt_DtEmissao.Name = "txt_DtEmissao"
        Me.txt_DtEmissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao.TabIndex = 25
        Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_DtSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtSaida.Location = New System.Drawing.Point(167, 3)
        Me.txt_DtSaida.Name = "txt_DtSaida"
        Me.txt_DtSaida.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtSaida.TabIndex = 26
        Me.txt_DtSaida.Tag = "tag_dtsaida"
        Me.txt_DtSaida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(95, 7)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(52, 13)
        Me.Label36.TabIndex = 101
        Me.Label36.Text = "Protocolo"
        Me.ed_NrProtocoloNFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrProtocoloNFE.Location = New System.Drawing.Point(167, 3)
        Me.ed_NrProtocoloNFE.Name = "ed_NrProtocoloNFE"
        Me.ed_NrProtocoloNFE.Size = New System.Drawing.Size(614, 21)
        Me.ed_NrProtocoloNFE.TabIndex = 19
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 15)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.Panel42)
        Me.pnl_Principal.Controls.Add(Me.pnlLocalRetirada)
        Me.pnl_Principal.Controls.Add(Me.pnl_TabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.Panel41)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.Panel40)
        Me.pnl_Principal.Controls.Add(Me.Panel39)
        Me.pnl_Principal.Controls.Add(Me.Panel38)
        Me.pnl_Principal.Controls.Add(Me.Panel37)
        Me.pnl_Principal.Controls.Add(Me.Panel36)
        Me.pnl_Principal.Controls.Add(Me.Panel35)
        Me.pnl_Principal.Controls.Add(Me.Panel34)
        Me.pnl_Principal.Controls.Add(Me.pnl_Desconto)
        Me.pnl_Principal.Controls.Add(Me.Panel32)
        Me.pnl_Principal.Controls.Add(Me.Panel31)
        Me.pnl_Principal.Controls.Add(Me.Panel30)
        Me.pnl_Principal.Controls.Add(Me.Panel29)
        Me.pnl_Principal.Controls.Add(Me.Panel28)
        Me.pnl_Principal.Controls.Add(Me.Panel27)
        Me.pnl_Principal.Controls.Add(Me.Panel26)
        Me.pnl_Principal.Controls.Add(Me.Panel25)
        Me.pnl_Principal.Controls.Add(Me.Panel24)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel23)
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Pnl_Destino_Operacao)
        Me.pnl_Principal.Controls.Add(Me.pnlDispensadoLicicacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Ind_Pres)
        Me.pnl_Principal.Controls.Add(Me.pnlIntermediadorPagamento)
        Me.pnl_Principal.Controls.Add(Me.pnlEntidadeIntermediador)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tabela_Preco)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.Panel_Moeda)
        Me.pnl_Principal.Controls.Add(Me.pnlIntermediarioServico)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel61)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.pnlEnderecoEntrega)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.lay_Produto)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1370, 579)
        Me.pnl_Principal.TabIndex = 0
        Me.Panel4.Controls.Add(Me.txtUltimaClassificacao)
        Me.Panel4.Controls.Add(Me.LabelUltimaClassificacao)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 1564)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1353, 24)
        Me.Panel4.TabIndex = 90
        Me.Panel4.Tag = ""
        Me.Panel4.Visible = False
        Me.txtUltimaClassificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUltimaClassificacao.Location = New System.Drawing.Point(167, 3)
        Me.txtUltimaClassificacao.MaxLength = 2
        Me.txtUltimaClassificacao.Name = "txtUltimaClassificacao"
        Me.txtUltimaClassificacao.Size = New System.Drawing.Size(42, 21)
        Me.txtUltimaClassificacao.TabIndex = 60
        Me.txtUltimaClassificacao.Tag = ""
        Me.txtUltimaClassificacao.Visible = False
        Me.LabelUltimaClassificacao.AutoSize = True
        Me.LabelUltimaClassificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUltimaClassificacao.Location = New System.Drawing.Point(47, 7)
        Me.LabelUltimaClassificacao.Name = "LabelUltimaClassificacao"
        Me.LabelUltimaClassificacao.Size = New System.Drawing.Size(100, 13)
        Me.LabelUltimaClassificacao.TabIndex = 242
        Me.LabelUltimaClassificacao.Tag = ""
        Me.LabelUltimaClassificacao.Text = "Ultima Classificacao"
        Me.LabelUltimaClassificacao.Visible = False
        Me.Panel42.Controls.Add(Me.txt_OBS)
        Me.Panel42.Controls.Add(Me.Label2)
        Me.Panel42.Controls.Add(Me.btn_Mensagem_ICMS_TRR)
        Me.Panel42.Controls.Add(Me.btn_Regra_OBS)
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel42.Location = New System.Drawing.Point(0, 1486)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(1353, 78)
        Me.Panel42.TabIndex = 67
        Me.Panel42.Tag = "tag_obs"
        Me.btn_Mensagem_ICMS_TRR.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Mensagem_ICMS_TRR.Location = New System.Drawing.Point(868, 2)
        Me.btn_Mensagem_ICMS_TRR.Name = "btn_Mensagem_ICMS_TRR"
        Me.btn_Mensagem_ICMS_TRR.Size = New System.Drawing.Size(25, 23)
        Me.btn_Mensagem_ICMS_TRR.TabIndex = 66
        Me.btn_Mensagem_ICMS_TRR.TabStop = False
        Me.btn_Mensagem_ICMS_TRR.Tag = "tag_obs"
        Me.btn_Mensagem_ICMS_TRR.Text = "..."
        Me.btn_Mensagem_ICMS_TRR.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Mensagem_ICMS_TRR.UseVisualStyleBackColor = True
        Me.btn_Regra_OBS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_OBS.Location = New System.Drawing.Point(868, 26)
        Me.btn_Regra_OBS.Name = "btn_Regra_OBS"
        Me.btn_Regra_OBS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_OBS.TabIndex = 67
        Me.btn_Regra_OBS.TabStop = False
        Me.btn_Regra_OBS.Tag = "tag_obs"
        Me.btn_Regra_OBS.Text = "..."
        Me.btn_Regra_OBS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_OBS.UseVisualStyleBackColor = True
        Me.pnlLocalRetirada.Controls.Add(Me.txtLocalRetirada)
        Me.pnlLocalRetirada.Controls.Add(Me.btnLocalRetirada)
        Me.pnlLocalRetirada.Controls.Add(Me.lblLocalRetirada)
        Me.pnlLocalRetirada.Controls.Add(Me.Label58)
        Me.pnlLocalRetirada.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLocalRetirada.Location = New System.Drawing.Point(0, 1462)
        Me.pnlLocalRetirada.Name = "pnlLocalRetirada"
        Me.pnlLocalRetirada.Size = New System.Drawing.Size(1353, 24)
        Me.pnlLocalRetirada.TabIndex = 251
        Me.pnlLocalRetirada.Tag = "tag_Local_Retirada"
        Me.txtLocalRetirada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalRetirada.Location = New System.Drawing.Point(167, 3)
        Me.txtLocalRetirada.Name = "txtLocalRetirada"
        Me.txtLocalRetirada.Size = New System.Drawing.Size(60, 21)
        Me.txtLocalRetirada.TabIndex = 248
        Me.txtLocalRetirada.Tag = "tag_Local_Retirada"
        Me.txtLocalRetirada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.btnLocalRetirada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLocalRetirada.Location = New System.Drawing.Point(227, 2)
        Me.btnLocalRetirada.Name = "btnLocalRetirada"
        Me.btnLocalRetirada.Size = New System.Drawing.Size(25, 23)
        Me.btnLocalRetirada.TabIndex = 249
        Me.btnLocalRetirada.TabStop = False
        Me.btnLocalRetirada.Tag = "tag_Local_Retirada"
        Me.btnLocalRetirada.Text = "..."
        Me.btnLocalRetirada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLocalRetirada.UseVisualStyleBackColor = True
        Me.lblLocalRetirada.AutoSize = True
        Me.lblLocalRetirada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocalRetirada.Location = New System.Drawing.Point(256, 6)
        Me.lblLocalRetirada.Name = "lblLocalRetirada"
        Me.lblLocalRetirada.Size = New System.Drawing.Size(120, 13)
        Me.lblLocalRetirada.TabIndex = 250
        Me.lblLocalRetirada.Tag = "tag_Local_Retirada"
        Me.lblLocalRetirada.Text = "LOCAL DE RETIRADA"
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(57, 7)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(90, 13)
        Me.Label58.TabIndex = 86
        Me.Label58.Tag = "tag_Local_Retirada"
        Me.Label58.Text = "Local de Retirada"
        Me.pnl_TabelaContabil.Controls.Add(Me.txt_TabelaContabil)
        Me.pnl_TabelaContabil.Controls.Add(Me.Label4)
        Me.pnl_TabelaContabil.Controls.Add(Me.btn_TabelaContabil)
        Me.pnl_TabelaContabil.Controls.Add(Me.lbl_TabelaContabil)
        Me.pnl_TabelaContabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_TabelaContabil.Location = New System.Drawing.Point(0, 1438)
        Me.pnl_TabelaContabil.Name = "pnl_TabelaContabil"
        Me.pnl_TabelaContabil.Size = New System.Drawing.Size(1353, 24)
        Me.pnl_TabelaContabil.TabIndex = 70
        Me.pnl_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.txt_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TabelaContabil.Location = New System.Drawing.Point(167, 3)
        Me.txt_TabelaContabil.MaxLength = 7
        Me.txt_TabelaContabil.Name = "txt_TabelaContabil"
        Me.txt_TabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_TabelaContabil.TabIndex = 62
        Me.txt_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.txt_TabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(66, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 250
        Me.Label4.Tag = "tag_tabelaContabil"
        Me.Label4.Text = "Tabela Contábil"
        Me.btn_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaContabil.Location = New System.Drawing.Point(227, 2)
        Me.btn_TabelaContabil.Name = "btn_TabelaContabil"
        Me.btn_TabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaContabil.TabIndex = 63
        Me.btn_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.btn_TabelaContabil.Text = "..."
        Me.btn_TabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaContabil.UseVisualStyleBackColor = True
        Me.lbl_TabelaContabil.AutoSize = True
        Me.lbl_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TabelaContabil.Location = New System.Drawing.Point(255, 7)
        Me.lbl_TabelaContabil.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lbl_TabelaContabil.Name = "lbl_TabelaContabil"
        Me.lbl_TabelaContabil.Size = New System.Drawing.Size(550, 13)
        Me.lbl_TabelaContabil.TabIndex = 64
        Me.lbl_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.lbl_TabelaContabil.Text = "TABELACONTABIL"
        Me.Panel41.Controls.Add(Me.txt_OBSSped)
        Me.Panel41.Controls.Add(Me.Label9)
        Me.Panel41.Controls.Add(Me.btn_OBSSped)
        Me.Panel41.Controls.Add(Me.lbl_OBSSped)
        Me.Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel41.Location = New System.Drawing.Point(0, 1414)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(1353, 24)
        Me.Panel41.TabIndex = 65
        Me.Panel41.Tag = "tag_obssped"
        Me.txt_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSSped.Location = New System.Drawing.Point(167, 3)
        Me.txt_OBSSped.MaxLength = 7
        Me.txt_OBSSped.Name = "txt_OBSSped"
        Me.txt_OBSSped.Size = New System.Drawing.Size(60, 21)
        Me.txt_OBSSped.TabIndex = 62
        Me.txt_OBSSped.Tag = "tag_obssped"
        Me.txt_OBSSped.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(82, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 13)
        Me.Label9.TabIndex = 250
        Me.Label9.Tag = "tag_obssped"
        Me.Label9.Text = "Observação"
        Me.btn_OBSSped.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OBSSped.Location = New System.Drawing.Point(227, 2)
        Me.btn_OBSSped.Name = "btn_OBSSped"
        Me.btn_OBSSped.Size = New System.Drawing.Size(25, 23)
        Me.btn_OBSSped.TabIndex = 63
        Me.btn_OBSSped.Tag = "tag_obssped"
        Me.btn_OBSSped.Text = "..."
        Me.btn_OBSSped.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_OBSSped.UseVisualStyleBackColor = True
        Me.lbl_OBSSped.AutoSize = True
        Me.lbl_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OBSSped.Location = New System.Drawing.Point(255, 7)
        Me.lbl_OBSSped.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lbl_OBSSped.Name = "lbl_OBSSped"
        Me.lbl_OBSSped.Size = New System.Drawing.Size(550, 13)
        Me.lbl_OBSSped.TabIndex = 64
        Me.lbl_OBSSped.Tag = ""
        Me.lbl_OBSSped.Text = "OBSERVACAO"
        Me.Panel5.Controls.Add(Me.txtObra)
        Me.Panel5.Controls.Add(Me.Label55)
        Me.Panel5.Controls.Add(Me.btnObra)
        Me.Panel5.Controls.Add(Me.lblObra)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 1390)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1353, 24)
        Me.Panel5.TabIndex = 92
        Me.Panel5.Tag = "tag_obra"
        Me.txtObra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObra.Location = New System.Drawing.Point(167, 3)
        Me.txtObra.MaxLength = 7
        Me.txtObra.Name = "txtObra"
        Me.txtObra.Size = New System.Drawing.Size(60, 21)
        Me.txtObra.TabIndex = 62
        Me.txtObra.Tag = "tag_obra"
        Me.txtObra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(116, 7)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(31, 13)
        Me.Label55.TabIndex = 250
        Me.Label55.Tag = "tag_obra"
        Me.Label55.Text = "Obra"
        Me.btnObra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnObra.Location = New System.Drawing.Point(227, 2)
        Me.btnObra.Name = "btnObra"
        Me.btnObra.Size = New System.Drawing.Size(25, 23)
        Me.btnObra.TabIndex = 63
        Me.btnObra.Tag = "tag_obra"
        Me.btnObra.Text = "..."
        Me.btnObra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnObra.UseVisualStyleBackColor = True
        Me.lblObra.AutoSize = True
        Me.lblObra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObra.Location = New System.Drawing.Point(255, 7)
        Me.lblObra.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lblObra.Name = "lblObra"
        Me.lblObra.Size = New System.Drawing.Size(550, 13)
        Me.lblObra.TabIndex = 64
        Me.lblObra.Tag = "tag_obra"
        Me.lblObra.Text = "TABELACONTABIL"
        Me.Panel40.Controls.Add(Me.txt_UF_Embarque)
        Me.Panel40.Controls.Add(Me.lab_UF_Embarque)
        Me.Panel40.Controls.Add(Me.lbl_UF_Embarque)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(0, 1366)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(1353, 24)
        Me.Panel40.TabIndex = 63
        Me.Panel40.Tag = "tag_uf_embarque"
        Me.txt_UF_Embarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF_Embarque.Location = New System.Drawing.Point(167, 3)
        Me.txt_UF_Embarque.MaxLength = 2
        Me.txt_UF_Embarque.Name = "txt_UF_Embarque"
        Me.txt_UF_Embarque.Size = New System.Drawing.Size(42, 21)
        Me.txt_UF_Embarque.TabIndex = 60
        Me.txt_UF_Embarque.Tag = "tag_uf_embarque"
        Me.lab_UF_Embarque.AutoSize = True
        Me.lab_UF_Embarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_UF_Embarque.Location = New System.Drawing.Point(18, 7)
        Me.lab_UF_Embarque.Name = "lab_UF_Embarque"
        Me.lab_UF_Embarque.Size = New System.Drawing.Size(129, 13)
        Me.lab_UF_Embarque.TabIndex = 242
        Me.lab_UF_Embarque.Tag = "tag_uf_embarque"
        Me.lab_UF_Embarque.Text = "UF Embarque Exportação"
        Me.lbl_UF_Embarque.AutoSize = True
        Me.lbl_UF_Embarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF_Embarque.Location = New System.Drawing.Point(211, 7)
        Me.lbl_UF_Embarque.Name = "lbl_UF_Embarque"
        Me.lbl_UF_Embarque.Size = New System.Drawing.Size(51, 13)
        Me.lbl_UF_Embarque.TabIndex = 61
        Me.lbl_UF_Embarque.Text = "ESTADO"
        Me.lbl_UF_Embarque.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel39.Controls.Add(Me.txt_Local_Embarque)
        Me.Panel39.Controls.Add(Me.lab_Local_Embarque)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel39.Location = New System.Drawing.Point(0, 1342)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(1353, 24)
        Me.Panel39.TabIndex = 61
        Me.Panel39.Tag = "tag_local_embarque"
        Me.txt_Local_Embarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Local_Embarque.Location = New System.Drawing.Point(167, 3)
        Me.txt_Local_Embarque.MaxLength = 60
        Me.txt_Local_Embarque.Name = "txt_Local_Embarque"
        Me.txt_Local_Embarque.Size = New System.Drawing.Size(434, 21)
        Me.txt_Local_Embarque.TabIndex = 59
        Me.txt_Local_Embarque.Tag = "tag_local_embarque"
        Me.lab_Local_Embarque.AutoSize = True
        Me.lab_Local_Embarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Local_Embarque.Location = New System.Drawing.Point(7, 7)
        Me.lab_Local_Embarque.Name = "lab_Local_Embarque"
        Me.lab_Local_Embarque.Size = New System.Drawing.Size(140, 13)
        Me.lab_Local_Embarque.TabIndex = 241
        Me.lab_Local_Embarque.Tag = "tag_local_embarque"
        Me.lab_Local_Embarque.Text = "Local Embarque Exportação"
        Me.Panel38.Controls.Add(Me.txt_Lacres)
        Me.Panel38.Controls.Add(Me.Label21)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel38.Location = New System.Drawing.Point(0, 1318)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(1353, 24)
        Me.Panel38.TabIndex = 59
        Me.Panel38.Tag = "tag_lacres"
        Me.txt_Lacres.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lacres.Location = New System.Drawing.Point(167, 3)
        Me.txt_Lacres.MaxLength = 60
        Me.txt_Lacres.Name = "txt_Lacres"
        Me.txt_Lacres.Size = New System.Drawing.Size(700, 21)
        Me.txt_Lacres.TabIndex = 58
        Me.txt_Lacres.Tag = "tag_lacres"
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(49, 7)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(98, 13)
        Me.Label21.TabIndex = 186
        Me.Label21.Tag = "tag_lacres"
        Me.Label21.Text = "Número dos Lacres"
        Me.Panel37.Controls.Add(Me.txt_PrDesconto_Financeiro)
        Me.Panel37.Controls.Add(Me.Label126)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(0, 1294)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(1353, 24)
        Me.Panel37.TabIndex = 57
        Me.Panel37.Tag = "tag_PrDesconto_Financeiro"
        Me.txt_PrDesconto_Financeiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto_Financeiro.Location = New System.Drawing.Point(167, 3)
        Me.txt_PrDesconto_Financeiro.Name = "txt_PrDesconto_Financeiro"
        Me.txt_PrDesconto_Financeiro.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrDesconto_Financeiro.TabIndex = 57
        Me.txt_PrDesconto_Financeiro.Tag = "tag_PrDesconto_Financeiro"
        Me.txt_PrDesconto_Financeiro.Text = "0,00"
        Me.txt_PrDesconto_Financeiro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label126.AutoSize = True
        Me.Label126.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label126.Location = New System.Drawing.Point(13, 7)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(134, 13)
        Me.Label126.TabIndex = 261
        Me.Label126.Tag = "tag_PrDesconto_Financeiro"
        Me.Label126.Text = "% Desconto Financeiro NF"
        Me.Panel36.Controls.Add(Me.txt_VlCotacao)
        Me.Panel36.Controls.Add(Me.Label5)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(0, 1270)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(1353, 24)
        Me.Panel36.TabIndex = 55
        Me.Panel36.Tag = "tag_vlcotacao"
        Me.txt_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCotacao.Location = New System.Drawing.Point(167, 3)
        Me.txt_VlCotacao.Name = "txt_VlCotacao"
        Me.txt_VlCotacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCotacao.TabIndex = 56
        Me.txt_VlCotacao.Tag = "tag_vlcotacao"
        Me.txt_VlCotacao.Text = "0,00"
        Me.txt_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(65, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 237
        Me.Label5.Tag = "tag_vlcotacao"
        Me.Label5.Text = "Cotação Moeda"
        Me.Panel35.Controls.Add(Me.txt_VlSeguro)
        Me.Panel35.Controls.Add(Me.Label33)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel35.Location = New System.Drawing.Point(0, 1246)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(1353, 24)
        Me.Panel35.TabIndex = 53
        Me.Panel35.Tag = "tag_vlseguro"
        Me.Panel34.Controls.Add(Me.txt_VlOutras)
        Me.Panel34.Controls.Add(Me.Label34)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(0, 1222)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(1353, 24)
        Me.Panel34.TabIndex = 51
        Me.Panel34.Tag = "tag_vloutras"
        Me.pnl_Desconto.Controls.Add(Me.txt_VlDesconto)
        Me.pnl_Desconto.Controls.Add(Me.Label30)
        Me.pnl_Desconto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Desconto.Location = New System.Drawing.Point(0, 1198)
        Me.pnl_Desconto.Name = "pnl_Desconto"
        Me.pnl_Desconto.Size = New System.Drawing.Size(1353, 24)
        Me.pnl_Desconto.TabIndex = 49
        Me.pnl_Desconto.Tag = "tag_vldesconto"
        Me.Panel32.Controls.Add(Me.txt_tomador_Frete)
        Me.Panel32.Controls.Add(Me.lbl_tomador_Frete)
        Me.Panel32.Controls.Add(Me.btn_tomador_Frete)
        Me.Panel32.Controls.Add(Me.Label48)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(0, 1174)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(1353, 24)
        Me.Panel32.TabIndex = 47
        Me.Panel32.Tag = "tag_fomador_Frete"
        Me.txt_tomador_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_tomador_Frete.Location = New System.Drawing.Point(167, 3)
        Me.txt_tomador_Frete.Name = "txt_tomador_Frete"
        Me.txt_tomador_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_tomador_Frete.TabIndex = 51
        Me.txt_tomador_Frete.Tag = "tag_fomador_Frete"
        Me.txt_tomador_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lbl_tomador_Frete.AutoSize = True
        Me.lbl_tomador_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_tomador_Frete.Location = New System.Drawing.Point(255, 6)
        Me.lbl_tomador_Frete.Name = "lbl_tomador_Frete"
        Me.lbl_tomador_Frete.Size = New System.Drawing.Size(100, 13)
        Me.lbl_tomador_Frete.TabIndex = 265
        Me.lbl_tomador_Frete.Text = "TOMADOR FRETE"
        Me.btn_tomador_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_tomador_Frete.Location = New System.Drawing.Point(227, 2)
        Me.btn_tomador_Frete.Name = "btn_tomador_Frete"
        Me.btn_tomador_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_tomador_Frete.TabIndex = 52
        Me.btn_tomador_Frete.TabStop = False
        Me.btn_tomador_Frete.Tag = "tag_fomador_Frete"
        Me.btn_tomador_Frete.Text = "..."
        Me.btn_tomador_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_tomador_Frete.UseVisualStyleBackColor = True
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(69, 7)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(78, 13)
        Me.Label48.TabIndex = 264
        Me.Label48.Tag = "tag_fomador_Frete"
        Me.Label48.Text = "Tomador Frete"
        Me.Panel31.Controls.Add(Me.txt_VlFrete_FOB)
        Me.Panel31.Controls.Add(Me.Label49)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(0, 1150)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(1353, 24)
        Me.Panel31.TabIndex = 45
        Me.Panel31.Tag = "tag_vlfrete_fob"
        Me.txt_VlFrete_FOB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_FOB.Location = New System.Drawing.Point(167, 3)
        Me.txt_VlFrete_FOB.Name = "txt_VlFrete_FOB"
        Me.txt_VlFrete_FOB.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_FOB.TabIndex = 50
        Me.txt_VlFrete_FOB.Tag = "tag_vlfrete_fob"
        Me.txt_VlFrete_FOB.Text = "0,00"
        Me.txt_VlFrete_FOB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(64, 7)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(83, 13)
        Me.Label49.TabIndex = 184
        Me.Label49.Tag = "tag_vlfrete_fob"
        Me.Label49.Text = "Valor Frete FOB"
        Me.Panel30.Controls.Add(Me.txt_VlFrete_NF)
        Me.Panel30.Controls.Add(Me.Label35)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 1126)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(1353, 24)
        Me.Panel30.TabIndex = 43
        Me.Panel30.Tag = "tag_vlfrete_nf"
        Me.Panel29.Controls.Add(Me.ed_NrPeso_Destino)
        Me.Panel29.Controls.Add(Me.Label46)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 1102)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(1353, 24)
        Me.Panel29.TabIndex = 41
        Me.Panel29.Tag = "tag_NrPeso_Destino"
        Me.ed_NrPeso_Destino.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrPeso_Destino.Location = New System.Drawing.Point(167, 3)
        Me.ed_NrPeso_Destino.Name = "ed_NrPeso_Destino"
        Me.ed_NrPeso_Destino.Size = New System.Drawing.Size(86, 21)
        Me.ed_NrPeso_Destino.TabIndex = 48
        Me.ed_NrPeso_Destino.Tag = "tag_NrPeso_Destino"
        Me.ed_NrPeso_Destino.Text = "0,00"
        Me.ed_NrPeso_Destino.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(63, 7)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(84, 13)
        Me.Label46.TabIndex = 194
        Me.Label46.Tag = "tag_NrPeso_Destino"
        Me.Label46.Text = "Peso no Destino"
        Me.Panel28.Controls.Add(Me.txt_NrPeso_Bruto)
        Me.Panel28.Controls.Add(Me.Label41)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 1078)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(1353, 24)
        Me.Panel28.TabIndex = 39
        Me.Panel28.Tag = "tag_nrpeso_bruto"
        Me.txt_NrPeso_Bruto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Bruto.Location = New System.Drawing.Point(167, 3)
        Me.txt_NrPeso_Bruto.Name = "txt_NrPeso_Bruto"
        Me.txt_NrPeso_Bruto.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Bruto.TabIndex = 47
        Me.txt_NrPeso_Bruto.Tag = "tag_nrpeso_bruto"
        Me.txt_NrPeso_Bruto.Text = "0,00"
        Me.txt_NrPeso_Bruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(88, 7)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(59, 13)
        Me.Label41.TabIndex = 126
        Me.Label41.Tag = "tag_nrpeso_bruto"
        Me.Label41.Text = "Peso Bruto"
        Me.Panel27.Controls.Add(Me.txt_NrPeso_Liquido)
        Me.Panel27.Controls.Add(Me.Label40)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 1054)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(1353, 24)
        Me.Panel27.TabIndex = 37
        Me.Panel27.Tag = "tag_nrpeso_liquido"
        Me.txt_NrPeso_Liquido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Liquido.Location = New System.Drawing.Point(167, 3)
        Me.txt_NrPeso_Liquido.Name = "txt_NrPeso_Liquido"
        Me.txt_NrPeso_Liquido.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Liquido.TabIndex = 46
        Me.txt_NrPeso_Liquido.Tag = "tag_nrpeso_liquido"
        Me.txt_NrPeso_Liquido.Text = "0,00"
        Me.txt_NrPeso_Liquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(81, 7)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(66, 13)
        Me.Label40.TabIndex = 127
        Me.Label40.Tag = "tag_nrpeso_liquido"
        Me.Label40.Text = "Peso Líquido"
        Me.Panel26.Controls.Add(Me.txt_QtdeVolumes)
        Me.Panel26.Controls.Add(Me.Label42)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 1030)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1353, 24)
        Me.Panel26.TabIndex = 35
        Me.Panel26.Tag = "tag_qtdevolumes"
        Me.txt_QtdeVolumes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_QtdeVolumes.Location = New System.Drawing.Point(167, 3)
        Me.txt_QtdeVolumes.Name = "txt_QtdeVolumes"
        Me.txt_QtdeVolumes.Size = New System.Drawing.Size(86, 21)
        Me.txt_QtdeVolumes.TabIndex = 45
        Me.txt_QtdeVolumes.Tag = "tag_qtdevolumes"
        Me.txt_QtdeVolumes.Text = "0,00"
        Me.txt_QtdeVolumes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(70, 7)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(77, 13)
        Me.Label42.TabIndex = 125
        Me.Label42.Tag = "tag_qtdevolumes"
        Me.Label42.Text = "Qtde. Volumes"
        Me.Panel25.Controls.Add(Me.txt_NrOrdemCarregamento)
        Me.Panel25.Controls.Add(Me.Label47)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 1006)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(1353, 24)
        Me.Panel25.TabIndex = 33
        Me.Panel25.Tag = "tag_nrordem_carregamento"
        Me.txt_NrOrdemCarregamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrOrdemCarregamento.Location = New System.Drawing.Point(167, 3)
        Me.txt_NrOrdemCarregamento.MaxLength = 100
        Me.txt_NrOrdemCarregamento.Name = "txt_NrOrdemCarregamento"
        Me.txt_NrOrdemCarregamento.Size = New System.Drawing.Size(353, 21)
        Me.txt_NrOrdemCarregamento.TabIndex = 44
        Me.txt_NrOrdemCarregamento.Tag = "tag_nrordem_carregamento"
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(18, 7)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(129, 13)
        Me.Label47.TabIndex = 259
        Me.Label47.Tag = "tag_nrordem_carregamento"
        Me.Label47.Text = "Nr. Ordem Carregamento"
        Me.Panel24.Controls.Add(Me.txt_NrVolumes)
        Me.Panel24.Controls.Add(Me.Label8)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 982)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(1353, 24)
        Me.Panel24.TabIndex = 31
        Me.Panel24.Tag = "tag_nrVolumes"
        Me.txt_NrVolumes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrVolumes.Location = New System.Drawing.Point(167, 3)
        Me.txt_NrVolumes.MaxLength = 60
        Me.txt_NrVolumes.Name = "txt_NrVolumes"
        Me.txt_NrVolumes.Size = New System.Drawing.Size(353, 21)
        Me.txt_NrVolumes.TabIndex = 43
        Me.txt_NrVolumes.Tag = "tag_nrVolumes"
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(44, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(103, 13)
        Me.Label8.TabIndex = 247
        Me.Label8.Tag = "tag_nrVolumes"
        Me.Label8.Text = "Numeração Volumes"
        Me.Panel6.Controls.Add(Me.txt_CdOrdemServico)
        Me.Panel6.Controls.Add(Me.lab_CdOrdemServico)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 958)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1353, 24)
        Me.Panel6.TabIndex = 189
        Me.Panel6.Tag = "tag_nrordem_compra"
        Me.txt_CdOrdemServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CdOrdemServico.Location = New System.Drawing.Point(167, 3)
        Me.txt_CdOrdemServico.MaxLength = 100
        Me.txt_CdOrdemServico.Name = "txt_CdOrdemServico"
        Me.txt_CdOrdemServico.Size = New System.Drawing.Size(353, 21)
        Me.txt_CdOrdemServico.TabIndex = 42
        Me.txt_CdOrdemServico.Tag = ""
        Me.lab_CdOrdemServico.AutoSize = True
        Me.lab_CdOrdemServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CdOrdemServico.Location = New System.Drawing.Point(35, 7)
        Me.lab_CdOrdemServico.Name = "lab_CdOrdemServico"
        Me.lab_CdOrdemServico.Size = New System.Drawing.Size(110, 13)
        Me.lab_CdOrdemServico.TabIndex = 188
        Me.lab_CdOrdemServico.Tag = "tag_nrordem_Servico"
        Me.lab_CdOrdemServico.Text = "Nr. Ordem de Serviço"
        Me.Panel23.Controls.Add(Me.txt_NrOrdemCompra)
        Me.Panel23.Controls.Add(Me.lab_NrOrdemCompra)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 934)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1353, 24)
        Me.Panel23.TabIndex = 29
        Me.Panel23.Tag = "tag_nrordem_compra"
        Me.txt_NrOrdemCompra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrOrdemCompra.Location = New System.Drawing.Point(167, 3)
        Me.txt_NrOrdemCompra.MaxLength = 100
        Me.txt_NrOrdemCompra.Name = "txt_NrOrdemCompra"
        Me.txt_NrOrdemCompra.Size = New System.Drawing.Size(353, 21)
        Me.txt_NrOrdemCompra.TabIndex = 42
        Me.txt_NrOrdemCompra.Tag = "tag_nrordem_compra"
        Me.lab_NrOrdemCompra.AutoSize = True
        Me.lab_NrOrdemCompra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrOrdemCompra.Location = New System.Drawing.Point(35, 7)
        Me.lab_NrOrdemCompra.Name = "lab_NrOrdemCompra"
        Me.lab_NrOrdemCompra.Size = New System.Drawing.Size(112, 13)
        Me.lab_NrOrdemCompra.TabIndex = 188
        Me.lab_NrOrdemCompra.Tag = "tag_nrordem_compra"
        Me.lab_NrOrdemCompra.Text = "Nr. Ordem de Compra"
        Me.Panel22.Controls.Add(Me.txt_Marca)
        Me.Panel22.Controls.Add(Me.Label15)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 910)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1353, 24)
        Me.Panel22.TabIndex = 27
        Me.Panel22.Tag = "tag_marca"
        Me.Panel21.Controls.Add(Me.txt_Especie)
        Me.Panel21.Controls.Add(Me.Label14)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 886)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1353, 24)
        Me.Panel21.TabIndex = 25
        Me.Panel21.Tag = "tag_especie"
        Me.Panel2.Controls.Add(Me.cmbIntegradoEdoc)
        Me.Panel2.Controls.Add(Me.Label52)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 862)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1353, 24)
        Me.Panel2.TabIndex = 72
        Me.Panel2.Tag = "tag_especie"
        Me.cmbIntegradoEdoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntegradoEdoc.Enabled = False
        Me.cmbIntegradoEdoc.FormattingEnabled = True
        Me.cmbIntegradoEdoc.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIntegradoEdoc.Location = New System.Drawing.Point(167, 3)
        Me.cmbIntegradoEdoc.Name = "cmbIntegradoEdoc"
        Me.cmbIntegradoEdoc.Size = New System.Drawing.Size(85, 21)
        Me.cmbIntegradoEdoc.TabIndex = 87
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(66, 7)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(81, 13)
        Me.Label52.TabIndex = 86
        Me.Label52.Tag = "tag_Destino_Operacao"
        Me.Label52.Text = "Integrado Edoc"
        Me.Pnl_Destino_Operacao.Controls.Add(Me.cmb_Nr_Destino_Operacao)
        Me.Pnl_Destino_Operacao.Controls.Add(Me.Label3)
        Me.Pnl_Destino_Operacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pnl_Destino_Operacao.Location = New System.Drawing.Point(0, 838)
        Me.Pnl_Destino_Operacao.Name = "Pnl_Destino_Operacao"
        Me.Pnl_Destino_Operacao.Size = New System.Drawing.Size(1353, 24)
        Me.Pnl_Destino_Operacao.TabIndex = 69
        Me.Pnl_Destino_Operacao.Tag = "tag_especie"
        Me.cmb_Nr_Destino_Operacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nr_Destino_Operacao.Enabled = False
        Me.cmb_Nr_Destino_Operacao.FormattingEnabled = True
        Me.cmb_Nr_Destino_Operacao.Items.AddRange(New Object() {"0 - Não Configurado", "1 - Operação Interna", "2 - Operação Interestadual", "3 - Operação com Exterior"})
        Me.cmb_Nr_Destino_Operacao.Location = New System.Drawing.Point(167, 3)
        Me.cmb_Nr_Destino_Operacao.Name = "cmb_Nr_Destino_Operacao"
        Me.cmb_Nr_Destino_Operacao.Size = New System.Drawing.Size(269, 21)
        Me.cmb_Nr_Destino_Operacao.TabIndex = 87
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(39, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 13)
        Me.Label3.TabIndex = 86
        Me.Label3.Tag = "tag_Destino_Operacao"
        Me.Label3.Text = "Destino da Operação"
        Me.pnlDispensadoLicicacao.Controls.Add(Me.cmbDispensadoLicicacao)
        Me.pnlDispensadoLicicacao.Controls.Add(Me.Label68)
        Me.pnlDispensadoLicicacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDispensadoLicicacao.Location = New System.Drawing.Point(0, 814)
        Me.pnlDispensadoLicicacao.Name = "pnlDispensadoLicicacao"
        Me.pnlDispensadoLicicacao.Size = New System.Drawing.Size(1353, 24)
        Me.pnlDispensadoLicicacao.TabIndex = 253
        Me.pnlDispensadoLicicacao.Tag = ""
        Me.cmbDispensadoLicicacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDispensadoLicicacao.FormattingEnabled = True
        Me.cmbDispensadoLicicacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbDispensadoLicicacao.Location = New System.Drawing.Point(167, 3)
    End Sub
End Class
