Partial Class frm_CME
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'Label11
        '
        Me.Label11.Size = New System.Drawing.Size(62, 13)
        Me.Label11.TabIndex = 125
        Me.Label11.Text = "Gerar ICMS"
        '
        'cmb_ICMS_NContribuinte
        '
        Me.cmb_ICMS_NContribuinte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ICMS_NContribuinte.FormattingEnabled = True
        Me.cmb_ICMS_NContribuinte.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ICMS_NContribuinte.Location = New System.Drawing.Point(270, 41)
        Me.cmb_ICMS_NContribuinte.Name = "cmb_ICMS_NContribuinte"
        Me.cmb_ICMS_NContribuinte.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ICMS_NContribuinte.TabIndex = 2
        '
        'lbl_CFOP_NContribuinte
        '
        Me.lbl_CFOP_NContribuinte.AutoSize = True
        Me.lbl_CFOP_NContribuinte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CFOP_NContribuinte.Location = New System.Drawing.Point(358, 21)
        Me.lbl_CFOP_NContribuinte.Name = "lbl_CFOP_NContribuinte"
        Me.lbl_CFOP_NContribuinte.Size = New System.Drawing.Size(146, 13)
        Me.lbl_CFOP_NContribuinte.TabIndex = 105
        Me.lbl_CFOP_NContribuinte.Text = "CFOP NÃO CONTRIBUINTE"
        '
        'btn_CFOP_NContribuinte
        '
        Me.btn_CFOP_NContribuinte.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CFOP_NContribuinte.Location = New System.Drawing.Point(331, 16)
        Me.btn_CFOP_NContribuinte.Name = "btn_CFOP_NContribuinte"
        Me.btn_CFOP_NContribuinte.Size = New System.Drawing.Size(25, 23)
        Me.btn_CFOP_NContribuinte.TabIndex = 1
        Me.btn_CFOP_NContribuinte.TabStop = False
        Me.btn_CFOP_NContribuinte.Text = "..."
        Me.btn_CFOP_NContribuinte.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CFOP_NContribuinte.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(217, 21)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 13)
        Me.Label17.TabIndex = 104
        Me.Label17.Text = "CFOP"
        '
        'txt_CFOP_NContribuinte
        '
        Me.txt_CFOP_NContribuinte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CFOP_NContribuinte.Location = New System.Drawing.Point(270, 17)
        Me.txt_CFOP_NContribuinte.Name = "txt_CFOP_NContribuinte"
        Me.txt_CFOP_NContribuinte.Size = New System.Drawing.Size(60, 21)
        Me.txt_CFOP_NContribuinte.TabIndex = 0
        Me.txt_CFOP_NContribuinte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_Impostos
        '
        Me.gb_Impostos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Impostos.Controls.Add(Me.Label171)
        Me.gb_Impostos.Controls.Add(Me.cmbSomarAFRMMTotalNF)
        Me.gb_Impostos.Controls.Add(Me.Label158)
        Me.gb_Impostos.Controls.Add(Me.cmbSenar)
        Me.gb_Impostos.Controls.Add(Me.Label153)
        Me.gb_Impostos.Controls.Add(Me.cmb_Importar_PIS_COFINS_Conforme_XML_NFe)
        Me.gb_Impostos.Controls.Add(Me.Label148)
        Me.gb_Impostos.Controls.Add(Me.Label149)
        Me.gb_Impostos.Controls.Add(Me.cmb_AtualizaUltimaCompra)
        Me.gb_Impostos.Controls.Add(Me.Label133)
        Me.gb_Impostos.Controls.Add(Me.Label132)
        Me.gb_Impostos.Controls.Add(Me.cmb_Considerar_Valor_IPI_PDV)
        Me.gb_Impostos.Controls.Add(Me.Label131)
        Me.gb_Impostos.Controls.Add(Me.cmb_Exibir_Historico_Material)
        Me.gb_Impostos.Controls.Add(Me.Label127)
        Me.gb_Impostos.Controls.Add(Me.btn_Regra_Custo_Operacao)
        Me.gb_Impostos.Controls.Add(Me.txt_Regra_Custo_Operacao)
        Me.gb_Impostos.Controls.Add(Me.Label120)
        Me.gb_Impostos.Controls.Add(Me.lab_Gerar_Obs_Produto_Principal_FT)
        Me.gb_Impostos.Controls.Add(Me.cmb_Gerar_Obs_Produto_Principal_FT)
        Me.gb_Impostos.Controls.Add(Me.Label118)
        Me.gb_Impostos.Controls.Add(Me.Label117)
        Me.gb_Impostos.Controls.Add(Me.cmb_Gerar_Produto_Ficha_Tecnica)
        Me.gb_Impostos.Controls.Add(Me.Label116)
        Me.gb_Impostos.Controls.Add(Me.cmb_Importar_ICMS_Conforme_XML_NFe)
        Me.gb_Impostos.Controls.Add(Me.Label115)
        Me.gb_Impostos.Controls.Add(Me.cmb_Validar_Pauta_Acima_Valor)
        Me.gb_Impostos.Controls.Add(Me.Label113)
        Me.gb_Impostos.Controls.Add(Me.cmb_Detalhar_Veiculos_Novos_NFe)
        Me.gb_Impostos.Controls.Add(Me.Label105)
        Me.gb_Impostos.Controls.Add(Me.cmb_Operacao_Combustivel)
        Me.gb_Impostos.Controls.Add(Me.Label102)
        Me.gb_Impostos.Controls.Add(Me.cmb_CFOP_Padrao_ST_PDV)
        Me.gb_Impostos.Controls.Add(Me.Label104)
        Me.gb_Impostos.Controls.Add(Me.btn_Regra_Receita_PIS_Cofins)
        Me.gb_Impostos.Controls.Add(Me.txt_Regra_Receita_PIS_Cofins)
        Me.gb_Impostos.Controls.Add(Me.Label91)
        Me.gb_Impostos.Controls.Add(Me.cmb_Deduzir_Desconto_Rateado_Impostos_Servicos)
        Me.gb_Impostos.Controls.Add(Me.Label56)
        Me.gb_Impostos.Controls.Add(Me.cmb_ISS)
        Me.gb_Impostos.Controls.Add(Me.Label87)
        Me.gb_Impostos.Controls.Add(Me.cmb_Soma_II_Total_NF)
        Me.gb_Impostos.Controls.Add(Me.Label79)
        Me.gb_Impostos.Controls.Add(Me.btn_Regra_OBS_Item)
        Me.gb_Impostos.Controls.Add(Me.txt_Regra_OBS_Item)
        Me.gb_Impostos.Controls.Add(Me.Label73)
        Me.gb_Impostos.Controls.Add(Me.btn_Regra_OBS_NF)
        Me.gb_Impostos.Controls.Add(Me.txt_Regra_OBS_NF)
        Me.gb_Impostos.Controls.Add(Me.Label69)
        Me.gb_Impostos.Controls.Add(Me.cmb_Atualiza_Valor_Reposicao)
        Me.gb_Impostos.Controls.Add(Me.Label74)
        Me.gb_Impostos.Controls.Add(Me.btn_PesqRegra_Custo_Final)
        Me.gb_Impostos.Controls.Add(Me.txt_Regra_Custo_Final)
        Me.gb_Impostos.Controls.Add(Me.Label68)
        Me.gb_Impostos.Controls.Add(Me.cmb_Rel_Faturamento)
        Me.gb_Impostos.Controls.Add(Me.Label66)
        Me.gb_Impostos.Controls.Add(Me.cmb_Total_Produto_Total_NFe)
        Me.gb_Impostos.Controls.Add(Me.Label65)
        Me.gb_Impostos.Controls.Add(Me.cmb_Desabilita_Calculo_Impostos)
        Me.gb_Impostos.Controls.Add(Me.Label61)
        Me.gb_Impostos.Controls.Add(Me.cmb_Exportacao)
        Me.gb_Impostos.Controls.Add(Me.Label169)
        Me.gb_Impostos.Controls.Add(Me.Label166)
        Me.gb_Impostos.Controls.Add(Me.Label59)
        Me.gb_Impostos.Controls.Add(Me.txt_PrCSLLProduto)
        Me.gb_Impostos.Controls.Add(Me.txt_PrIRRFProduto)
        Me.gb_Impostos.Controls.Add(Me.txt_PrDiferimento)
        Me.gb_Impostos.Controls.Add(Me.Label57)
        Me.gb_Impostos.Controls.Add(Me.cmb_Movimenta_Limite_Credito)
        Me.gb_Impostos.Controls.Add(Me.txt_TipoDoc)
        Me.gb_Impostos.Controls.Add(Me.lab_TipoDoc)
        Me.gb_Impostos.Controls.Add(Me.btn_TipoDoc)
        Me.gb_Impostos.Controls.Add(Me.lbl_TipoDoc)
        Me.gb_Impostos.Controls.Add(Me.Label5)
        Me.gb_Impostos.Controls.Add(Me.cmb_Venda_Ordem)
        Me.gb_Impostos.Controls.Add(Me.Label4)
        Me.gb_Impostos.Controls.Add(Me.cmb_Rel_Fiscal)
        Me.gb_Impostos.Controls.Add(Me.Label48)
        Me.gb_Impostos.Controls.Add(Me.cmb_CSLL)
        Me.gb_Impostos.Controls.Add(Me.Label46)
        Me.gb_Impostos.Controls.Add(Me.cmb_INSS_Servico)
        Me.gb_Impostos.Controls.Add(Me.Label44)
        Me.gb_Impostos.Controls.Add(Me.cmb_RegraVenda_SubGrupo)
        Me.gb_Impostos.Controls.Add(Me.Label42)
        Me.gb_Impostos.Controls.Add(Me.cmb_Royaltie)
        Me.gb_Impostos.Controls.Add(Me.Label40)
        Me.gb_Impostos.Controls.Add(Me.cmb_CAL_PRECO_VENDA_MARKUP)
        Me.gb_Impostos.Controls.Add(Me.Label36)
        Me.gb_Impostos.Controls.Add(Me.cmb_II)
        Me.gb_Impostos.Controls.Add(Me.Label16)
        Me.gb_Impostos.Controls.Add(Me.cmb_Informar_Conta_Entradas)
        Me.gb_Impostos.Controls.Add(Me.Label35)
        Me.gb_Impostos.Controls.Add(Me.cmb_Contabilidade)
        Me.gb_Impostos.Controls.Add(Me.Label28)
        Me.gb_Impostos.Controls.Add(Me.cmb_IRRF)
        Me.gb_Impostos.Controls.Add(Me.Label3)
        Me.gb_Impostos.Controls.Add(Me.cmb_Faturamento)
        Me.gb_Impostos.Controls.Add(Me.Label31)
        Me.gb_Impostos.Controls.Add(Me.cmb_Funrural)
        Me.gb_Impostos.Controls.Add(Me.Label33)
        Me.gb_Impostos.Controls.Add(Me.cmb_ZonaFranca)
        Me.gb_Impostos.Controls.Add(Me.Label34)
        Me.gb_Impostos.Controls.Add(Me.cmb_DifAliquota)
        Me.gb_Impostos.Controls.Add(Me.Label23)
        Me.gb_Impostos.Controls.Add(Me.cmb_CustoMedio)
        Me.gb_Impostos.Controls.Add(Me.Label18)
        Me.gb_Impostos.Controls.Add(Me.cmb_Estoque)
        Me.gb_Impostos.Location = New System.Drawing.Point(12, 12)
        Me.gb_Impostos.Name = "gb_Impostos"
        Me.gb_Impostos.Size = New System.Drawing.Size(1148, 1182)
        Me.gb_Impostos.TabIndex = 0
        Me.gb_Impostos.TabStop = False
        Me.gb_Impostos.Tag = "tag_Outras_Configuracoes"
        Me.gb_Impostos.Text = " Outras Configurações "
        '
        'Label171
        '
        Me.Label171.AutoSize = True
        Me.Label171.Location = New System.Drawing.Point(105, 384)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(146, 13)
        Me.Label171.TabIndex = 431
        Me.Label171.Text = "Somar Valor AFRMM Total NF"
        '
        'cmbSomarAFRMMTotalNF
        '
        Me.cmbSomarAFRMMTotalNF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSomarAFRMMTotalNF.FormattingEnabled = True
        Me.cmbSomarAFRMMTotalNF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbSomarAFRMMTotalNF.Location = New System.Drawing.Point(270, 380)
        Me.cmbSomarAFRMMTotalNF.Name = "cmbSomarAFRMMTotalNF"
        Me.cmbSomarAFRMMTotalNF.Size = New System.Drawing.Size(60, 21)
        Me.cmbSomarAFRMMTotalNF.TabIndex = 430
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(216, 240)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(35, 13)
        Me.Label158.TabIndex = 429
        Me.Label158.Text = "Senar"
        '
        'cmbSenar
        '
        Me.cmbSenar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSenar.FormattingEnabled = True
        Me.cmbSenar.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbSenar.Location = New System.Drawing.Point(270, 236)
        Me.cmbSenar.Name = "cmbSenar"
        Me.cmbSenar.Size = New System.Drawing.Size(60, 21)
        Me.cmbSenar.TabIndex = 428
        '
        'Label153
        '
        Me.Label153.AutoSize = True
        Me.Label153.Location = New System.Drawing.Point(67, 839)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(182, 13)
        Me.Label153.TabIndex = 427
        Me.Label153.Tag = "tag_Importar_PIS_COFINS_Conforme_XML_NFe"
        Me.Label153.Text = "Importar PIS/COFINS Conforme XML"
        '
        'cmb_Importar_PIS_COFINS_Conforme_XML_NFe
        '
        Me.cmb_Importar_PIS_COFINS_Conforme_XML_NFe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Importar_PIS_COFINS_Conforme_XML_NFe.FormattingEnabled = True
        Me.cmb_Importar_PIS_COFINS_Conforme_XML_NFe.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Importar_PIS_COFINS_Conforme_XML_NFe.Location = New System.Drawing.Point(270, 836)
        Me.cmb_Importar_PIS_COFINS_Conforme_XML_NFe.Name = "cmb_Importar_PIS_COFINS_Conforme_XML_NFe"
        Me.cmb_Importar_PIS_COFINS_Conforme_XML_NFe.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Importar_PIS_COFINS_Conforme_XML_NFe.TabIndex = 426
        Me.cmb_Importar_PIS_COFINS_Conforme_XML_NFe.Tag = "tag_Importar_PIS_COFINS_Conforme_XML_NFe"
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label148.Location = New System.Drawing.Point(337, 1104)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(303, 13)
        Me.Label148.TabIndex = 425
        Me.Label148.Tag = "tag_AtualizaUltimaCompra"
        Me.Label148.Text = "[ CONFIGURAÇÃO APENAS PARA NOTAS DE ENTRADA ]"
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(108, 1104)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(143, 13)
        Me.Label149.TabIndex = 424
        Me.Label149.Tag = "tag_AtualizaUltimaCompra"
        Me.Label149.Text = "Atualiza Data Última Compra"
        '
        'cmb_AtualizaUltimaCompra
        '
        Me.cmb_AtualizaUltimaCompra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_AtualizaUltimaCompra.Enabled = False
        Me.cmb_AtualizaUltimaCompra.FormattingEnabled = True
        Me.cmb_AtualizaUltimaCompra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_AtualizaUltimaCompra.Location = New System.Drawing.Point(270, 1100)
        Me.cmb_AtualizaUltimaCompra.Name = "cmb_AtualizaUltimaCompra"
        Me.cmb_AtualizaUltimaCompra.Size = New System.Drawing.Size(60, 21)
        Me.cmb_AtualizaUltimaCompra.TabIndex = 86
        Me.cmb_AtualizaUltimaCompra.Tag = "tag_AtualizaUltimaCompra"
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label133.Location = New System.Drawing.Point(337, 1080)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(944, 13)
        Me.Label133.TabIndex = 422
        Me.Label133.Tag = "tag_Considerar_Valor_IPI_PDV"
        Me.Label133.Text = "[ QUANDO A NATUREZA DE ESTOQUE ESTIVER CONFIGURADA COMO IPI (SIM) E ESTE PARÂMETRO ES" &
    "TIVER [SIM] IRÁ SOMAR O VALOR DO IPI COMO ACRÉSCIMO NO ITEM ]"
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(96, 1080)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(155, 13)
        Me.Label132.TabIndex = 421
        Me.Label132.Tag = "tag_Considerar_Valor_IPI_PDV"
        Me.Label132.Text = "Considerar Valor do IPI no PDV"
        '
        'cmb_Considerar_Valor_IPI_PDV
        '
        Me.cmb_Considerar_Valor_IPI_PDV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Considerar_Valor_IPI_PDV.Enabled = False
        Me.cmb_Considerar_Valor_IPI_PDV.FormattingEnabled = True
        Me.cmb_Considerar_Valor_IPI_PDV.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Considerar_Valor_IPI_PDV.Location = New System.Drawing.Point(270, 1076)
        Me.cmb_Considerar_Valor_IPI_PDV.Name = "cmb_Considerar_Valor_IPI_PDV"
        Me.cmb_Considerar_Valor_IPI_PDV.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Considerar_Valor_IPI_PDV.TabIndex = 84
        Me.cmb_Considerar_Valor_IPI_PDV.Tag = "tag_Considerar_Valor_IPI_PDV"
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(133, 1056)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(118, 13)
        Me.Label131.TabIndex = 419
        Me.Label131.Tag = "tag_Exibir_Historico_Material"
        Me.Label131.Text = "Exibir Histórico Material"
        '
        'cmb_Exibir_Historico_Material
        '
        Me.cmb_Exibir_Historico_Material.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Historico_Material.Enabled = False
        Me.cmb_Exibir_Historico_Material.FormattingEnabled = True
        Me.cmb_Exibir_Historico_Material.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Historico_Material.Location = New System.Drawing.Point(270, 1052)
        Me.cmb_Exibir_Historico_Material.Name = "cmb_Exibir_Historico_Material"
        Me.cmb_Exibir_Historico_Material.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Historico_Material.TabIndex = 82
        Me.cmb_Exibir_Historico_Material.Tag = "tag_Exibir_Historico_Material"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label127.Location = New System.Drawing.Point(134, 1032)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(117, 13)
        Me.Label127.TabIndex = 417
        Me.Label127.Tag = "tag_Regra_Custo_Operacao"
        Me.Label127.Text = "Regra Custo Operação"
        '
        'btn_Regra_Custo_Operacao
        '
        Me.btn_Regra_Custo_Operacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Custo_Operacao.Location = New System.Drawing.Point(896, 1028)
        Me.btn_Regra_Custo_Operacao.Name = "btn_Regra_Custo_Operacao"
        Me.btn_Regra_Custo_Operacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Custo_Operacao.TabIndex = 72
        Me.btn_Regra_Custo_Operacao.Tag = "tag_Regra_Custo_Operacao"
        Me.btn_Regra_Custo_Operacao.Text = "..."
        Me.btn_Regra_Custo_Operacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Custo_Operacao.UseVisualStyleBackColor = True
        '
        'txt_Regra_Custo_Operacao
        '
        Me.txt_Regra_Custo_Operacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Custo_Operacao.Location = New System.Drawing.Point(270, 1028)
        Me.txt_Regra_Custo_Operacao.MaxLength = 150
        Me.txt_Regra_Custo_Operacao.Name = "txt_Regra_Custo_Operacao"
        Me.txt_Regra_Custo_Operacao.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Custo_Operacao.TabIndex = 80
        Me.txt_Regra_Custo_Operacao.Tag = "tag_Regra_Custo_Operacao"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.Location = New System.Drawing.Point(334, 888)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(731, 13)
        Me.Label120.TabIndex = 414
        Me.Label120.Tag = "tag_Gerar_Produto_Ficha_Tecnica"
        Me.Label120.Text = "[  QUANDO GERAR PRODUTOS DA FICHA TÉCNICA  Opção=Gerar Somente Ficha Técnica SERÁ H" &
    "ABILITADA ESSA FUNCIONALIDADE]"
        '
        'lab_Gerar_Obs_Produto_Principal_FT
        '
        Me.lab_Gerar_Obs_Produto_Principal_FT.AutoSize = True
        Me.lab_Gerar_Obs_Produto_Principal_FT.Enabled = False
        Me.lab_Gerar_Obs_Produto_Principal_FT.Location = New System.Drawing.Point(41, 888)
        Me.lab_Gerar_Obs_Produto_Principal_FT.Name = "lab_Gerar_Obs_Produto_Principal_FT"
        Me.lab_Gerar_Obs_Produto_Principal_FT.Size = New System.Drawing.Size(210, 13)
        Me.lab_Gerar_Obs_Produto_Principal_FT.TabIndex = 413
        Me.lab_Gerar_Obs_Produto_Principal_FT.Tag = "tag_Gerar_Obs_Produto_Principal_FT"
        Me.lab_Gerar_Obs_Produto_Principal_FT.Text = "Gerar Obs. Produto Principal Ficha Técnica"
        '
        'cmb_Gerar_Obs_Produto_Principal_FT
        '
        Me.cmb_Gerar_Obs_Produto_Principal_FT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Obs_Produto_Principal_FT.Enabled = False
        Me.cmb_Gerar_Obs_Produto_Principal_FT.FormattingEnabled = True
        Me.cmb_Gerar_Obs_Produto_Principal_FT.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Obs_Produto_Principal_FT.Location = New System.Drawing.Point(270, 884)
        Me.cmb_Gerar_Obs_Produto_Principal_FT.Name = "cmb_Gerar_Obs_Produto_Principal_FT"
        Me.cmb_Gerar_Obs_Produto_Principal_FT.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Obs_Produto_Principal_FT.TabIndex = 68
        Me.cmb_Gerar_Obs_Produto_Principal_FT.Tag = "tag_Gerar_Obs_Produto_Principal_FT"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label118.Location = New System.Drawing.Point(502, 864)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(713, 13)
        Me.Label118.TabIndex = 411
        Me.Label118.Tag = "tag_Gerar_Produto_Ficha_Tecnica"
        Me.Label118.Text = "[ QUANDO SALVAR O ITEM EM NOTAS DE FATURAMENTO O SISTEMA VAI GERAR OS PRODUTOS DA " &
    "FICHA TÉCNICA DO PRODUTO ]"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(48, 864)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(203, 13)
        Me.Label117.TabIndex = 410
        Me.Label117.Tag = "cmb_Gerar_Produto_Ficha_Tecnica"
        Me.Label117.Text = "Gerar Produtos da Ficha Técnica Item NF"
        '
        'cmb_Gerar_Produto_Ficha_Tecnica
        '
        Me.cmb_Gerar_Produto_Ficha_Tecnica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Produto_Ficha_Tecnica.FormattingEnabled = True
        Me.cmb_Gerar_Produto_Ficha_Tecnica.Items.AddRange(New Object() {"Não Gerar", "Gerar Produto Principal e Ficha Técnica", "Gerar Somente Ficha Técnica", "Gerar Somente Produto Principal"})
        Me.cmb_Gerar_Produto_Ficha_Tecnica.Location = New System.Drawing.Point(270, 860)
        Me.cmb_Gerar_Produto_Ficha_Tecnica.Name = "cmb_Gerar_Produto_Ficha_Tecnica"
        Me.cmb_Gerar_Produto_Ficha_Tecnica.Size = New System.Drawing.Size(232, 21)
        Me.cmb_Gerar_Produto_Ficha_Tecnica.TabIndex = 66
        Me.cmb_Gerar_Produto_Ficha_Tecnica.Tag = "tag_Gerar_Produto_Ficha_Tecnica"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(52, 815)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(197, 13)
        Me.Label116.TabIndex = 408
        Me.Label116.Tag = "v"
        Me.Label116.Text = "Importar ICMS/ICMS ST. Conforme XML"
        '
        'cmb_Importar_ICMS_Conforme_XML_NFe
        '
        Me.cmb_Importar_ICMS_Conforme_XML_NFe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Importar_ICMS_Conforme_XML_NFe.FormattingEnabled = True
        Me.cmb_Importar_ICMS_Conforme_XML_NFe.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Importar_ICMS_Conforme_XML_NFe.Location = New System.Drawing.Point(270, 812)
        Me.cmb_Importar_ICMS_Conforme_XML_NFe.Name = "cmb_Importar_ICMS_Conforme_XML_NFe"
        Me.cmb_Importar_ICMS_Conforme_XML_NFe.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Importar_ICMS_Conforme_XML_NFe.TabIndex = 64
        Me.cmb_Importar_ICMS_Conforme_XML_NFe.Tag = "tag_Importar_ICMS_Conforme_XML_NFe"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(26, 792)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(225, 13)
        Me.Label115.TabIndex = 406
        Me.Label115.Tag = "tag_Validar_Pauta_Acima_Valor"
        Me.Label115.Text = "Utilizar Valor de Pauta com Venda Acima Valor"
        '
        'cmb_Validar_Pauta_Acima_Valor
        '
        Me.cmb_Validar_Pauta_Acima_Valor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Pauta_Acima_Valor.FormattingEnabled = True
        Me.cmb_Validar_Pauta_Acima_Valor.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Pauta_Acima_Valor.Location = New System.Drawing.Point(270, 788)
        Me.cmb_Validar_Pauta_Acima_Valor.Name = "cmb_Validar_Pauta_Acima_Valor"
        Me.cmb_Validar_Pauta_Acima_Valor.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Pauta_Acima_Valor.TabIndex = 62
        Me.cmb_Validar_Pauta_Acima_Valor.Tag = "tag_Validar_Pauta_Acima_Valor"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(59, 768)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(192, 13)
        Me.Label113.TabIndex = 404
        Me.Label113.Tag = "tag_Detalhar_Veiculos_Novos_NFe"
        Me.Label113.Text = "Detalhar Veículos Novos Envio de NF-e"
        '
        'cmb_Detalhar_Veiculos_Novos_NFe
        '
        Me.cmb_Detalhar_Veiculos_Novos_NFe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Veiculos_Novos_NFe.FormattingEnabled = True
        Me.cmb_Detalhar_Veiculos_Novos_NFe.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Veiculos_Novos_NFe.Location = New System.Drawing.Point(270, 764)
        Me.cmb_Detalhar_Veiculos_Novos_NFe.Name = "cmb_Detalhar_Veiculos_Novos_NFe"
        Me.cmb_Detalhar_Veiculos_Novos_NFe.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Veiculos_Novos_NFe.TabIndex = 60
        Me.cmb_Detalhar_Veiculos_Novos_NFe.Tag = "tag_Detalhar_Veiculos_Novos_NFe"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(109, 744)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(142, 13)
        Me.Label105.TabIndex = 392
        Me.Label105.Tag = "tag_Operacao_Combustivel"
        Me.Label105.Text = "Operação com Combustíveis"
        '
        'cmb_Operacao_Combustivel
        '
        Me.cmb_Operacao_Combustivel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Operacao_Combustivel.FormattingEnabled = True
        Me.cmb_Operacao_Combustivel.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Operacao_Combustivel.Location = New System.Drawing.Point(270, 740)
        Me.cmb_Operacao_Combustivel.Name = "cmb_Operacao_Combustivel"
        Me.cmb_Operacao_Combustivel.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Operacao_Combustivel.TabIndex = 58
        Me.cmb_Operacao_Combustivel.Tag = "tag_Operacao_Combustivel"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(108, 720)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(143, 13)
        Me.Label102.TabIndex = 390
        Me.Label102.Tag = "tag_CFOP_Padrao_ST_PDV"
        Me.Label102.Text = "Utilizar CFOP Padrão ST ECF"
        '
        'cmb_CFOP_Padrao_ST_PDV
        '
        Me.cmb_CFOP_Padrao_ST_PDV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CFOP_Padrao_ST_PDV.FormattingEnabled = True
        Me.cmb_CFOP_Padrao_ST_PDV.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_CFOP_Padrao_ST_PDV.Location = New System.Drawing.Point(270, 716)
        Me.cmb_CFOP_Padrao_ST_PDV.Name = "cmb_CFOP_Padrao_ST_PDV"
        Me.cmb_CFOP_Padrao_ST_PDV.Size = New System.Drawing.Size(60, 21)
        Me.cmb_CFOP_Padrao_ST_PDV.TabIndex = 56
        Me.cmb_CFOP_Padrao_ST_PDV.Tag = "tag_CFOP_Padrao_ST_PDV"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(123, 1008)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(128, 13)
        Me.Label104.TabIndex = 388
        Me.Label104.Tag = "tag_Regra_Receita_PIS_Cofins"
        Me.Label104.Text = "Regra Receita PIS/Cofins"
        '
        'btn_Regra_Receita_PIS_Cofins
        '
        Me.btn_Regra_Receita_PIS_Cofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Receita_PIS_Cofins.Location = New System.Drawing.Point(896, 1004)
        Me.btn_Regra_Receita_PIS_Cofins.Name = "btn_Regra_Receita_PIS_Cofins"
        Me.btn_Regra_Receita_PIS_Cofins.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Receita_PIS_Cofins.TabIndex = 70
        Me.btn_Regra_Receita_PIS_Cofins.Tag = "tag_Regra_Receita_PIS_Cofins"
        Me.btn_Regra_Receita_PIS_Cofins.Text = "..."
        Me.btn_Regra_Receita_PIS_Cofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Receita_PIS_Cofins.UseVisualStyleBackColor = True
        '
        'txt_Regra_Receita_PIS_Cofins
        '
        Me.txt_Regra_Receita_PIS_Cofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Receita_PIS_Cofins.Location = New System.Drawing.Point(270, 1004)
        Me.txt_Regra_Receita_PIS_Cofins.MaxLength = 150
        Me.txt_Regra_Receita_PIS_Cofins.Name = "txt_Regra_Receita_PIS_Cofins"
        Me.txt_Regra_Receita_PIS_Cofins.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Receita_PIS_Cofins.TabIndex = 78
        Me.txt_Regra_Receita_PIS_Cofins.Tag = "tag_Regra_Receita_PIS_Cofins"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(50, 696)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(201, 13)
        Me.Label91.TabIndex = 358
        Me.Label91.Tag = "tag_Deduzir_Desconto_Rateado_Impostos_Servicos"
        Me.Label91.Text = "Deduz Desc. Rateado Impostos Serviços"
        '
        'cmb_Deduzir_Desconto_Rateado_Impostos_Servicos
        '
        Me.cmb_Deduzir_Desconto_Rateado_Impostos_Servicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Deduzir_Desconto_Rateado_Impostos_Servicos.FormattingEnabled = True
        Me.cmb_Deduzir_Desconto_Rateado_Impostos_Servicos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Deduzir_Desconto_Rateado_Impostos_Servicos.Location = New System.Drawing.Point(270, 692)
        Me.cmb_Deduzir_Desconto_Rateado_Impostos_Servicos.Name = "cmb_Deduzir_Desconto_Rateado_Impostos_Servicos"
        Me.cmb_Deduzir_Desconto_Rateado_Impostos_Servicos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Deduzir_Desconto_Rateado_Impostos_Servicos.TabIndex = 54
        Me.cmb_Deduzir_Desconto_Rateado_Impostos_Servicos.Tag = "tag_Deduzir_Desconto_Rateado_Impostos_Servicos"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(228, 144)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(23, 13)
        Me.Label56.TabIndex = 354
        Me.Label56.Text = "ISS"
        '
        'cmb_ISS
        '
        Me.cmb_ISS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ISS.FormattingEnabled = True
        Me.cmb_ISS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ISS.Location = New System.Drawing.Point(270, 140)
        Me.cmb_ISS.Name = "cmb_ISS"
        Me.cmb_ISS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ISS.TabIndex = 10
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(133, 360)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(118, 13)
        Me.Label87.TabIndex = 352
        Me.Label87.Text = "Somar Valor II Total NF"
        '
        'cmb_Soma_II_Total_NF
        '
        Me.cmb_Soma_II_Total_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Soma_II_Total_NF.FormattingEnabled = True
        Me.cmb_Soma_II_Total_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Soma_II_Total_NF.Location = New System.Drawing.Point(270, 356)
        Me.cmb_Soma_II_Total_NF.Name = "cmb_Soma_II_Total_NF"
        Me.cmb_Soma_II_Total_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Soma_II_Total_NF.TabIndex = 28
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(59, 984)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(192, 13)
        Me.Label79.TabIndex = 330
        Me.Label79.Tag = "tag_Regra_OBS_Item"
        Me.Label79.Text = "Regra Observação Detalhamento Item"
        '
        'btn_Regra_OBS_Item
        '
        Me.btn_Regra_OBS_Item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_OBS_Item.Location = New System.Drawing.Point(896, 980)
        Me.btn_Regra_OBS_Item.Name = "btn_Regra_OBS_Item"
        Me.btn_Regra_OBS_Item.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_OBS_Item.TabIndex = 68
        Me.btn_Regra_OBS_Item.Tag = "tag_Regra_OBS_Item"
        Me.btn_Regra_OBS_Item.Text = "..."
        Me.btn_Regra_OBS_Item.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_OBS_Item.UseVisualStyleBackColor = True
        '
        'txt_Regra_OBS_Item
        '
        Me.txt_Regra_OBS_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_OBS_Item.Location = New System.Drawing.Point(270, 980)
        Me.txt_Regra_OBS_Item.MaxLength = 150
        Me.txt_Regra_OBS_Item.Name = "txt_Regra_OBS_Item"
        Me.txt_Regra_OBS_Item.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_OBS_Item.TabIndex = 76
        Me.txt_Regra_OBS_Item.Tag = "tag_Regra_OBS_Item"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(55, 960)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(196, 13)
        Me.Label73.TabIndex = 319
        Me.Label73.Tag = "tag_Regra_OBS_NF"
        Me.Label73.Text = "Regra Observação Emissão/Entrada NF"
        '
        'btn_Regra_OBS_NF
        '
        Me.btn_Regra_OBS_NF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_OBS_NF.Location = New System.Drawing.Point(896, 955)
        Me.btn_Regra_OBS_NF.Name = "btn_Regra_OBS_NF"
        Me.btn_Regra_OBS_NF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_OBS_NF.TabIndex = 66
        Me.btn_Regra_OBS_NF.Tag = "tag_Regra_OBS_NF"
        Me.btn_Regra_OBS_NF.Text = "..."
        Me.btn_Regra_OBS_NF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_OBS_NF.UseVisualStyleBackColor = True
        '
        'txt_Regra_OBS_NF
        '
        Me.txt_Regra_OBS_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_OBS_NF.Location = New System.Drawing.Point(270, 956)
        Me.txt_Regra_OBS_NF.MaxLength = 150
        Me.txt_Regra_OBS_NF.Name = "txt_Regra_OBS_NF"
        Me.txt_Regra_OBS_NF.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_OBS_NF.TabIndex = 74
        Me.txt_Regra_OBS_NF.Tag = "tag_Regra_OBS_NF"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(123, 432)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(128, 13)
        Me.Label69.TabIndex = 312
        Me.Label69.Text = "Atualizar Valor Reposição"
        '
        'cmb_Atualiza_Valor_Reposicao
        '
        Me.cmb_Atualiza_Valor_Reposicao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Valor_Reposicao.FormattingEnabled = True
        Me.cmb_Atualiza_Valor_Reposicao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Valor_Reposicao.Location = New System.Drawing.Point(270, 428)
        Me.cmb_Atualiza_Valor_Reposicao.Name = "cmb_Atualiza_Valor_Reposicao"
        Me.cmb_Atualiza_Valor_Reposicao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Valor_Reposicao.TabIndex = 32
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(60, 936)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(191, 13)
        Me.Label74.TabIndex = 310
        Me.Label74.Tag = "tag_Regra_Custo_Final"
        Me.Label74.Text = "Regra Atualização Custo Final Produto"
        '
        'btn_PesqRegra_Custo_Final
        '
        Me.btn_PesqRegra_Custo_Final.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PesqRegra_Custo_Final.Location = New System.Drawing.Point(896, 931)
        Me.btn_PesqRegra_Custo_Final.Name = "btn_PesqRegra_Custo_Final"
        Me.btn_PesqRegra_Custo_Final.Size = New System.Drawing.Size(25, 23)
        Me.btn_PesqRegra_Custo_Final.TabIndex = 64
        Me.btn_PesqRegra_Custo_Final.Tag = "tag_Regra_Custo_Final"
        Me.btn_PesqRegra_Custo_Final.Text = "..."
        Me.btn_PesqRegra_Custo_Final.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PesqRegra_Custo_Final.UseVisualStyleBackColor = True
        '
        'txt_Regra_Custo_Final
        '
        Me.txt_Regra_Custo_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Custo_Final.Location = New System.Drawing.Point(270, 932)
        Me.txt_Regra_Custo_Final.MaxLength = 150
        Me.txt_Regra_Custo_Final.Name = "txt_Regra_Custo_Final"
        Me.txt_Regra_Custo_Final.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Custo_Final.TabIndex = 72
        Me.txt_Regra_Custo_Final.Tag = "tag_Regra_Custo_Final"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(85, 528)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(166, 13)
        Me.Label68.TabIndex = 251
        Me.Label68.Text = "Exibir em Relatórios Faturamento"
        '
        'cmb_Rel_Faturamento
        '
        Me.cmb_Rel_Faturamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Rel_Faturamento.FormattingEnabled = True
        Me.cmb_Rel_Faturamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Rel_Faturamento.Location = New System.Drawing.Point(270, 524)
        Me.cmb_Rel_Faturamento.Name = "cmb_Rel_Faturamento"
        Me.cmb_Rel_Faturamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Rel_Faturamento.TabIndex = 40
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(83, 672)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(168, 13)
        Me.Label66.TabIndex = 249
        Me.Label66.Tag = "tag_Total_Produto_Total_NFe"
        Me.Label66.Text = "Total Produto faz Parte Total NFe"
        '
        'cmb_Total_Produto_Total_NFe
        '
        Me.cmb_Total_Produto_Total_NFe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Total_Produto_Total_NFe.FormattingEnabled = True
        Me.cmb_Total_Produto_Total_NFe.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Total_Produto_Total_NFe.Location = New System.Drawing.Point(270, 668)
        Me.cmb_Total_Produto_Total_NFe.Name = "cmb_Total_Produto_Total_NFe"
        Me.cmb_Total_Produto_Total_NFe.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Total_Produto_Total_NFe.TabIndex = 52
        Me.cmb_Total_Produto_Total_NFe.Tag = "tag_Total_Produto_Total_NFe"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(97, 647)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(152, 13)
        Me.Label65.TabIndex = 247
        Me.Label65.Tag = "tag_Desabilita_Calculo_Impostos"
        Me.Label65.Text = "Desabilita Cálculo de Impostos"
        '
        'cmb_Desabilita_Calculo_Impostos
        '
        Me.cmb_Desabilita_Calculo_Impostos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Desabilita_Calculo_Impostos.FormattingEnabled = True
        Me.cmb_Desabilita_Calculo_Impostos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Desabilita_Calculo_Impostos.Location = New System.Drawing.Point(270, 644)
        Me.cmb_Desabilita_Calculo_Impostos.Name = "cmb_Desabilita_Calculo_Impostos"
        Me.cmb_Desabilita_Calculo_Impostos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Desabilita_Calculo_Impostos.TabIndex = 50
        Me.cmb_Desabilita_Calculo_Impostos.Tag = "tag_Desabilita_Calculo_Impostos"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(127, 624)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(124, 13)
        Me.Label61.TabIndex = 243
        Me.Label61.Text = "Natureza de Exportação"
        '
        'cmb_Exportacao
        '
        Me.cmb_Exportacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exportacao.FormattingEnabled = True
        Me.cmb_Exportacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exportacao.Location = New System.Drawing.Point(270, 620)
        Me.cmb_Exportacao.Name = "cmb_Exportacao"
        Me.cmb_Exportacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exportacao.TabIndex = 48
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label169.Location = New System.Drawing.Point(157, 1152)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(90, 13)
        Me.Label169.TabIndex = 239
        Me.Label169.Tag = ""
        Me.Label169.Text = "% CSLL Produtos"
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.Location = New System.Drawing.Point(155, 1128)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(91, 13)
        Me.Label166.TabIndex = 239
        Me.Label166.Tag = ""
        Me.Label166.Text = "% IRRF Produtos"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(135, 912)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(116, 13)
        Me.Label59.TabIndex = 239
        Me.Label59.Tag = "tag_prDiferimento"
        Me.Label59.Text = "Percentual Diferimento"
        '
        'txt_PrCSLLProduto
        '
        Me.txt_PrCSLLProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCSLLProduto.Location = New System.Drawing.Point(270, 1148)
        Me.txt_PrCSLLProduto.Name = "txt_PrCSLLProduto"
        Me.txt_PrCSLLProduto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCSLLProduto.TabIndex = 90
        Me.txt_PrCSLLProduto.Tag = "tag_prCSSLProduto"
        Me.txt_PrCSLLProduto.Text = "0,00"
        Me.txt_PrCSLLProduto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_PrIRRFProduto
        '
        Me.txt_PrIRRFProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrIRRFProduto.Location = New System.Drawing.Point(270, 1124)
        Me.txt_PrIRRFProduto.Name = "txt_PrIRRFProduto"
        Me.txt_PrIRRFProduto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrIRRFProduto.TabIndex = 88
        Me.txt_PrIRRFProduto.Tag = "tag_prIRRFProduto"
        Me.txt_PrIRRFProduto.Text = "0,00"
        Me.txt_PrIRRFProduto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_PrDiferimento
        '
        Me.txt_PrDiferimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDiferimento.Location = New System.Drawing.Point(270, 908)
        Me.txt_PrDiferimento.Name = "txt_PrDiferimento"
        Me.txt_PrDiferimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDiferimento.TabIndex = 70
        Me.txt_PrDiferimento.Tag = "tag_prDiferimento"
        Me.txt_PrDiferimento.Text = "0,00000"
        Me.txt_PrDiferimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(124, 601)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(127, 13)
        Me.Label57.TabIndex = 180
        Me.Label57.Text = "Movimenta Limite Crédito"
        '
        'cmb_Movimenta_Limite_Credito
        '
        Me.cmb_Movimenta_Limite_Credito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Movimenta_Limite_Credito.FormattingEnabled = True
        Me.cmb_Movimenta_Limite_Credito.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Movimenta_Limite_Credito.Location = New System.Drawing.Point(270, 596)
        Me.cmb_Movimenta_Limite_Credito.Name = "cmb_Movimenta_Limite_Credito"
        Me.cmb_Movimenta_Limite_Credito.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Movimenta_Limite_Credito.TabIndex = 46
        '
        'txt_TipoDoc
        '
        Me.txt_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc.Location = New System.Drawing.Point(270, 572)
        Me.txt_TipoDoc.Name = "txt_TipoDoc"
        Me.txt_TipoDoc.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoDoc.TabIndex = 44
        Me.txt_TipoDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_TipoDoc
        '
        Me.lab_TipoDoc.AutoSize = True
        Me.lab_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_TipoDoc.Location = New System.Drawing.Point(167, 576)
        Me.lab_TipoDoc.Name = "lab_TipoDoc"
        Me.lab_TipoDoc.Size = New System.Drawing.Size(84, 13)
        Me.lab_TipoDoc.TabIndex = 178
        Me.lab_TipoDoc.Text = "Tipo Documento"
        '
        'btn_TipoDoc
        '
        Me.btn_TipoDoc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoDoc.Location = New System.Drawing.Point(330, 571)
        Me.btn_TipoDoc.Name = "btn_TipoDoc"
        Me.btn_TipoDoc.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoDoc.TabIndex = 34
        Me.btn_TipoDoc.TabStop = False
        Me.btn_TipoDoc.Text = "..."
        Me.btn_TipoDoc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoDoc.UseVisualStyleBackColor = True
        '
        'lbl_TipoDoc
        '
        Me.lbl_TipoDoc.AutoSize = True
        Me.lbl_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoDoc.Location = New System.Drawing.Point(357, 576)
        Me.lbl_TipoDoc.Name = "lbl_TipoDoc"
        Me.lbl_TipoDoc.Size = New System.Drawing.Size(123, 13)
        Me.lbl_TipoDoc.TabIndex = 175
        Me.lbl_TipoDoc.Text = "TIPO DE DOCUMENTO"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(179, 552)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 174
        Me.Label5.Text = "Venda Ordem"
        '
        'cmb_Venda_Ordem
        '
        Me.cmb_Venda_Ordem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Venda_Ordem.FormattingEnabled = True
        Me.cmb_Venda_Ordem.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Venda_Ordem.Location = New System.Drawing.Point(270, 548)
        Me.cmb_Venda_Ordem.Name = "cmb_Venda_Ordem"
        Me.cmb_Venda_Ordem.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Venda_Ordem.TabIndex = 42
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(116, 503)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 13)
        Me.Label4.TabIndex = 172
        Me.Label4.Text = "Exibir em Relatórios Fiscais"
        '
        'cmb_Rel_Fiscal
        '
        Me.cmb_Rel_Fiscal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Rel_Fiscal.FormattingEnabled = True
        Me.cmb_Rel_Fiscal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Rel_Fiscal.Location = New System.Drawing.Point(270, 500)
        Me.cmb_Rel_Fiscal.Name = "cmb_Rel_Fiscal"
        Me.cmb_Rel_Fiscal.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Rel_Fiscal.TabIndex = 38
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(221, 120)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(30, 13)
        Me.Label48.TabIndex = 170
        Me.Label48.Text = "CSLL"
        '
        'cmb_CSLL
        '
        Me.cmb_CSLL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CSLL.FormattingEnabled = True
        Me.cmb_CSLL.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_CSLL.Location = New System.Drawing.Point(270, 116)
        Me.cmb_CSLL.Name = "cmb_CSLL"
        Me.cmb_CSLL.Size = New System.Drawing.Size(60, 21)
        Me.cmb_CSLL.TabIndex = 8
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(183, 96)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(68, 13)
        Me.Label46.TabIndex = 168
        Me.Label46.Text = "INSS Serviço"
        '
        'cmb_INSS_Servico
        '
        Me.cmb_INSS_Servico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_INSS_Servico.FormattingEnabled = True
        Me.cmb_INSS_Servico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_INSS_Servico.Location = New System.Drawing.Point(270, 92)
        Me.cmb_INSS_Servico.Name = "cmb_INSS_Servico"
        Me.cmb_INSS_Servico.Size = New System.Drawing.Size(60, 21)
        Me.cmb_INSS_Servico.TabIndex = 6
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(132, 480)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(119, 13)
        Me.Label44.TabIndex = 166
        Me.Label44.Text = "Regra Venda SubGrupo"
        '
        'cmb_RegraVenda_SubGrupo
        '
        Me.cmb_RegraVenda_SubGrupo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_RegraVenda_SubGrupo.FormattingEnabled = True
        Me.cmb_RegraVenda_SubGrupo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_RegraVenda_SubGrupo.Location = New System.Drawing.Point(270, 476)
        Me.cmb_RegraVenda_SubGrupo.Name = "cmb_RegraVenda_SubGrupo"
        Me.cmb_RegraVenda_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_RegraVenda_SubGrupo.TabIndex = 36
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(205, 456)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(46, 13)
        Me.Label42.TabIndex = 164
        Me.Label42.Text = "Royaltie"
        '
        'cmb_Royaltie
        '
        Me.cmb_Royaltie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Royaltie.FormattingEnabled = True
        Me.cmb_Royaltie.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Royaltie.Location = New System.Drawing.Point(270, 452)
        Me.cmb_Royaltie.Name = "cmb_Royaltie"
        Me.cmb_Royaltie.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Royaltie.TabIndex = 34
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(116, 408)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(135, 13)
        Me.Label40.TabIndex = 162
        Me.Label40.Text = "Atualizar Vl. Venda Markup"
        '
        'cmb_CAL_PRECO_VENDA_MARKUP
        '
        Me.cmb_CAL_PRECO_VENDA_MARKUP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CAL_PRECO_VENDA_MARKUP.FormattingEnabled = True
        Me.cmb_CAL_PRECO_VENDA_MARKUP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_CAL_PRECO_VENDA_MARKUP.Location = New System.Drawing.Point(270, 404)
        Me.cmb_CAL_PRECO_VENDA_MARKUP.Name = "cmb_CAL_PRECO_VENDA_MARKUP"
        Me.cmb_CAL_PRECO_VENDA_MARKUP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_CAL_PRECO_VENDA_MARKUP.TabIndex = 30
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(121, 336)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(130, 13)
        Me.Label36.TabIndex = 157
        Me.Label36.Text = "II Imposto de Importação"
        '
        'cmb_II
        '
        Me.cmb_II.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_II.FormattingEnabled = True
        Me.cmb_II.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_II.Location = New System.Drawing.Point(270, 332)
        Me.cmb_II.Name = "cmb_II"
        Me.cmb_II.Size = New System.Drawing.Size(60, 21)
        Me.cmb_II.TabIndex = 26
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(82, 312)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(169, 13)
        Me.Label16.TabIndex = 155
        Me.Label16.Text = "Informar Conta Contábil Entradas"
        '
        'cmb_Informar_Conta_Entradas
        '
        Me.cmb_Informar_Conta_Entradas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Informar_Conta_Entradas.FormattingEnabled = True
        Me.cmb_Informar_Conta_Entradas.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Informar_Conta_Entradas.Location = New System.Drawing.Point(270, 308)
        Me.cmb_Informar_Conta_Entradas.Name = "cmb_Informar_Conta_Entradas"
        Me.cmb_Informar_Conta_Entradas.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Informar_Conta_Entradas.TabIndex = 24
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(136, 288)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(115, 13)
        Me.Label35.TabIndex = 153
        Me.Label35.Text = "Integrar Contabilidade"
        '
        'cmb_Contabilidade
        '
        Me.cmb_Contabilidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Contabilidade.FormattingEnabled = True
        Me.cmb_Contabilidade.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Contabilidade.Location = New System.Drawing.Point(270, 284)
        Me.cmb_Contabilidade.Name = "cmb_Contabilidade"
        Me.cmb_Contabilidade.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Contabilidade.TabIndex = 22
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(190, 72)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(61, 13)
        Me.Label28.TabIndex = 151
    End Sub


End Class
