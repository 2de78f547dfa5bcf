Partial Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Label8.Size = New System.Drawing.Size(103, 13)
        Label8.TabIndex = 249
        Label8.Tag = "tag_nrVolumes"
        Label8.Text = "Numeração Volumes"
        Panel25.Controls.Add(txt_NrOrdemCompra)
        Panel25.Controls.Add(Label5)
        Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Panel25.Location = New System.Drawing.Point(0, 958)
        Panel25.Name = "Panel25"
        Panel25.Size = New System.Drawing.Size(1427, 24)
        Panel25.TabIndex = 26
        Panel25.Tag = "tag_nrordem_compra"
        txt_NrOrdemCompra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_NrOrdemCompra.Location = New System.Drawing.Point(165, 3)
        txt_NrOrdemCompra.MaxLength = 100
        txt_NrOrdemCompra.Name = "txt_NrOrdemCompra"
        txt_NrOrdemCompra.Size = New System.Drawing.Size(270, 21)
        txt_NrOrdemCompra.TabIndex = 41
        txt_NrOrdemCompra.Tag = "tag_nrordem_compra"
        Label5.AutoSize = True
        Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label5.Location = New System.Drawing.Point(34, 6)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(112, 13)
        Label5.TabIndex = 259
        Label5.Tag = "tag_nrordem_compra"
        Label5.Text = "Nr. Ordem de Compra"
        Panel24.Controls.Add(txt_Marca)
        Panel24.Controls.Add(Label15)
        Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Panel24.Location = New System.Drawing.Point(0, 934)
        Panel24.Name = "Panel24"
        Panel24.Size = New System.Drawing.Size(1427, 24)
        Panel24.TabIndex = 25
        Panel24.Tag = "tag_marca"
        Panel23.Controls.Add(txt_Especie)
        Panel23.Controls.Add(Label14)
        Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Panel23.Location = New System.Drawing.Point(0, 910)
        Panel23.Name = "Panel23"
        Panel23.Size = New System.Drawing.Size(1427, 24)
        Panel23.TabIndex = 24
        Panel23.Tag = "tag_especie"
        Panel45.Controls.Add(cmbEnviadoEdoc)
        Panel45.Controls.Add(Label12)
        Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Panel45.Location = New System.Drawing.Point(0, 886)
        Panel45.Name = "Panel45"
        Panel45.Size = New System.Drawing.Size(1427, 24)
        Panel45.TabIndex = 73
        Panel45.Tag = "tag_especie"
        cmbEnviadoEdoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbEnviadoEdoc.Enabled = False
        cmbEnviadoEdoc.FormattingEnabled = True
        cmbEnviadoEdoc.Items.AddRange(New Object() {"Não", "Sim"})
        cmbEnviadoEdoc.Location = New System.Drawing.Point(165, 2)
        cmbEnviadoEdoc.Name = "cmbEnviadoEdoc"
        cmbEnviadoEdoc.Size = New System.Drawing.Size(86, 21)
        cmbEnviadoEdoc.TabIndex = 87
        Label12.AutoSize = True
        Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label12.Location = New System.Drawing.Point(59, 6)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(86, 13)
        Label12.TabIndex = 86
        Label12.Tag = "tag_Destino_Operacao"
        Label12.Text = "Integrado e-Doc"
        Panel46.Controls.Add(cmbFinalidadeConsumo)
        Panel46.Controls.Add(Label17)
        Panel46.Dock = System.Windows.Forms.DockStyle.Top
        Panel46.Location = New System.Drawing.Point(0, 862)
        Panel46.Name = "Panel46"
        Panel46.Size = New System.Drawing.Size(1427, 24)
        Panel46.TabIndex = 74
        Panel46.Tag = "tag_especie"
        cmbFinalidadeConsumo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbFinalidadeConsumo.Enabled = False
        cmbFinalidadeConsumo.FormattingEnabled = True
        cmbFinalidadeConsumo.Items.AddRange(New Object() {"0 - Nenhum", "1 - Limpeza e Manutenção", "2 - Análises Laboratoriais", "3 - Outros", "5 - Tratamento de Afluentes e Efluentes"})
        cmbFinalidadeConsumo.Location = New System.Drawing.Point(165, 2)
        cmbFinalidadeConsumo.Name = "cmbFinalidadeConsumo"
        cmbFinalidadeConsumo.Size = New System.Drawing.Size(269, 21)
        cmbFinalidadeConsumo.TabIndex = 87
        Label17.AutoSize = True
        Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label17.Location = New System.Drawing.Point(29, 6)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(117, 13)
        Label17.TabIndex = 86
        Label17.Tag = "tagFinalidadeDeConsumo"
        Label17.Text = "Finalidade do Consumo"
        Pnl_Destino_Operacao.Controls.Add(cmb_Nr_Destino_Operacao)
        Pnl_Destino_Operacao.Controls.Add(Label3)
        Pnl_Destino_Operacao.Dock = System.Windows.Forms.DockStyle.Top
        Pnl_Destino_Operacao.Location = New System.Drawing.Point(0, 838)
        Pnl_Destino_Operacao.Name = "Pnl_Destino_Operacao"
        Pnl_Destino_Operacao.Size = New System.Drawing.Size(1427, 24)
        Pnl_Destino_Operacao.TabIndex = 70
        Pnl_Destino_Operacao.Tag = "tag_especie"
        cmb_Nr_Destino_Operacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Nr_Destino_Operacao.Enabled = False
        cmb_Nr_Destino_Operacao.FormattingEnabled = True
        cmb_Nr_Destino_Operacao.Items.AddRange(New Object() {"0 - Não Configurado ", "1 - Operação Interna", "2 - Operação Interestadual", "3 - Operação com Exterior"})
        cmb_Nr_Destino_Operacao.Location = New System.Drawing.Point(165, 2)
        cmb_Nr_Destino_Operacao.Name = "cmb_Nr_Destino_Operacao"
        cmb_Nr_Destino_Operacao.Size = New System.Drawing.Size(269, 21)
        cmb_Nr_Destino_Operacao.TabIndex = 87
        Label3.AutoSize = True
        Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label3.Location = New System.Drawing.Point(38, 6)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(108, 13)
        Label3.TabIndex = 86
        Label3.Tag = "tag_Destino_Operacao"
        Label3.Text = "Destino da Operação"
        pnlDispensadoLicicacao.Controls.Add(cmbDispensadoLicicacao)
        pnlDispensadoLicicacao.Controls.Add(Label71)
        pnlDispensadoLicicacao.Dock = System.Windows.Forms.DockStyle.Top
        pnlDispensadoLicicacao.Location = New System.Drawing.Point(0, 814)
        pnlDispensadoLicicacao.Name = "pnlDispensadoLicicacao"
        pnlDispensadoLicicacao.Size = New System.Drawing.Size(1427, 24)
        pnlDispensadoLicicacao.TabIndex = 255
        pnlDispensadoLicicacao.Tag = ""
        cmbDispensadoLicicacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbDispensadoLicicacao.FormattingEnabled = True
        cmbDispensadoLicicacao.Items.AddRange(New Object() {"Não", "Sim"})
        cmbDispensadoLicicacao.Location = New System.Drawing.Point(165, 3)
        cmbDispensadoLicicacao.Name = "cmbDispensadoLicicacao"
        cmbDispensadoLicicacao.Size = New System.Drawing.Size(86, 21)
        cmbDispensadoLicicacao.TabIndex = 87
        Label71.AutoSize = True
        Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label71.Location = New System.Drawing.Point(39, 6)
        Label71.Name = "Label71"
        Label71.Size = New System.Drawing.Size(106, 13)
        Label71.TabIndex = 86
        Label71.Tag = ""
        Label71.Text = "Dispensado Licitação"
        pnl_Ind_Pres.Controls.Add(cmb_Nr_Ind_Pres)
        pnl_Ind_Pres.Controls.Add(Label300)
        pnl_Ind_Pres.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Ind_Pres.Location = New System.Drawing.Point(0, 790)
        pnl_Ind_Pres.Name = "pnl_Ind_Pres"
        pnl_Ind_Pres.Size = New System.Drawing.Size(1427, 24)
        pnl_Ind_Pres.TabIndex = 69
        pnl_Ind_Pres.Tag = "tag_especie"
        cmb_Nr_Ind_Pres.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Nr_Ind_Pres.FormattingEnabled = True
        cmb_Nr_Ind_Pres.Items.AddRange(New Object() {"0 - Não se aplica", "1 - Operação presencial", "2 - Operação não presencial, pela Internet", "3 - Operação não presencial, Teleatendimento", "4 - NFC-e em operação com entrega a domicílio", "5 - Operação presencial, fora do estabelecimento", "9 - Operação não presencial, outros"})
        cmb_Nr_Ind_Pres.Location = New System.Drawing.Point(165, 3)
        cmb_Nr_Ind_Pres.Name = "cmb_Nr_Ind_Pres"
        cmb_Nr_Ind_Pres.Size = New System.Drawing.Size(269, 21)
        cmb_Nr_Ind_Pres.TabIndex = 87
        Label300.AutoSize = True
        Label300.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label300.Location = New System.Drawing.Point(32, 6)
        Label300.Name = "Label300"
        Label300.Size = New System.Drawing.Size(114, 13)
        Label300.TabIndex = 86
        Label300.Tag = "tag_indicador_presenca"
        Label300.Text = "Indicador de Presença"
        Panel22.Controls.Add(txt_Transportador_Redespacho)
        Panel22.Controls.Add(lbl_Transportador_Redespacho)
        Panel22.Controls.Add(btn_Transportador_Redespacho)
        Panel22.Controls.Add(Label51)
        Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Panel22.Location = New System.Drawing.Point(0, 766)
        Panel22.Name = "Panel22"
        Panel22.Size = New System.Drawing.Size(1427, 24)
        Panel22.TabIndex = 23
        Panel22.Tag = "tag_transportador_redespacho"
        txt_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Transportador_Redespacho.Location = New System.Drawing.Point(165, 3)
        txt_Transportador_Redespacho.Name = "txt_Transportador_Redespacho"
        txt_Transportador_Redespacho.Size = New System.Drawing.Size(60, 21)
        txt_Transportador_Redespacho.TabIndex = 37
        txt_Transportador_Redespacho.Tag = "tag_transportador_redespacho"
        txt_Transportador_Redespacho.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        lbl_Transportador_Redespacho.AutoSize = True
        lbl_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Transportador_Redespacho.Location = New System.Drawing.Point(253, 6)
        lbl_Transportador_Redespacho.Name = "lbl_Transportador_Redespacho"
        lbl_Transportador_Redespacho.Size = New System.Drawing.Size(182, 13)
        lbl_Transportador_Redespacho.TabIndex = 196
        lbl_Transportador_Redespacho.Text = "TRANSPORTADOR REDESPACHO"
        btn_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Transportador_Redespacho.Location = New System.Drawing.Point(225, 2)
        btn_Transportador_Redespacho.Name = "btn_Transportador_Redespacho"
        btn_Transportador_Redespacho.Size = New System.Drawing.Size(25, 23)
        btn_Transportador_Redespacho.TabIndex = 38
        btn_Transportador_Redespacho.TabStop = False
        btn_Transportador_Redespacho.Tag = "tag_transportador_redespacho"
        btn_Transportador_Redespacho.Text = "..."
        btn_Transportador_Redespacho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Transportador_Redespacho.UseVisualStyleBackColor = True
        Label51.AutoSize = True
        Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label51.Location = New System.Drawing.Point(8, 7)
        Label51.Name = "Label51"
        Label51.Size = New System.Drawing.Size(138, 13)
        Label51.TabIndex = 195
        Label51.Tag = "tag_transportador_redespacho"
        Label51.Text = "Transportador Redespacho"
        Panel52.Controls.Add(txtDtPrevisaoEntrega)
        Panel52.Controls.Add(Label66)
        Panel52.Dock = System.Windows.Forms.DockStyle.Top
        Panel52.Location = New System.Drawing.Point(0, 742)
        Panel52.Name = "Panel52"
        Panel52.Size = New System.Drawing.Size(1427, 24)
        Panel52.TabIndex = 253
        Panel52.Tag = "tag_dtsaida"
        txtDtPrevisaoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtDtPrevisaoEntrega.Location = New System.Drawing.Point(165, 2)
        txtDtPrevisaoEntrega.Name = "txtDtPrevisaoEntrega"
        txtDtPrevisaoEntrega.Size = New System.Drawing.Size(86, 21)
        txtDtPrevisaoEntrega.TabIndex = 26
        txtDtPrevisaoEntrega.Tag = "tag_dtentrega"
        txtDtPrevisaoEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Label66.AutoSize = True
        Label66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label66.Location = New System.Drawing.Point(33, 5)
        Label66.Name = "Label66"
        Label66.Size = New System.Drawing.Size(115, 13)
        Label66.TabIndex = 81
        Label66.Tag = "tag_dtsaida"
        Label66.Text = "Data Previsão Entrega"
        Panel21.Controls.Add(lkb_Veiculo)
        Panel21.Controls.Add(txt_Veiculo)
        Panel21.Controls.Add(lbl_Veiculo)
        Panel21.Controls.Add(btn_Veiculo)
        Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Panel21.Location = New System.Drawing.Point(0, 718)
        Panel21.Name = "Panel21"
        Panel21.Size = New System.Drawing.Size(1427, 24)
        Panel21.TabIndex = 22
        Panel21.Tag = "tag_veiculo"
        lkb_Veiculo.AutoSize = True
        lkb_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        lkb_Veiculo.LinkColor = System.Drawing.Color.Black
        lkb_Veiculo.Location = New System.Drawing.Point(106, 8)
        lkb_Veiculo.Name = "lkb_Veiculo"
        lkb_Veiculo.Size = New System.Drawing.Size(40, 13)
        lkb_Veiculo.TabIndex = 244
        lkb_Veiculo.TabStop = True
        lkb_Veiculo.Text = "Veículo"
        Panel20.Controls.Add(lkb_Transportador)
        Panel20.Controls.Add(txt_Transportador)
        Panel20.Controls.Add(btn_Transportador)
        Panel20.Controls.Add(lbl_Transportador)
        Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Panel20.Location = New System.Drawing.Point(0, 694)
        Panel20.Name = "Panel20"
        Panel20.Size = New System.Drawing.Size(1427, 24)
        Panel20.TabIndex = 21
        Panel20.Tag = "tag_transportador"
        lkb_Transportador.AutoSize = True
        lkb_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!)
        lkb_Transportador.LinkColor = System.Drawing.Color.Black
        lkb_Transportador.Location = New System.Drawing.Point(70, 6)
        lkb_Transportador.Name = "lkb_Transportador"
        lkb_Transportador.Size = New System.Drawing.Size(76, 13)
        lkb_Transportador.TabIndex = 245
        lkb_Transportador.TabStop = True
        lkb_Transportador.Tag = "tag_transportador"
        lkb_Transportador.Text = "Transportador"
        pnlEnderecoEntrega.Controls.Add(Label23)
        pnlEnderecoEntrega.Controls.Add(txtEnderecoEntrega)
        pnlEnderecoEntrega.Controls.Add(lblEnderecoEntrega)
        pnlEnderecoEntrega.Controls.Add(btnEnderecoEntrega)
        pnlEnderecoEntrega.Dock = System.Windows.Forms.DockStyle.Top
        pnlEnderecoEntrega.Location = New System.Drawing.Point(0, 670)
        pnlEnderecoEntrega.Name = "pnlEnderecoEntrega"
        pnlEnderecoEntrega.Size = New System.Drawing.Size(1427, 24)
        pnlEnderecoEntrega.TabIndex = 76
        Label23.AutoSize = True
        Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label23.Location = New System.Drawing.Point(38, 7)
        Label23.Name = "Label23"
        Label23.Size = New System.Drawing.Size(108, 13)
        Label23.TabIndex = 41
        Label23.Tag = ""
        Label23.Text = "Endereço de Entrega"
        Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        txtEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtEnderecoEntrega.Location = New System.Drawing.Point(165, 2)
        txtEnderecoEntrega.Name = "txtEnderecoEntrega"
        txtEnderecoEntrega.Size = New System.Drawing.Size(60, 21)
        txtEnderecoEntrega.TabIndex = 38
        txtEnderecoEntrega.Tag = "tag_UProdutiva"
        txtEnderecoEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        lblEnderecoEntrega.AutoSize = True
        lblEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblEnderecoEntrega.Location = New System.Drawing.Point(253, 6)
        lblEnderecoEntrega.Name = "lblEnderecoEntrega"
        lblEnderecoEntrega.Size = New System.Drawing.Size(133, 13)
        lblEnderecoEntrega.TabIndex = 40
        lblEnderecoEntrega.Tag = ""
        lblEnderecoEntrega.Text = "ENDEREÇO DE ENTREGA"
        btnEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnEnderecoEntrega.Location = New System.Drawing.Point(225, 1)
        btnEnderecoEntrega.Name = "btnEnderecoEntrega"
        btnEnderecoEntrega.Size = New System.Drawing.Size(25, 23)
        btnEnderecoEntrega.TabIndex = 39
        btnEnderecoEntrega.TabStop = False
        btnEnderecoEntrega.Text = "..."
        btnEnderecoEntrega.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btnEnderecoEntrega.UseVisualStyleBackColor = True
        Panel19.Controls.Add(txt_Frete)
        Panel19.Controls.Add(Label10)
        Panel19.Controls.Add(btn_Frete)
        Panel19.Controls.Add(lbl_Frete)
        Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Panel19.Location = New System.Drawing.Point(0, 646)
        Panel19.Name = "Panel19"
        Panel19.Size = New System.Drawing.Size(1427, 24)
        Panel19.TabIndex = 20
        txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Frete.Location = New System.Drawing.Point(165, 3)
        txt_Frete.Name = "txt_Frete"
        txt_Frete.Size = New System.Drawing.Size(60, 21)
        txt_Frete.TabIndex = 31
        txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Label10.AutoSize = True
        Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label10.Location = New System.Drawing.Point(109, 7)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(37, 13)
        Label10.TabIndex = 169
        Label10.Text = "Frete"
        btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Frete.Location = New System.Drawing.Point(225, 2)
        btn_Frete.Name = "btn_Frete"
        btn_Frete.Size = New System.Drawing.Size(25, 23)
        btn_Frete.TabIndex = 32
        btn_Frete.TabStop = False
        btn_Frete.Text = "..."
        btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Frete.UseVisualStyleBackColor = True
        lbl_Frete.AutoSize = True
        lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Frete.Location = New System.Drawing.Point(253, 7)
        lbl_Frete.Name = "lbl_Frete"
        lbl_Frete.Size = New System.Drawing.Size(40, 13)
        lbl_Frete.TabIndex = 170
        lbl_Frete.Text = "FRETE"
        Panel18.Controls.Add(txt_Hora_Saida)
        Panel18.Controls.Add(lab_Hora_Saida)
        Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Panel18.Location = New System.Drawing.Point(0, 622)
        Panel18.Name = "Panel18"
        Panel18.Size = New System.Drawing.Size(1427, 24)
        Panel18.TabIndex = 19
        Panel18.Tag = "tag_hora_saida"
        Panel17.Controls.Add(txt_DtSaida)
        Panel17.Controls.Add(lab_DtSaida)
        Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Panel17.Location = New System.Drawing.Point(0, 598)
        Panel17.Name = "Panel17"
        Panel17.Size = New System.Drawing.Size(1427, 24)
        Panel17.TabIndex = 18
        Panel17.Tag = "tag_dtsaida"
        Panel16.Controls.Add(txt_DtLancamento)
        Panel16.Controls.Add(Label31)
        Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Panel16.Location = New System.Drawing.Point(0, 574)
        Panel16.Name = "Panel16"
        Panel16.Size = New System.Drawing.Size(1427, 24)
        Panel16.TabIndex = 17
        Panel15.Controls.Add(txt_DtEmissao)
        Panel15.Controls.Add(Label32)
        Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Panel15.Location = New System.Drawing.Point(0, 550)
        Panel15.Name = "Panel15"
        Panel15.Size = New System.Drawing.Size(1427, 24)
        Panel15.TabIndex = 16
        Panel14.Controls.Add(btnFormasMultiplasPagamento)
        Panel14.Controls.Add(lkb_Forma_Pagamento)
        Panel14.Controls.Add(txt_FrPagto)
        Panel14.Controls.Add(btn_FrPagto)
        Panel14.Controls.Add(lbl_FrPagto)
        Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Panel14.Location = New System.Drawing.Point(0, 526)
        Panel14.Name = "Panel14"
        Panel14.Size = New System.Drawing.Size(1427, 24)
        Panel14.TabIndex = 15
        btnFormasMultiplasPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnFormasMultiplasPagamento.Location = New System.Drawing.Point(249, 2)
        btnFormasMultiplasPagamento.Name = "btnFormasMultiplasPagamento"
        btnFormasMultiplasPagamento.Size = New System.Drawing.Size(25, 23)
        btnFormasMultiplasPagamento.TabIndex = 245
        btnFormasMultiplasPagamento.TabStop = False
        btnFormasMultiplasPagamento.Text = "..."
        btnFormasMultiplasPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btnFormasMultiplasPagamento.UseVisualStyleBackColor = True
        lkb_Forma_Pagamento.AutoSize = True
        lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        lkb_Forma_Pagamento.Location = New System.Drawing.Point(35, 8)
        lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        lkb_Forma_Pagamento.Size = New System.Drawing.Size(111, 13)
        lkb_Forma_Pagamento.TabIndex = 244
        lkb_Forma_Pagamento.TabStop = True
        lkb_Forma_Pagamento.Text = "Forma Pagamento"
        Panel13.Controls.Add(lkb_Carteira)
        Panel13.Controls.Add(txt_Carteira)
        Panel13.Controls.Add(lbl_Carteira)
        Panel13.Controls.Add(btn_Carteira)
        Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Panel13.Location = New System.Drawing.Point(0, 502)
        Panel13.Name = "Panel13"
        Panel13.Size = New System.Drawing.Size(1427, 24)
        Panel13.TabIndex = 14
        lkb_Carteira.AutoSize = True
        lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lkb_Carteira.LinkColor = System.Drawing.Color.Black
        lkb_Carteira.Location = New System.Drawing.Point(93, 7)
        lkb_Carteira.Name = "lkb_Carteira"
        lkb_Carteira.Size = New System.Drawing.Size(53, 13)
        lkb_Carteira.TabIndex = 243
        lkb_Carteira.TabStop = True
        lkb_Carteira.Text = "Carteira"
        Panel12.Controls.Add(ed_NrProtocoloNFE)
        Panel12.Controls.Add(Label38)
        Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Panel12.Location = New System.Drawing.Point(0, 478)
        Panel12.Name = "Panel12"
        Panel12.Size = New System.Drawing.Size(1427, 24)
        Panel12.TabIndex = 13
        Panel11.Controls.Add(ed_Status_NFE)
        Panel11.Controls.Add(Label11)
        Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Panel11.Location = New System.Drawing.Point(0, 454)
        Panel11.Name = "Panel11"
        Panel11.Size = New System.Drawing.Size(1427, 24)
        Panel11.TabIndex = 12
        Panel10.Controls.Add(ed_NFE)
        Panel10.Controls.Add(Label36)
        Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Panel10.Location = New System.Drawing.Point(0, 430)
        Panel10.Name = "Panel10"
        Panel10.Size = New System.Drawing.Size(1427, 24)
        Panel10.TabIndex = 11
        pnlMotivoSubstituicao.Controls.Add(cmbMotivoSubstituicao)
        pnlMotivoSubstituicao.Controls.Add(Label58)
        pnlMotivoSubstituicao.Dock = System.Windows.Forms.DockStyle.Top
        pnlMotivoSubstituicao.Location = New System.Drawing.Point(0, 406)
        pnlMotivoSubstituicao.Name = "pnlMotivoSubstituicao"
        pnlMotivoSubstituicao.Size = New System.Drawing.Size(1427, 24)
        pnlMotivoSubstituicao.TabIndex = 91
        pnlMotivoSubstituicao.Tag = "tag_especie"
        pnlMotivoSubstituicao.Visible = False
        cmbMotivoSubstituicao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbMotivoSubstituicao.Enabled = False
        cmbMotivoSubstituicao.FormattingEnabled = True
        cmbMotivoSubstituicao.Items.AddRange(New Object() {"", "01 – Erro de Preço", "02 – Erro Cadastral", "03 – Decisão Judicial", "04 - Erro de Tributação", "05 – Descontinuidade do serviço", "06 – Complemento de valores "})
        cmbMotivoSubstituicao.Location = New System.Drawing.Point(165, 2)
        cmbMotivoSubstituicao.Name = "cmbMotivoSubstituicao"
        cmbMotivoSubstituicao.Size = New System.Drawing.Size(269, 21)
        cmbMotivoSubstituicao.TabIndex = 87
        Label58.AutoSize = True
        Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label58.Location = New System.Drawing.Point(46, 5)
        Label58.Name = "Label58"
        Label58.Size = New System.Drawing.Size(100, 13)
        Label58.TabIndex = 86
        Label58.Tag = ""
        Label58.Text = "Motivo Substituição"
        Panel9.Controls.Add(txt_Tipo_NFe)
        Panel9.Controls.Add(lbl_Tipo_NFe)
        Panel9.Controls.Add(btn_Tipo_NFe)
        Panel9.Controls.Add(Label43)
        Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Panel9.Location = New System.Drawing.Point(0, 382)
        Panel9.Name = "Panel9"
        Panel9.Size = New System.Drawing.Size(1427, 24)
        Panel9.TabIndex = 10
        txt_Tipo_NFe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Tipo_NFe.Location = New System.Drawing.Point(165, 3)
        txt_Tipo_NFe.Name = "txt_Tipo_NFe"
        txt_Tipo_NFe.Size = New System.Drawing.Size(60, 21)
        txt_Tipo_NFe.TabIndex = 18
        txt_Tipo_NFe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        lbl_Tipo_NFe.AutoSize = True
        lbl_Tipo_NFe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Tipo_NFe.Location = New System.Drawing.Point(253, 7)
        lbl_Tipo_NFe.Name = "lbl_Tipo_NFe"
        lbl_Tipo_NFe.Size = New System.Drawing.Size(73, 13)
        lbl_Tipo_NFe.TabIndex = 129
        lbl_Tipo_NFe.Text = "TIPO DE NFE"
        btn_Tipo_NFe.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Tipo_NFe.Location = New System.Drawing.Point(225, 2)
        btn_Tipo_NFe.Name = "btn_Tipo_NFe"
        btn_Tipo_NFe.Size = New System.Drawing.Size(25, 23)
        btn_Tipo_NFe.TabIndex = 19
        btn_Tipo_NFe.TabStop = False
        btn_Tipo_NFe.Text = "..."
        btn_Tipo_NFe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Tipo_NFe.UseVisualStyleBackColor = True
        Label43.AutoSize = True
        Label43.Location = New System.Drawing.Point(93, 7)
        Label43.Name = "Label43"
        Label43.Size = New System.Drawing.Size(53, 13)
        Label43.TabIndex = 141
        Label43.Text = "Tipo NF-e"
        pnlFinalidadeNFCom.Controls.Add(cmbFinalidadeNFCom)
        pnlFinalidadeNFCom.Controls.Add(Label59)
        pnlFinalidadeNFCom.Dock = System.Windows.Forms.DockStyle.Top
        pnlFinalidadeNFCom.Location = New System.Drawing.Point(0, 358)
        pnlFinalidadeNFCom.Name = "pnlFinalidadeNFCom"
        pnlFinalidadeNFCom.Size = New System.Drawing.Size(1427, 24)
        pnlFinalidadeNFCom.TabIndex = 92
        pnlFinalidadeNFCom.Tag = "tag_especie"
        cmbFinalidadeNFCom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbFinalidadeNFCom.Enabled = False
        cmbFinalidadeNFCom.FormattingEnabled = True
        cmbFinalidadeNFCom.Items.AddRange(New Object() {"0- Não Configurado", "3 - NFCom de Substituição", "4 - NFCom ajuste de débito"})
        cmbFinalidadeNFCom.Location = New System.Drawing.Point(165, 2)
        cmbFinalidadeNFCom.Name = "cmbFinalidadeNFCom"
        cmbFinalidadeNFCom.Size = New System.Drawing.Size(269, 21)
        cmbFinalidadeNFCom.TabIndex = 87
        Label59.AutoSize = True
        Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label59.Location = New System.Drawing.Point(58, 5)
        Label59.Name = "Label59"
        Label59.Size = New System.Drawing.Size(88, 13)
        Label59.TabIndex = 86
        Label59.Tag = ""
        Label59.Text = "Finalidade Nfcom"
        pnlTipoNotaFinalidade.Controls.Add(cmbTipoNotaFinalidade)
        pnlTipoNotaFinalidade.Controls.Add(labTipoNotaFinalidade)
        pnlTipoNotaFinalidade.Dock = System.Windows.Forms.DockStyle.Top
        pnlTipoNotaFinalidade.Location = New System.Drawing.Point(0, 334)
        pnlTipoNotaFinalidade.Name = "pnlTipoNotaFinalidade"
        pnlTipoNotaFinalidade.Size = New System.Drawing.Size(1427, 24)
        pnlTipoNotaFinalidade.TabIndex = 93
        pnlTipoNotaFinalidade.Tag = "tag_especie"
        pnlTipoNotaFinalidade.Visible = False
        cmbTipoNotaFinalidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbTipoNotaFinalidade.FormattingEnabled = True
        cmbTipoNotaFinalidade.Items.AddRange(New Object() {"00 - Não Configurado"})
        cmbTipoNotaFinalidade.Location = New System.Drawing.Point(165, 2)
        cmbTipoNotaFinalidade.Name = "cmbTipoNotaFinalidade"
        cmbTipoNotaFinalidade.Size = New System.Drawing.Size(520, 21)
        cmbTipoNotaFinalidade.TabIndex = 87
        labTipoNotaFinalidade.AutoSize = True
        labTipoNotaFinalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        labTipoNotaFinalidade.Location = New System.Drawing.Point(43, 5)
        labTipoNotaFinalidade.Name = "labTipoNotaFinalidade"
        labTipoNotaFinalidade.Size = New System.Drawing.Size(104, 13)
        labTipoNotaFinalidade.TabIndex = 86
        labTipoNotaFinalidade.Tag = ""
        labTipoNotaFinalidade.Text = "Tipo Nota Finalidade"
        Panel8.Controls.Add(txt_Finalidade_NFe)
        Panel8.Controls.Add(lbl_Finalidade_NFe)
        Panel8.Controls.Add(btn_Finalidade_NFe)
        Panel8.Controls.Add(Label46)
        Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Panel8.Location = New System.Drawing.Point(0, 310)
        Panel8.Name = "Panel8"
        Panel8.Size = New System.Drawing.Size(1427, 24)
        Panel8.TabIndex = 9
        txt_Finalidade_NFe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Finalidade_NFe.Location = New System.Drawing.Point(165, 3)
        txt_Finalidade_NFe.Name = "txt_Finalidade_NFe"
        txt_Finalidade_NFe.Size = New System.Drawing.Size(60, 21)
        txt_Finalidade_NFe.TabIndex = 16
        txt_Finalidade_NFe.Tag = "tag_finalidade_nfe"
        txt_Finalidade_NFe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        lbl_Finalidade_NFe.AutoSize = True
        lbl_Finalidade_NFe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Finalidade_NFe.Location = New System.Drawing.Point(253, 7)
        lbl_Finalidade_NFe.Name = "lbl_Finalidade_NFe"
        lbl_Finalidade_NFe.Size = New System.Drawing.Size(96, 13)
        lbl_Finalidade_NFe.TabIndex = 125
        lbl_Finalidade_NFe.Text = "FINALIDADE NFE"
        btn_Finalidade_NFe.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Finalidade_NFe.Location = New System.Drawing.Point(225, 2)
        btn_Finalidade_NFe.Name = "btn_Finalidade_NFe"
        btn_Finalidade_NFe.Size = New System.Drawing.Size(25, 23)
        btn_Finalidade_NFe.TabIndex = 17
        btn_Finalidade_NFe.TabStop = False
        btn_Finalidade_NFe.Text = "..."
        btn_Finalidade_NFe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Finalidade_NFe.UseVisualStyleBackColor = True
        Label46.AutoSize = True
        Label46.Location = New System.Drawing.Point(50, 7)
        Label46.Name = "Label46"
        Label46.Size = New System.Drawing.Size(96, 13)
        Label46.TabIndex = 140
        Label46.Text = "Finalidade da NF-e"
        Panel7.Controls.Add(ed_Lancamento_Faturamento)
        Panel7.Controls.Add(Label21)
        Panel7.Controls.Add(lbl_Solicitacao)
        Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Panel7.Location = New System.Drawing.Point(0, 286)
        Panel7.Name = "Panel7"
        Panel7.Size = New System.Drawing.Size(1427, 24)
        Panel7.TabIndex = 8
        Label21.AutoSize = True
        Label21.Location = New System.Drawing.Point(48, 6)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(98, 13)
        Label21.TabIndex = 171
        Label21.Text = "Código Importação"
        lbl_Solicitacao.AutoSize = True
        lbl_Solicitacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Solicitacao.LinkColor = System.Drawing.Color.RoyalBlue
        lbl_Solicitacao.Location = New System.Drawing.Point(225, 7)
        lbl_Solicitacao.Name = "lbl_Solicitacao"
        lbl_Solicitacao.Size = New System.Drawing.Size(83, 13)
        lbl_Solicitacao.TabIndex = 271
        lbl_Solicitacao.TabStop = True
        lbl_Solicitacao.Text = "SOLICITACAO"
        Panel6.Controls.Add(ed_Documento)
        Panel6.Controls.Add(Label6)
        Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Panel6.Location = New System.Drawing.Point(0, 262)
        Panel6.Name = "Panel6"
        Panel6.Size = New System.Drawing.Size(1427, 24)
        Panel6.TabIndex = 7
        pnlNotaComplementada.Controls.Add(txtNotaComplementada)
        pnlNotaComplementada.Controls.Add(Label55)
        pnlNotaComplementada.Controls.Add(btnNotaComplementada)
        pnlNotaComplementada.Controls.Add(lblNotaComplementada)
        pnlNotaComplementada.Dock = System.Windows.Forms.DockStyle.Top
        pnlNotaComplementada.Location = New System.Drawing.Point(0, 238)
        pnlNotaComplementada.Name = "pnlNotaComplementada"
        pnlNotaComplementada.Size = New System.Drawing.Size(1427, 24)
        pnlNotaComplementada.TabIndex = 79
        pnlNotaComplementada.Tag = "tag_"
        txtNotaComplementada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtNotaComplementada.Location = New System.Drawing.Point(165, 2)
        txtNotaComplementada.MaxLength = 7
        txtNotaComplementada.Name = "txtNotaComplementada"
        txtNotaComplementada.Size = New System.Drawing.Size(60, 21)
        txtNotaComplementada.TabIndex = 255
        txtNotaComplementada.Tag = "tag_nota_complementada"
        txtNotaComplementada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Label55.AutoSize = True
        Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label55.Location = New System.Drawing.Point(36, 6)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(110, 13)
        Label55.TabIndex = 258
        Label55.Tag = "tag_nota_complementada"
        Label55.Text = "Nota Complementada"
        btnNotaComplementada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnNotaComplementada.Location = New System.Drawing.Point(225, 1)
        btnNotaComplementada.Name = "btnNotaComplementada"
        btnNotaComplementada.Size = New System.Drawing.Size(25, 23)
        btnNotaComplementada.TabIndex = 256
        btnNotaComplementada.Tag = "tag_nota_complementada"
        btnNotaComplementada.Text = "..."
        btnNotaComplementada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btnNotaComplementada.UseVisualStyleBackColor = True
        lblNotaComplementada.AutoSize = True
        lblNotaComplementada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNotaComplementada.Location = New System.Drawing.Point(253, 6)
        lblNotaComplementada.MinimumSize = New System.Drawing.Size(550, 0)
        lblNotaComplementada.Name = "lblNotaComplementada"
        lblNotaComplementada.Size = New System.Drawing.Size(550, 13)
        lblNotaComplementada.TabIndex = 257
        lblNotaComplementada.Tag = "tag_nota_complementada"
        lblNotaComplementada.Text = "NOTA COMPLEMENTADA"
        pnlSintegra.Controls.Add(lblSintegra)
        pnlSintegra.Controls.Add(btnSintegra)
        pnlSintegra.Controls.Add(txtSintegra)
        pnlSintegra.Controls.Add(LabelSintegra)
        pnlSintegra.Dock = System.Windows.Forms.DockStyle.Top
        pnlSintegra.Location = New System.Drawing.Point(0, 214)
        pnlSintegra.Name = "pnlSintegra"
        pnlSintegra.Size = New System.Drawing.Size(1427, 24)
        pnlSintegra.TabIndex = 72
        lblSintegra.AutoSize = True
        lblSintegra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblSintegra.Location = New System.Drawing.Point(253, 7)
        lblSintegra.Name = "lblSintegra"
        lblSintegra.Size = New System.Drawing.Size(63, 13)
        lblSintegra.TabIndex = 181
        lblSintegra.Text = "SINTEGRA"
        btnSintegra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnSintegra.Location = New System.Drawing.Point(225, 2)
        btnSintegra.Name = "btnSintegra"
        btnSintegra.Size = New System.Drawing.Size(25, 23)
        btnSintegra.TabIndex = 94
        btnSintegra.TabStop = False
        btnSintegra.Text = "..."
        btnSintegra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btnSintegra.UseVisualStyleBackColor = True
        txtSintegra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtSintegra.Location = New System.Drawing.Point(165, 3)
        txtSintegra.Name = "txtSintegra"
        txtSintegra.Size = New System.Drawing.Size(60, 21)
        txtSintegra.TabIndex = 9
        txtSintegra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        LabelSintegra.AutoSize = True
        LabelSintegra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelSintegra.Location = New System.Drawing.Point(51, 7)
        LabelSintegra.Name = "LabelSintegra"
        LabelSintegra.RightToLeft = System.Windows.Forms.RightToLeft.No
        LabelSintegra.Size = New System.Drawing.Size(95, 13)
        LabelSintegra.TabIndex = 93
        LabelSintegra.Text = "Sintegra / SPED"
        Panel5.Controls.Add(txt_SerieNF)
        Panel5.Controls.Add(Label48)
        Panel5.Controls.Add(lbl_SerieNF)
        Panel5.Controls.Add(btn_SerieNF)
        Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Panel5.Location = New System.Drawing.Point(0, 190)
        Panel5.Name = "Panel5"
        Panel5.Size = New System.Drawing.Size(1427, 24)
        Panel5.TabIndex = 6
        txt_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_SerieNF.Location = New System.Drawing.Point(165, 3)
        txt_SerieNF.Name = "txt_SerieNF"
        txt_SerieNF.Size = New System.Drawing.Size(60, 21)
        txt_SerieNF.TabIndex = 11
        txt_SerieNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Label48.AutoSize = True
        Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label48.Location = New System.Drawing.Point(47, 7)
        Label48.Name = "Label48"
        Label48.Size = New System.Drawing.Size(99, 13)
        Label48.TabIndex = 177
        Label48.Text = "Série Nota Fiscal"
        lbl_SerieNF.AutoSize = True
        lbl_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_SerieNF.Location = New System.Drawing.Point(253, 7)
        lbl_SerieNF.Name = "lbl_SerieNF"
        lbl_SerieNF.Size = New System.Drawing.Size(114, 13)
        lbl_SerieNF.TabIndex = 180
        lbl_SerieNF.Text = "SERIE NOTA FISCAL"
        btn_SerieNF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_SerieNF.Location = New System.Drawing.Point(225, 2)
        btn_SerieNF.Name = "btn_SerieNF"
        btn_SerieNF.Size = New System.Drawing.Size(25, 23)
        btn_SerieNF.TabIndex = 12
        btn_SerieNF.TabStop = False
        btn_SerieNF.Text = "..."
        btn_SerieNF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_SerieNF.UseVisualStyleBackColor = True
        Panel4.Controls.Add(ed_Status)
        Panel4.Controls.Add(Label24)
        Panel4.Controls.Add(lbl_Status)
        Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Panel4.Location = New System.Drawing.Point(0, 166)
        Panel4.Name = "Panel4"
        Panel4.Size = New System.Drawing.Size(1427, 24)
        Panel4.TabIndex = 5
        Panel3.Controls.Add(lkb_Filial)
        Panel3.Controls.Add(ed_Filial)
        Panel3.Controls.Add(lbl_Filial)
        Panel3.Controls.Add(btn_Filial)
        Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Panel3.Location = New System.Drawing.Point(0, 142)
        Panel3.Name = "Panel3"
        Panel3.Size = New System.Drawing.Size(1427, 24)
        Panel3.TabIndex = 4
        lkb_Filial.AutoSize = True
        lkb_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lkb_Filial.LinkColor = System.Drawing.Color.Black
        lkb_Filial.Location = New System.Drawing.Point(114, 7)
        lkb_Filial.Name = "lkb_Filial"
        lkb_Filial.Size = New System.Drawing.Size(32, 13)
        lkb_Filial.TabIndex = 242
        lkb_Filial.TabStop = True
        lkb_Filial.Text = "Filial"
        Panel47.Controls.Add(Label_UnidadeProdutiva)
        Panel47.Controls.Add(txt_Unidade_Produtiva)
        Panel47.Controls.Add(lbl_Unidade_Produtiva)
        Panel47.Controls.Add(tag_UProdutiva)
        Panel47.Dock = System.Windows.Forms.DockStyle.Top
        Panel47.Location = New System.Drawing.Point(0, 118)
        Panel47.Name = "Panel47"
        Panel47.Size = New System.Drawing.Size(1427, 24)
        Panel47.TabIndex = 75
        Panel47.Tag = "tag_UProdutiva"
        Label_UnidadeProdutiva.AutoSize = True
        Label_UnidadeProdutiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label_UnidadeProdutiva.Location = New System.Drawing.Point(51, 6)
        Label_UnidadeProdutiva.Name = "Label_UnidadeProdutiva"
        Label_UnidadeProdutiva.Size = New System.Drawing.Size(95, 13)
        Label_UnidadeProdutiva.TabIndex = 37
        Label_UnidadeProdutiva.Tag = "tag_UProdutiva"
        Label_UnidadeProdutiva.Text = "Unidade Produtiva"
        Label_UnidadeProdutiva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        txt_Unidade_Produtiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Unidade_Produtiva.Location = New System.Drawing.Point(165, 3)
        txt_Unidade_Produtiva.Name = "txt_Unidade_Produtiva"
        txt_Unidade_Produtiva.Size = New System.Drawing.Size(60, 21)
        txt_Unidade_Produtiva.TabIndex = 7
        txt_Unidade_Produtiva.Tag = "tag_UProdutiva"
        txt_Unidade_Produtiva.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        lbl_Unidade_Produtiva.AutoSize = True
        lbl_Unidade_Produtiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Unidade_Produtiva.Location = New System.Drawing.Point(253, 7)
        lbl_Unidade_Produtiva.Name = "lbl_Unidade_Produtiva"
        lbl_Unidade_Produtiva.Size = New System.Drawing.Size(126, 13)
        lbl_Unidade_Produtiva.TabIndex = 34
        lbl_Unidade_Produtiva.Tag = "tag_UProdutiva"
        lbl_Unidade_Produtiva.Text = "UNIDADE PRODUTIVA"
        tag_UProdutiva.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        tag_UProdutiva.Location = New System.Drawing.Point(225, 2)
        tag_UProdutiva.Name = "tag_UProdutiva"
        tag_UProdutiva.Size = New System.Drawing.Size(25, 23)
        tag_UProdutiva.TabIndex = 8
        tag_UProdutiva.TabStop = False
        tag_UProdutiva.Text = "..."
        tag_UProdutiva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        tag_UProdutiva.UseVisualStyleBackColor = True
        Panel51.Controls.Add(Label67)
        Panel51.Controls.Add(txtTipoOperacao)
        Panel51.Controls.Add(btnTipoOperacao)
        Panel51.Controls.Add(lblTipoOperacao)
        Panel51.Dock = System.Windows.Forms.DockStyle.Top
        Panel51.Location = New System.Drawing.Point(0, 94)
        Panel51.Name = "Panel51"
        Panel51.Size = New System.Drawing.Size(1427, 24)
        Panel51.TabIndex = 94
        Label67.AutoSize = True
        Label67.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label67.Location = New System.Drawing.Point(23, 7)
        Label67.Name = "Label67"
        Label67.Size = New System.Drawing.Size(123, 13)
        Label67.TabIndex = 257
        Label67.Text = "Tipo Op. Ente Público"
        txtTipoOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtTipoOperacao.Location = New System.Drawing.Point(165, 3)
        txtTipoOperacao.Name = "txtTipoOperacao"
        txtTipoOperacao.Size = New System.Drawing.Size(60, 21)
        txtTipoOperacao.TabIndex = 242
        txtTipoOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        btnTipoOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnTipoOperacao.Location = New System.Drawing.Point(225, 2)
        btnTipoOperacao.Name = "btnTipoOperacao"
        btnTipoOperacao.Size = New System.Drawing.Size(25, 23)
        btnTipoOperacao.TabIndex = 243
        btnTipoOperacao.TabStop = False
        btnTipoOperacao.Text = "..."
        btnTipoOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btnTipoOperacao.UseVisualStyleBackColor = True
        lblTipoOperacao.AutoSize = True
        lblTipoOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTipoOperacao.Location = New System.Drawing.Point(253, 7)
        lblTipoOperacao.Name = "lblTipoOperacao"
        lblTipoOperacao.Size = New System.Drawing.Size(177, 13)
        lblTipoOperacao.TabIndex = 244
        lblTipoOperacao.Text = "TIPO OPERAÇÃO ENTE PÚBLICO"
        Panel2.Controls.Add(lkb_Entidade)
        Panel2.Controls.Add(txt_Entidade)
        Panel2.Controls.Add(btn_Entidade)
        Panel2.Controls.Add(lbl_Entidade)
        Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Panel2.Location = New System.Drawing.Point(0, 70)
        Panel2.Name = "Panel2"
        Panel2.Size = New System.Drawing.Size(1427, 24)
    End Sub
End Class
