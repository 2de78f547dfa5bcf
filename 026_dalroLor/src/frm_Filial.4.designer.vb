Partial Class frm_Filial
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Label69.Name = "Label69"
        Label69.Size = New System.Drawing.Size(125, 13)
        Label69.TabIndex = 256
        Label69.Text = "Sincronização com E-Doc"
        pnl_Habilitar_Personalizar_Menu.Controls.Add(Me.cmb_Habilitar_Personalizar_Menu)
        pnl_Habilitar_Personalizar_Menu.Controls.Add(Me.Label65)
        pnl_Habilitar_Personalizar_Menu.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Habilitar_Personalizar_Menu.Location = New System.Drawing.Point(0, 1502)
        pnl_Habilitar_Personalizar_Menu.Name = "pnl_Habilitar_Personalizar_Menu"
        pnl_Habilitar_Personalizar_Menu.Size = New System.Drawing.Size(1260, 24)
        pnl_Habilitar_Personalizar_Menu.TabIndex = 60
        '
        'cmb_Habilitar_Personalizar_Menu
        '
        Me.cmb_Habilitar_Personalizar_Menu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Habilitar_Personalizar_Menu.FormattingEnabled = True
        Me.cmb_Habilitar_Personalizar_Menu.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Habilitar_Personalizar_Menu.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Habilitar_Personalizar_Menu.Name = "cmb_Habilitar_Personalizar_Menu"
        Me.cmb_Habilitar_Personalizar_Menu.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Habilitar_Personalizar_Menu.TabIndex = 65
        Me.cmb_Habilitar_Personalizar_Menu.Tag = "tag_Habilitar_Personalizar_Menu"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(123, 7)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(164, 13)
        Me.Label65.TabIndex = 310
        Me.Label65.Tag = "tag_Habilitar_Personalizar_Menu"
        Me.Label65.Text = "Habilitar Personalização de Menu"
        '
        'Panel41
        '
        Panel41.Controls.Add(Me.cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca)
        Panel41.Controls.Add(Me.Label77)
        Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Panel41.Location = New System.Drawing.Point(0, 1478)
        Panel41.Name = "Panel41"
        Panel41.Size = New System.Drawing.Size(1260, 24)
        Panel41.TabIndex = 60
        '
        'cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca
        '
        Me.cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca.FormattingEnabled = True
        Me.cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca.Name = "cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca"
        Me.cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca.TabIndex = 65
        Me.cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca.Tag = "tag_Validar_Licenca_PF_Entidade_Sem_Licenca"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(62, 6)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(224, 13)
        Me.Label77.TabIndex = 310
        Me.Label77.Tag = ""
        Me.Label77.Text = "Validar Licença Exército Entidade sem Licença"
        '
        'Panel51
        '
        Panel51.Controls.Add(Me.cmb_Validar_Licenca_PF_Entidade_Sem_Licenca)
        Panel51.Controls.Add(Me.Label57)
        Panel51.Dock = System.Windows.Forms.DockStyle.Top
        Panel51.Location = New System.Drawing.Point(0, 1454)
        Panel51.Name = "Panel51"
        Panel51.Size = New System.Drawing.Size(1260, 24)
        Panel51.TabIndex = 59
        '
        'cmb_Validar_Licenca_PF_Entidade_Sem_Licenca
        '
        Me.cmb_Validar_Licenca_PF_Entidade_Sem_Licenca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Licenca_PF_Entidade_Sem_Licenca.FormattingEnabled = True
        Me.cmb_Validar_Licenca_PF_Entidade_Sem_Licenca.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Licenca_PF_Entidade_Sem_Licenca.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Validar_Licenca_PF_Entidade_Sem_Licenca.Name = "cmb_Validar_Licenca_PF_Entidade_Sem_Licenca"
        Me.cmb_Validar_Licenca_PF_Entidade_Sem_Licenca.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Licenca_PF_Entidade_Sem_Licenca.TabIndex = 65
        Me.cmb_Validar_Licenca_PF_Entidade_Sem_Licenca.Tag = "tag_Validar_Licenca_PF_Entidade_Sem_Licenca"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(36, 7)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(253, 13)
        Me.Label57.TabIndex = 310
        Me.Label57.Tag = "tag_Validar_Licenca_PF_Entidade_Sem_Licenca"
        Me.Label57.Text = "Validar Licença Polícia Federal Entidade sem Licença"
        '
        'Panel50
        '
        Panel50.Controls.Add(Me.cmb_Usar_Plano_Padrao_Integracao_Contabil)
        Panel50.Controls.Add(Me.Label23)
        Panel50.Dock = System.Windows.Forms.DockStyle.Top
        Panel50.Location = New System.Drawing.Point(0, 1430)
        Panel50.Name = "Panel50"
        Panel50.Size = New System.Drawing.Size(1260, 24)
        Panel50.TabIndex = 58
        '
        'Panel49
        '
        Panel49.Controls.Add(Me.cmb_Regima_Apuracao_Custos)
        Panel49.Controls.Add(Me.Label5)
        Panel49.Dock = System.Windows.Forms.DockStyle.Top
        Panel49.Location = New System.Drawing.Point(0, 1406)
        Panel49.Name = "Panel49"
        Panel49.Size = New System.Drawing.Size(1260, 24)
        Panel49.TabIndex = 57
        '
        'Panel48
        '
        Panel48.Controls.Add(Me.cmb_Data_Hora_NF)
        Panel48.Controls.Add(Me.Label52)
        Panel48.Dock = System.Windows.Forms.DockStyle.Top
        Panel48.Location = New System.Drawing.Point(0, 1382)
        Panel48.Name = "Panel48"
        Panel48.Size = New System.Drawing.Size(1260, 24)
        Panel48.TabIndex = 56
        '
        'Panel47
        '
        Panel47.Controls.Add(Me.cmb_Forma_Faturamento_Orcamento)
        Panel47.Controls.Add(Me.Label56)
        Panel47.Dock = System.Windows.Forms.DockStyle.Top
        Panel47.Location = New System.Drawing.Point(0, 1358)
        Panel47.Name = "Panel47"
        Panel47.Size = New System.Drawing.Size(1260, 24)
        Panel47.TabIndex = 55
        '
        'cmb_Forma_Faturamento_Orcamento
        '
        Me.cmb_Forma_Faturamento_Orcamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Forma_Faturamento_Orcamento.FormattingEnabled = True
        Me.cmb_Forma_Faturamento_Orcamento.Items.AddRange(New Object() {"Agrupado", "Individual"})
        Me.cmb_Forma_Faturamento_Orcamento.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Forma_Faturamento_Orcamento.Name = "cmb_Forma_Faturamento_Orcamento"
        Me.cmb_Forma_Faturamento_Orcamento.Size = New System.Drawing.Size(135, 21)
        Me.cmb_Forma_Faturamento_Orcamento.TabIndex = 61
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(131, 7)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(158, 13)
        Me.Label56.TabIndex = 308
        Me.Label56.Text = "Forma Faturamento Orçamento"
        '
        'Panel46
        '
        Panel46.Controls.Add(Me.cmb_Forma_Faturamento_OS)
        Panel46.Controls.Add(Me.Label53)
        Panel46.Dock = System.Windows.Forms.DockStyle.Top
        Panel46.Location = New System.Drawing.Point(0, 1334)
        Panel46.Name = "Panel46"
        Panel46.Size = New System.Drawing.Size(1260, 24)
        Panel46.TabIndex = 54
        '
        'Panel45
        '
        Panel45.Controls.Add(Me.txt_NrRenasem)
        Panel45.Controls.Add(Me.Label51)
        Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Panel45.Location = New System.Drawing.Point(0, 1310)
        Panel45.Name = "Panel45"
        Panel45.Size = New System.Drawing.Size(1260, 24)
        Panel45.TabIndex = 53
        '
        'Panel44
        '
        Panel44.Controls.Add(Me.cmb_Recepcao_NFSe)
        Panel44.Controls.Add(Me.Label49)
        Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Panel44.Location = New System.Drawing.Point(0, 1286)
        Panel44.Name = "Panel44"
        Panel44.Size = New System.Drawing.Size(1260, 24)
        Panel44.TabIndex = 52
        '
        'Panel43
        '
        Panel43.Controls.Add(Me.cmb_Nome_Venda_Produto_EmissaoNF)
        Panel43.Controls.Add(Me.Label21)
        Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Panel43.Location = New System.Drawing.Point(0, 1262)
        Panel43.Name = "Panel43"
        Panel43.Size = New System.Drawing.Size(1260, 24)
        Panel43.TabIndex = 51
        '
        'Panel42
        '
        Panel42.Controls.Add(Me.txt_Tabela_Preco)
        Panel42.Controls.Add(Me.lbl_Tabela_Preco)
        Panel42.Controls.Add(Me.btn_Tabela_Preco)
        Panel42.Controls.Add(Me.Label9)
        Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Panel42.Location = New System.Drawing.Point(0, 1238)
        Panel42.Name = "Panel42"
        Panel42.Size = New System.Drawing.Size(1260, 24)
        Panel42.TabIndex = 50
        '
        'Panel39
        '
        Panel39.Controls.Add(Me.txt_URLWebService)
        Panel39.Controls.Add(Me.lab_URLWebService)
        Panel39.Controls.Add(Me.btn_Testar_URL_WS)
        Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Panel39.Location = New System.Drawing.Point(0, 1214)
        Panel39.Name = "Panel39"
        Panel39.Size = New System.Drawing.Size(1260, 24)
        Panel39.TabIndex = 47
        '
        'Panel38
        '
        Panel38.Controls.Add(Me.cmb_Integra_WebService)
        Panel38.Controls.Add(Me.lab_Integra_WebService)
        Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Panel38.Location = New System.Drawing.Point(0, 1190)
        Panel38.Name = "Panel38"
        Panel38.Size = New System.Drawing.Size(1260, 24)
        Panel38.TabIndex = 46
        '
        'Panel37
        '
        Panel37.Controls.Add(Me.cmb_Metodo_ST_Base)
        Panel37.Controls.Add(Me.Label8)
        Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Panel37.Location = New System.Drawing.Point(0, 1166)
        Panel37.Name = "Panel37"
        Panel37.Size = New System.Drawing.Size(1260, 24)
        Panel37.TabIndex = 45
        '
        'Panel36
        '
        Panel36.Controls.Add(Me.cmb_Metodo_ST)
        Panel36.Controls.Add(Me.Label42)
        Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Panel36.Location = New System.Drawing.Point(0, 1142)
        Panel36.Name = "Panel36"
        Panel36.Size = New System.Drawing.Size(1260, 24)
        Panel36.TabIndex = 44
        '
        'Panel35
        '
        Panel35.Controls.Add(Me.txt_NrSeapa)
        Panel35.Controls.Add(Me.Label37)
        Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Panel35.Location = New System.Drawing.Point(0, 1118)
        Panel35.Name = "Panel35"
        Panel35.Size = New System.Drawing.Size(1260, 24)
        Panel35.TabIndex = 43
        '
        'Panel34
        '
        Panel34.Controls.Add(Me.txt_Nome_NFOutras)
        Panel34.Controls.Add(Me.Label36)
        Panel34.Controls.Add(Me.btn_Nome_NFOutras)
        Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Panel34.Location = New System.Drawing.Point(0, 1094)
        Panel34.Name = "Panel34"
        Panel34.Size = New System.Drawing.Size(1260, 24)
        Panel34.TabIndex = 42
        '
        'Panel33
        '
        Panel33.Controls.Add(Me.txt_Nome_NFVendas)
        Panel33.Controls.Add(Me.Label34)
        Panel33.Controls.Add(Me.btn_Nome_NFVendas)
        Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Panel33.Location = New System.Drawing.Point(0, 1070)
        Panel33.Name = "Panel33"
        Panel33.Size = New System.Drawing.Size(1260, 24)
        Panel33.TabIndex = 41
        '
        'Panel32
        '
        Panel32.Controls.Add(Me.cmb_Apuracao_IPI)
        Panel32.Controls.Add(Me.Label38)
        Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Panel32.Location = New System.Drawing.Point(0, 1046)
        Panel32.Name = "Panel32"
        Panel32.Size = New System.Drawing.Size(1260, 24)
        Panel32.TabIndex = 40
        '
        'Panel31
        '
        Panel31.Controls.Add(Me.cmb_AtualizaFicha_Tecnica)
        Panel31.Controls.Add(Me.Label4)
        Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Panel31.Location = New System.Drawing.Point(0, 1022)
        Panel31.Name = "Panel31"
        Panel31.Size = New System.Drawing.Size(1260, 24)
        Panel31.TabIndex = 39
        '
        'Panel30
        '
        Panel30.Controls.Add(Me.cmb_X_Controle_Entrega)
        Panel30.Controls.Add(Me.Label27)
        Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Panel30.Location = New System.Drawing.Point(0, 998)
        Panel30.Name = "Panel30"
        Panel30.Size = New System.Drawing.Size(1260, 24)
        Panel30.TabIndex = 38
        '
        'Panel29
        '
        Panel29.Controls.Add(Me.txt_Contador)
        Panel29.Controls.Add(Me.Label44)
        Panel29.Controls.Add(Me.lbl_Contador)
        Panel29.Controls.Add(Me.btn_Contador)
        Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Panel29.Location = New System.Drawing.Point(0, 974)
        Panel29.Name = "Panel29"
        Panel29.Size = New System.Drawing.Size(1260, 24)
        Panel29.TabIndex = 37
        '
        'Panel27
        '
        Panel27.Controls.Add(Me.cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada)
        Panel27.Controls.Add(Me.Label55)
        Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Panel27.Location = New System.Drawing.Point(0, 950)
        Panel27.Name = "Panel27"
        Panel27.Size = New System.Drawing.Size(1260, 24)
        Panel27.TabIndex = 35
        '
        'cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada
        '
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada.FormattingEnabled = True
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada.Name = "cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada"
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada.TabIndex = 35
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(83, 7)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(206, 13)
        Me.Label55.TabIndex = 306
        Me.Label55.Text = "Nr. Casas Decimais Valor Unitário Entrada"
        '
        'Panel26
        '
        Panel26.Controls.Add(Me.cmb_Nr_Casas_Decimais_Quantidades_Entrada)
        Panel26.Controls.Add(Me.Label43)
        Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Panel26.Location = New System.Drawing.Point(0, 926)
        Panel26.Name = "Panel26"
        Panel26.Size = New System.Drawing.Size(1260, 24)
        Panel26.TabIndex = 34
        '
        'cmb_Nr_Casas_Decimais_Quantidades_Entrada
        '
        Me.cmb_Nr_Casas_Decimais_Quantidades_Entrada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nr_Casas_Decimais_Quantidades_Entrada.FormattingEnabled = True
        Me.cmb_Nr_Casas_Decimais_Quantidades_Entrada.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
        Me.cmb_Nr_Casas_Decimais_Quantidades_Entrada.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Nr_Casas_Decimais_Quantidades_Entrada.Name = "cmb_Nr_Casas_Decimais_Quantidades_Entrada"
        Me.cmb_Nr_Casas_Decimais_Quantidades_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Nr_Casas_Decimais_Quantidades_Entrada.TabIndex = 34
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(86, 7)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(203, 13)
        Me.Label43.TabIndex = 305
        Me.Label43.Text = "Nr. Casas Decimais Quantidades Entrada"
        '
        'Panel25
        '
        Panel25.Controls.Add(Me.cmb_Nr_Casas_Decimais_Valor_Unitario)
        Panel25.Controls.Add(Me.Label25)
        Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Panel25.Location = New System.Drawing.Point(0, 902)
        Panel25.Name = "Panel25"
        Panel25.Size = New System.Drawing.Size(1260, 24)
        Panel25.TabIndex = 33
        '
        'Panel24
        '
        Panel24.Controls.Add(Me.cmb_Nr_Casas_Decimais_Quantidades)
        Panel24.Controls.Add(Me.Label24)
        Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Panel24.Location = New System.Drawing.Point(0, 878)
        Panel24.Name = "Panel24"
        Panel24.Size = New System.Drawing.Size(1260, 24)
        Panel24.TabIndex = 32
        '
        'Panel15
        '
        Panel15.Controls.Add(Me.cmb_Layout_Danfe)
        Panel15.Controls.Add(Me.Label22)
        Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Panel15.Location = New System.Drawing.Point(0, 854)
        Panel15.Name = "Panel15"
        Panel15.Size = New System.Drawing.Size(1260, 24)
        Panel15.TabIndex = 31
        '
        'Panel14
        '
        Panel14.Controls.Add(Me.cmb_Segue_NrNF)
        Panel14.Controls.Add(Me.Label3)
        Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Panel14.Location = New System.Drawing.Point(0, 830)
        Panel14.Name = "Panel14"
        Panel14.Size = New System.Drawing.Size(1260, 24)
        Panel14.TabIndex = 30
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.SystemColors.Control
        Me.Label62.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label62.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(0, 828)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(1260, 2)
        Me.Label62.TabIndex = 1
        Me.Label62.Tag = ""
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel60
        '
        Panel60.Controls.Add(Me.txt_Conta_Contabil_OutrasDeducoes_CP)
        Panel60.Controls.Add(Me.Label66)
        Panel60.Controls.Add(Me.btn_Conta_Contabil_OutrasDeducoes_CP)
        Panel60.Controls.Add(Me.lbl_Conta_CTB_OutrasDeducoes_CP)
        Panel60.Dock = System.Windows.Forms.DockStyle.Top
        Panel60.Location = New System.Drawing.Point(0, 802)
        Panel60.Name = "Panel60"
        Panel60.Size = New System.Drawing.Size(1260, 26)
        Panel60.TabIndex = 29
        '
        'txt_Conta_Contabil_OutrasDeducoes_CP
        '
        Me.txt_Conta_Contabil_OutrasDeducoes_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_OutrasDeducoes_CP.Location = New System.Drawing.Point(304, 4)
        Me.txt_Conta_Contabil_OutrasDeducoes_CP.Name = "txt_Conta_Contabil_OutrasDeducoes_CP"
        Me.txt_Conta_Contabil_OutrasDeducoes_CP.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_OutrasDeducoes_CP.TabIndex = 217
        Me.txt_Conta_Contabil_OutrasDeducoes_CP.Tag = "tag_OutrasDeducoes"
        Me.txt_Conta_Contabil_OutrasDeducoes_CP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(125, 8)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(164, 13)
        Me.Label66.TabIndex = 219
        Me.Label66.Tag = "tag_OutrasDeducoes"
        Me.Label66.Text = "Conta Contábil Outras Deduções"
        '
        'btn_Conta_Contabil_OutrasDeducoes_CP
        '
        Me.btn_Conta_Contabil_OutrasDeducoes_CP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_OutrasDeducoes_CP.Location = New System.Drawing.Point(364, 3)
        Me.btn_Conta_Contabil_OutrasDeducoes_CP.Name = "btn_Conta_Contabil_OutrasDeducoes_CP"
        Me.btn_Conta_Contabil_OutrasDeducoes_CP.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_OutrasDeducoes_CP.TabIndex = 218
        Me.btn_Conta_Contabil_OutrasDeducoes_CP.TabStop = False
        Me.btn_Conta_Contabil_OutrasDeducoes_CP.Tag = "tag_OutrasDeducoes"
        Me.btn_Conta_Contabil_OutrasDeducoes_CP.Text = "..."
        Me.btn_Conta_Contabil_OutrasDeducoes_CP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_OutrasDeducoes_CP.UseVisualStyleBackColor = True
        '
        'lbl_Conta_CTB_OutrasDeducoes_CP
        '
        Me.lbl_Conta_CTB_OutrasDeducoes_CP.AutoSize = True
        Me.lbl_Conta_CTB_OutrasDeducoes_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_OutrasDeducoes_CP.Location = New System.Drawing.Point(391, 8)
        Me.lbl_Conta_CTB_OutrasDeducoes_CP.Name = "lbl_Conta_CTB_OutrasDeducoes_CP"
        Me.lbl_Conta_CTB_OutrasDeducoes_CP.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB_OutrasDeducoes_CP.TabIndex = 220
        Me.lbl_Conta_CTB_OutrasDeducoes_CP.Text = "CONTA CONTABIL"
        '
        'Panel61
        '
        Panel61.Controls.Add(Me.txt_Conta_Contabil_OutrosAcrescimos_CP)
        Panel61.Controls.Add(Me.Label68)
        Panel61.Controls.Add(Me.btn_Conta_Contabil_OutrosAcrescimos_CP)
        Panel61.Controls.Add(Me.lbl_Conta_CTB_OutrosAcrescimos_CP)
        Panel61.Dock = System.Windows.Forms.DockStyle.Top
        Panel61.Location = New System.Drawing.Point(0, 776)
        Panel61.Name = "Panel61"
        Panel61.Size = New System.Drawing.Size(1260, 26)
        Panel61.TabIndex = 28
        '
        'txt_Conta_Contabil_OutrosAcrescimos_CP
        '
        Me.txt_Conta_Contabil_OutrosAcrescimos_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_OutrosAcrescimos_CP.Location = New System.Drawing.Point(304, 4)
        Me.txt_Conta_Contabil_OutrosAcrescimos_CP.Name = "txt_Conta_Contabil_OutrosAcrescimos_CP"
        Me.txt_Conta_Contabil_OutrosAcrescimos_CP.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_OutrosAcrescimos_CP.TabIndex = 217
        Me.txt_Conta_Contabil_OutrosAcrescimos_CP.Tag = "tag_OutrosAcrescimos"
        Me.txt_Conta_Contabil_OutrosAcrescimos_CP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(119, 8)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(170, 13)
        Me.Label68.TabIndex = 219
        Me.Label68.Tag = "tag_OutrosAcrescimos"
        Me.Label68.Text = "Conta Contábil Outros Acréscimos"
        '
        'btn_Conta_Contabil_OutrosAcrescimos_CP
        '
        Me.btn_Conta_Contabil_OutrosAcrescimos_CP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_OutrosAcrescimos_CP.Location = New System.Drawing.Point(364, 3)
        Me.btn_Conta_Contabil_OutrosAcrescimos_CP.Name = "btn_Conta_Contabil_OutrosAcrescimos_CP"
        Me.btn_Conta_Contabil_OutrosAcrescimos_CP.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_OutrosAcrescimos_CP.TabIndex = 218
        Me.btn_Conta_Contabil_OutrosAcrescimos_CP.TabStop = False
        Me.btn_Conta_Contabil_OutrosAcrescimos_CP.Tag = "tag_OutrosAcrescimos"
        Me.btn_Conta_Contabil_OutrosAcrescimos_CP.Text = "..."
        Me.btn_Conta_Contabil_OutrosAcrescimos_CP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_OutrosAcrescimos_CP.UseVisualStyleBackColor = True
        '
        'lbl_Conta_CTB_OutrosAcrescimos_CP
        '
        Me.lbl_Conta_CTB_OutrosAcrescimos_CP.AutoSize = True
        Me.lbl_Conta_CTB_OutrosAcrescimos_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_OutrosAcrescimos_CP.Location = New System.Drawing.Point(391, 8)
        Me.lbl_Conta_CTB_OutrosAcrescimos_CP.Name = "lbl_Conta_CTB_OutrosAcrescimos_CP"
        Me.lbl_Conta_CTB_OutrosAcrescimos_CP.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB_OutrosAcrescimos_CP.TabIndex = 220
        Me.lbl_Conta_CTB_OutrosAcrescimos_CP.Text = "CONTA CONTABIL"
        '
        'pnl_Historico_Multa_Pag
        '
        Me.pnl_Historico_Multa_Pag.Controls.Add(Me.lbl_Historico_Multa_Pag)
        Me.pnl_Historico_Multa_Pag.Controls.Add(Me.txt_Historico_Multa_Pag)
        Me.pnl_Historico_Multa_Pag.Controls.Add(Me.btn_Historico_Multa_Pag)
        Me.pnl_Historico_Multa_Pag.Controls.Add(Me.lab_Historico_Multa_Pag)
        Me.pnl_Historico_Multa_Pag.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Historico_Multa_Pag.Location = New System.Drawing.Point(0, 750)
        Me.pnl_Historico_Multa_Pag.Name = "pnl_Historico_Multa_Pag"
        Me.pnl_Historico_Multa_Pag.Size = New System.Drawing.Size(1260, 26)
        Me.pnl_Historico_Multa_Pag.TabIndex = 27
        '
        'pnl_Conta_CTB_Multa_Pag
        '
        Me.pnl_Conta_CTB_Multa_Pag.Controls.Add(Me.txt_Conta_CTB_Multa_Pag)
        Me.pnl_Conta_CTB_Multa_Pag.Controls.Add(Me.lab_Conta_CTB_Multa_Pag)
        Me.pnl_Conta_CTB_Multa_Pag.Controls.Add(Me.btn_Conta_CTB_Multa_Pag)
        Me.pnl_Conta_CTB_Multa_Pag.Controls.Add(Me.lbl_Conta_CTB_Multa_Pag)
        Me.pnl_Conta_CTB_Multa_Pag.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_CTB_Multa_Pag.Location = New System.Drawing.Point(0, 726)
        Me.pnl_Conta_CTB_Multa_Pag.Name = "pnl_Conta_CTB_Multa_Pag"
        Me.pnl_Conta_CTB_Multa_Pag.Size = New System.Drawing.Size(1260, 24)
        Me.pnl_Conta_CTB_Multa_Pag.TabIndex = 26
        '
        'txt_Conta_CTB_Multa_Pag
        '
        Me.txt_Conta_CTB_Multa_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Multa_Pag.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_CTB_Multa_Pag.Name = "txt_Conta_CTB_Multa_Pag"
        Me.txt_Conta_CTB_Multa_Pag.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Multa_Pag.TabIndex = 0
        Me.txt_Conta_CTB_Multa_Pag.Tag = "tag_Conta_CTB_Multa_Pag"
        Me.txt_Conta_CTB_Multa_Pag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Conta_CTB_Multa_Pag
        '
        Me.lab_Conta_CTB_Multa_Pag.AutoSize = True
        Me.lab_Conta_CTB_Multa_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_CTB_Multa_Pag.Location = New System.Drawing.Point(200, 7)
        Me.lab_Conta_CTB_Multa_Pag.Name = "lab_Conta_CTB_Multa_Pag"
        Me.lab_Conta_CTB_Multa_Pag.Size = New System.Drawing.Size(87, 13)
        Me.lab_Conta_CTB_Multa_Pag.TabIndex = 156
        Me.lab_Conta_CTB_Multa_Pag.Tag = "tag_Conta_CTB_Multa_Pag"
        Me.lab_Conta_CTB_Multa_Pag.Text = "Conta CTB Multa"
        '
        'btn_Conta_CTB_Multa_Pag
        '
        Me.btn_Conta_CTB_Multa_Pag.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Multa_Pag.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_CTB_Multa_Pag.Name = "btn_Conta_CTB_Multa_Pag"
        Me.btn_Conta_CTB_Multa_Pag.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Multa_Pag.TabIndex = 1
        Me.btn_Conta_CTB_Multa_Pag.TabStop = False
        Me.btn_Conta_CTB_Multa_Pag.Tag = "tag_Conta_CTB_Multa_Pag"
        Me.btn_Conta_CTB_Multa_Pag.Text = "..."
        Me.btn_Conta_CTB_Multa_Pag.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Multa_Pag.UseVisualStyleBackColor = True
        '
        'lbl_Conta_CTB_Multa_Pag
        '
        Me.lbl_Conta_CTB_Multa_Pag.AutoSize = True
        Me.lbl_Conta_CTB_Multa_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Multa_Pag.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_CTB_Multa_Pag.Name = "lbl_Conta_CTB_Multa_Pag"
        Me.lbl_Conta_CTB_Multa_Pag.Size = New System.Drawing.Size(184, 13)
        Me.lbl_Conta_CTB_Multa_Pag.TabIndex = 157
        Me.lbl_Conta_CTB_Multa_Pag.Text = "CONTA CONTABIL JUROS PAGAR"
        '
        'Panel23
        '
        Panel23.Controls.Add(Me.txt_Historico_Adiantamento_Pagar)
        Panel23.Controls.Add(Me.Label59)
        Panel23.Controls.Add(Me.btn_Historico_Adiantamento_Pagar)
        Panel23.Controls.Add(Me.lbl_Historico_Adiantamento_Pagar)
        Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Panel23.Location = New System.Drawing.Point(0, 702)
        Panel23.Name = "Panel23"
        Panel23.Size = New System.Drawing.Size(1260, 24)
        Panel23.TabIndex = 25
        '
        'Panel22
        '
        Panel22.Controls.Add(Me.txt_Historico_Pagamentos)
        Panel22.Controls.Add(Me.Label50)
        Panel22.Controls.Add(Me.btn_Historico_Pagamentos)
        Panel22.Controls.Add(Me.lbl_Historico_Pagamentos)
        Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Panel22.Location = New System.Drawing.Point(0, 678)
        Panel22.Name = "Panel22"
        Panel22.Size = New System.Drawing.Size(1260, 24)
        Panel22.TabIndex = 24
        '
        'Panel21
        '
        Panel21.Controls.Add(Me.txt_Historico_Desconto_Pag)
        Panel21.Controls.Add(Me.Label33)
        Panel21.Controls.Add(Me.btn_Historico_Desconto_Pag)
        Panel21.Controls.Add(Me.lbl_Historico_Desconto_Pag)
        Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Panel21.Location = New System.Drawing.Point(0, 654)
        Panel21.Name = "Panel21"
        Panel21.Size = New System.Drawing.Size(1260, 24)
        Panel21.TabIndex = 23
        '
        'Panel20
        '
        Panel20.Controls.Add(Me.txt_Historico_Juros_Pag)
        Panel20.Controls.Add(Me.Label35)
        Panel20.Controls.Add(Me.btn_Historico_Juros_Pag)
        Panel20.Controls.Add(Me.lbl_Historico_Juros_Pag)
        Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Panel20.Location = New System.Drawing.Point(0, 630)
        Panel20.Name = "Panel20"
        Panel20.Size = New System.Drawing.Size(1260, 24)
        Panel20.TabIndex = 22
        '
        'Panel19
        '
        Panel19.Controls.Add(Me.txt_Conta_CTB_PagamentosAVista)
        Panel19.Controls.Add(Me.Label39)
        Panel19.Controls.Add(Me.btn_Conta_CTB_PagamentosAVista)
        Panel19.Controls.Add(Me.lbl_Conta_CTB_PagamentosAVista)
        Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Panel19.Location = New System.Drawing.Point(0, 606)
        Panel19.Name = "Panel19"
        Panel19.Size = New System.Drawing.Size(1260, 24)
        Panel19.TabIndex = 21
        '
        'PanelHistoricoVariacaoPassiva
        '
        PanelHistoricoVariacaoPassiva.Controls.Add(Me.txtHistoricoVariacaoPassiva)
        PanelHistoricoVariacaoPassiva.Controls.Add(Me.Label76)
        PanelHistoricoVariacaoPassiva.Controls.Add(Me.btnHistoricoVariacaoPassiva)
        PanelHistoricoVariacaoPassiva.Controls.Add(Me.lblHistoricoVariacaoPassiva)
        PanelHistoricoVariacaoPassiva.Dock = System.Windows.Forms.DockStyle.Top
        PanelHistoricoVariacaoPassiva.Location = New System.Drawing.Point(0, 582)
        PanelHistoricoVariacaoPassiva.Name = "PanelHistoricoVariacaoPassiva"
        PanelHistoricoVariacaoPassiva.Size = New System.Drawing.Size(1260, 24)
        PanelHistoricoVariacaoPassiva.TabIndex = 330
        '
        'txtHistoricoVariacaoPassiva
        '
        Me.txtHistoricoVariacaoPassiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricoVariacaoPassiva.Location = New System.Drawing.Point(304, 3)
        Me.txtHistoricoVariacaoPassiva.Name = "txtHistoricoVariacaoPassiva"
        Me.txtHistoricoVariacaoPassiva.Size = New System.Drawing.Size(60, 21)
        Me.txtHistoricoVariacaoPassiva.TabIndex = 0
        Me.txtHistoricoVariacaoPassiva.Tag = "tag_HistoricoVariacaoPassiva"
        Me.txtHistoricoVariacaoPassiva.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(155, 7)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(131, 13)
        Me.Label76.TabIndex = 124
        Me.Label76.Tag = "tag_HistoricoVariacaoPassiva"
        Me.Label76.Text = "Historico Variação Passiva"
        '
        'btnHistoricoVariacaoPassiva
        '
        Me.btnHistoricoVariacaoPassiva.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHistoricoVariacaoPassiva.Location = New System.Drawing.Point(365, 2)
        Me.btnHistoricoVariacaoPassiva.Name = "btnHistoricoVariacaoPassiva"
        Me.btnHistoricoVariacaoPassiva.Size = New System.Drawing.Size(25, 23)
        Me.btnHistoricoVariacaoPassiva.TabIndex = 1
        Me.btnHistoricoVariacaoPassiva.TabStop = False
        Me.btnHistoricoVariacaoPassiva.Tag = "tag_HistoricoVariacaoPassiva"
        Me.btnHistoricoVariacaoPassiva.Text = "..."
        Me.btnHistoricoVariacaoPassiva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHistoricoVariacaoPassiva.UseVisualStyleBackColor = True
        '
        'lblHistoricoVariacaoPassiva
        '
        Me.lblHistoricoVariacaoPassiva.AutoSize = True
        Me.lblHistoricoVariacaoPassiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHistoricoVariacaoPassiva.Location = New System.Drawing.Point(392, 7)
        Me.lblHistoricoVariacaoPassiva.Name = "lblHistoricoVariacaoPassiva"
        Me.lblHistoricoVariacaoPassiva.Size = New System.Drawing.Size(184, 13)
        Me.lblHistoricoVariacaoPassiva.TabIndex = 125
        Me.lblHistoricoVariacaoPassiva.Text = "HISTÓRICO VARIACAO PASSIVA"
        '
        'Panel18
        '
        Panel18.Controls.Add(Me.txt_Conta_CTB_Variacao_Pag)
        Panel18.Controls.Add(Me.Label14)
        Panel18.Controls.Add(Me.btn_Conta_CTB_Variacao_Pag)
        Panel18.Controls.Add(Me.lbl_Conta_CTB_Variacao_Pag)
        Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Panel18.Location = New System.Drawing.Point(0, 558)
        Panel18.Name = "Panel18"
        Panel18.Size = New System.Drawing.Size(1260, 24)
        Panel18.TabIndex = 20
        '
        'Panel17
        '
        Panel17.Controls.Add(Me.txt_Conta_CTB_Descontos_Pag)
        Panel17.Controls.Add(Me.Label16)
        Panel17.Controls.Add(Me.btn_Conta_CTB_Descontos_Pag)
        Panel17.Controls.Add(Me.lbl_Conta_CTB_Descontos_Pag)
        Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Panel17.Location = New System.Drawing.Point(0, 534)
        Panel17.Name = "Panel17"
        Panel17.Size = New System.Drawing.Size(1260, 24)
        Panel17.TabIndex = 19
        '
        'Panel16
        '
        Panel16.Controls.Add(Me.txt_Conta_CTB_Juros_Pag)
        Panel16.Controls.Add(Me.Label18)
        Panel16.Controls.Add(Me.btn_Conta_CTB_Juros_Pag)
        Panel16.Controls.Add(Me.lbl_Conta_CTB_Juros_Pag)
        Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Panel16.Location = New System.Drawing.Point(0, 510)
        Panel16.Name = "Panel16"
        Panel16.Size = New System.Drawing.Size(1260, 24)
        Panel16.TabIndex = 18
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.SystemColors.Control
        Me.Label61.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(0, 490)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(1260, 20)
        Me.Label61.TabIndex = 325
        Me.Label61.Tag = ""
        Me.Label61.Text = " Configuração Contábil Pagamentos "
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.SystemColors.Control
        Me.Label64.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label64.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(0, 488)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(1260, 2)
        Me.Label64.TabIndex = 327
        Me.Label64.Tag = ""
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel59
        '
        Panel59.Controls.Add(Me.txt_Conta_Contabil_OutrasDeducoes_CR)
        Panel59.Controls.Add(Me.Label7)
        Panel59.Controls.Add(Me.btn_Conta_Contabil_OutrasDeducoes_CR)
        Panel59.Controls.Add(Me.lbl_Conta_CTB_OutrasDeducoes_CR)
        Panel59.Dock = System.Windows.Forms.DockStyle.Top
        Panel59.Location = New System.Drawing.Point(0, 462)
        Panel59.Name = "Panel59"
        Panel59.Size = New System.Drawing.Size(1260, 26)
        Panel59.TabIndex = 17
        '
        'txt_Conta_Contabil_OutrasDeducoes_CR
        '
        Me.txt_Conta_Contabil_OutrasDeducoes_CR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_OutrasDeducoes_CR.Location = New System.Drawing.Point(304, 4)
        Me.txt_Conta_Contabil_OutrasDeducoes_CR.Name = "txt_Conta_Contabil_OutrasDeducoes_CR"
        Me.txt_Conta_Contabil_OutrasDeducoes_CR.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_OutrasDeducoes_CR.TabIndex = 217
        Me.txt_Conta_Contabil_OutrasDeducoes_CR.Tag = "tag_OutrasDeducoes"
        Me.txt_Conta_Contabil_OutrasDeducoes_CR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(123, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(164, 13)
        Me.Label7.TabIndex = 219
        Me.Label7.Tag = "tag_OutrasDeducoes"
        Me.Label7.Text = "Conta Contábil Outras Deduções"
        '
        'btn_Conta_Contabil_OutrasDeducoes_CR
        '
        Me.btn_Conta_Contabil_OutrasDeducoes_CR.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_OutrasDeducoes_CR.Location = New System.Drawing.Point(364, 3)
        Me.btn_Conta_Contabil_OutrasDeducoes_CR.Name = "btn_Conta_Contabil_OutrasDeducoes_CR"
        Me.btn_Conta_Contabil_OutrasDeducoes_CR.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_OutrasDeducoes_CR.TabIndex = 218
        Me.btn_Conta_Contabil_OutrasDeducoes_CR.TabStop = False
        Me.btn_Conta_Contabil_OutrasDeducoes_CR.Tag = "tag_OutrasDeducoes"
        Me.btn_Conta_Contabil_OutrasDeducoes_CR.Text = "..."
        Me.btn_Conta_Contabil_OutrasDeducoes_CR.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_OutrasDeducoes_CR.UseVisualStyleBackColor = True
        '
        'lbl_Conta_CTB_OutrasDeducoes_CR
        '
        Me.lbl_Conta_CTB_OutrasDeducoes_CR.AutoSize = True
        Me.lbl_Conta_CTB_OutrasDeducoes_CR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_OutrasDeducoes_CR.Location = New System.Drawing.Point(391, 8)
        Me.lbl_Conta_CTB_OutrasDeducoes_CR.Name = "lbl_Conta_CTB_OutrasDeducoes_CR"
        Me.lbl_Conta_CTB_OutrasDeducoes_CR.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB_OutrasDeducoes_CR.TabIndex = 220
        Me.lbl_Conta_CTB_OutrasDeducoes_CR.Text = "CONTA CONTABIL"
        '
        'Panel58
        '
        Panel58.Controls.Add(Me.txt_Conta_Contabil_OutrosAcrescimos_CR)
        Panel58.Controls.Add(Me.Label6)
        Panel58.Controls.Add(Me.btn_Conta_Contabil_OutrosAcrescimos_CR)
        Panel58.Controls.Add(Me.lbl_Conta_CTB_OutrosAcrescimos_CR)
        Panel58.Dock = System.Windows.Forms.DockStyle.Top
        Panel58.Location = New System.Drawing.Point(0, 436)
        Panel58.Name = "Panel58"
        Panel58.Size = New System.Drawing.Size(1260, 26)
        Panel58.TabIndex = 16
        '
        'txt_Conta_Contabil_OutrosAcrescimos_CR
        '
        Me.txt_Conta_Contabil_OutrosAcrescimos_CR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_OutrosAcrescimos_CR.Location = New System.Drawing.Point(304, 4)
        Me.txt_Conta_Contabil_OutrosAcrescimos_CR.Name = "txt_Conta_Contabil_OutrosAcrescimos_CR"
        Me.txt_Conta_Contabil_OutrosAcrescimos_CR.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_OutrosAcrescimos_CR.TabIndex = 217
        Me.txt_Conta_Contabil_OutrosAcrescimos_CR.Tag = ""
        Me.txt_Conta_Contabil_OutrosAcrescimos_CR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(117, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(170, 13)
        Me.Label6.TabIndex = 219
        Me.Label6.Tag = ""
        Me.Label6.Text = "Conta Contábil Outros Acréscimos"
        '
        'btn_Conta_Contabil_OutrosAcrescimos_CR
        '
        Me.btn_Conta_Contabil_OutrosAcrescimos_CR.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_OutrosAcrescimos_CR.Location = New System.Drawing.Point(364, 3)
        Me.btn_Conta_Contabil_OutrosAcrescimos_CR.Name = "btn_Conta_Contabil_OutrosAcrescimos_CR"
        Me.btn_Conta_Contabil_OutrosAcrescimos_CR.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_OutrosAcrescimos_CR.TabIndex = 218
        Me.btn_Conta_Contabil_OutrosAcrescimos_CR.TabStop = False
        Me.btn_Conta_Contabil_OutrosAcrescimos_CR.Tag = ""
        Me.btn_Conta_Contabil_OutrosAcrescimos_CR.Text = "..."
        Me.btn_Conta_Contabil_OutrosAcrescimos_CR.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_OutrosAcrescimos_CR.UseVisualStyleBackColor = True
        '
        'lbl_Conta_CTB_OutrosAcrescimos_CR
        '
        Me.lbl_Conta_CTB_OutrosAcrescimos_CR.AutoSize = True
        Me.lbl_Conta_CTB_OutrosAcrescimos_CR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_OutrosAcrescimos_CR.Location = New System.Drawing.Point(391, 8)
        Me.lbl_Conta_CTB_OutrosAcrescimos_CR.Name = "lbl_Conta_CTB_OutrosAcrescimos_CR"
        Me.lbl_Conta_CTB_OutrosAcrescimos_CR.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB_OutrosAcrescimos_CR.TabIndex = 220
        Me.lbl_Conta_CTB_OutrosAcrescimos_CR.Text = "CONTA CONTABIL"
        '
        'pnl_Historico_Multa_Rec
        '
        Me.pnl_Historico_Multa_Rec.Controls.Add(Me.lbl_Historico_Multa_Rec)
        Me.pnl_Historico_Multa_Rec.Controls.Add(Me.txt_Historico_Multa_Rec)
        Me.pnl_Historico_Multa_Rec.Controls.Add(Me.btn_Historico_Multa_Rec)
        Me.pnl_Historico_Multa_Rec.Controls.Add(Me.lab_Historico_Multa_Rec)
        Me.pnl_Historico_Multa_Rec.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Historico_Multa_Rec.Location = New System.Drawing.Point(0, 410)
        Me.pnl_Historico_Multa_Rec.Name = "pnl_Historico_Multa_Rec"
        Me.pnl_Historico_Multa_Rec.Size = New System.Drawing.Size(1260, 26)
        Me.pnl_Historico_Multa_Rec.TabIndex = 15
        '
        'lbl_Historico_Multa_Rec
        '
        Me.lbl_Historico_Multa_Rec.AutoSize = True
        Me.lbl_Historico_Multa_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Multa_Rec.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Historico_Multa_Rec.Name = "lbl_Historico_Multa_Rec"
        Me.lbl_Historico_Multa_Rec.Size = New System.Drawing.Size(161, 13)
        Me.lbl_Historico_Multa_Rec.TabIndex = 145
        Me.lbl_Historico_Multa_Rec.Text = "HISTÓRICO JUROS RECEBER"
        '
        'txt_Historico_Multa_Rec
        '
        Me.txt_Historico_Multa_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Multa_Rec.Location = New System.Drawing.Point(304, 3)
        Me.txt_Historico_Multa_Rec.Name = "txt_Historico_Multa_Rec"
        Me.txt_Historico_Multa_Rec.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Multa_Rec.TabIndex = 0
        Me.txt_Historico_Multa_Rec.Tag = "tag_Historico_Multa_Rec"
        Me.txt_Historico_Multa_Rec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Historico_Multa_Rec
        '
        Me.btn_Historico_Multa_Rec.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Multa_Rec.Location = New System.Drawing.Point(365, 2)
        Me.btn_Historico_Multa_Rec.Name = "btn_Historico_Multa_Rec"
        Me.btn_Historico_Multa_Rec.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Multa_Rec.TabIndex = 1
        Me.btn_Historico_Multa_Rec.Tag = "tag_Historico_Multa_Rec"
        Me.btn_Historico_Multa_Rec.Text = "..."
        Me.btn_Historico_Multa_Rec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Multa_Rec.UseVisualStyleBackColor = True
        '
        'lab_Historico_Multa_Rec
        '
        Me.lab_Historico_Multa_Rec.AutoSize = True
        Me.lab_Historico_Multa_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Historico_Multa_Rec.Location = New System.Drawing.Point(167, 7)
        Me.lab_Historico_Multa_Rec.Name = "lab_Historico_Multa_Rec"
        Me.lab_Historico_Multa_Rec.Size = New System.Drawing.Size(120, 13)
        Me.lab_Historico_Multa_Rec.TabIndex = 144
        Me.lab_Historico_Multa_Rec.Tag = "tag_Historico_Multa_Rec"
        Me.lab_Historico_Multa_Rec.Text = "Histórico Multa Receber"
        '
        'pnl_Conta_CTB_Multa_Rec
        '
        Me.pnl_Conta_CTB_Multa_Rec.Controls.Add(Me.lbl_Conta_CTB_Multa_Rec)
        Me.pnl_Conta_CTB_Multa_Rec.Controls.Add(Me.txt_Conta_CTB_Multa_Rec)
        Me.pnl_Conta_CTB_Multa_Rec.Controls.Add(Me.btn_Conta_CTB_Multa_Rec)
        Me.pnl_Conta_CTB_Multa_Rec.Controls.Add(Me.lab_Conta_CTB_Multa_Rec)
        Me.pnl_Conta_CTB_Multa_Rec.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_CTB_Multa_Rec.Location = New System.Drawing.Point(0, 386)
        Me.pnl_Conta_CTB_Multa_Rec.Name = "pnl_Conta_CTB_Multa_Rec"
        Me.pnl_Conta_CTB_Multa_Rec.Size = New System.Drawing.Size(1260, 24)
        Me.pnl_Conta_CTB_Multa_Rec.TabIndex = 14
        '
        'lbl_Conta_CTB_Multa_Rec
        '
        Me.lbl_Conta_CTB_Multa_Rec.AutoSize = True
        Me.lbl_Conta_CTB_Multa_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Multa_Rec.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_CTB_Multa_Rec.Name = "lbl_Conta_CTB_Multa_Rec"
        Me.lbl_Conta_CTB_Multa_Rec.Size = New System.Drawing.Size(193, 13)
        Me.lbl_Conta_CTB_Multa_Rec.TabIndex = 149
        Me.lbl_Conta_CTB_Multa_Rec.Text = "CONTA CONTABIL JUROS RECEBER"
        '
        'txt_Conta_CTB_Multa_Rec
        '
        Me.txt_Conta_CTB_Multa_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Multa_Rec.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_CTB_Multa_Rec.Name = "txt_Conta_CTB_Multa_Rec"
        Me.txt_Conta_CTB_Multa_Rec.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Multa_Rec.TabIndex = 2
        Me.txt_Conta_CTB_Multa_Rec.Tag = "tag_Conta_CTB_Multa_Rec"
        Me.txt_Conta_CTB_Multa_Rec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Conta_CTB_Multa_Rec
        '
        Me.btn_Conta_CTB_Multa_Rec.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Multa_Rec.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_CTB_Multa_Rec.Name = "btn_Conta_CTB_Multa_Rec"
        Me.btn_Conta_CTB_Multa_Rec.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Multa_Rec.TabIndex = 3
        Me.btn_Conta_CTB_Multa_Rec.TabStop = False
        Me.btn_Conta_CTB_Multa_Rec.Tag = "tag_Conta_CTB_Multa_Rec"
        Me.btn_Conta_CTB_Multa_Rec.Text = "..."
        Me.btn_Conta_CTB_Multa_Rec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Multa_Rec.UseVisualStyleBackColor = True
        '
        'lab_Conta_CTB_Multa_Rec
        '
        Me.lab_Conta_CTB_Multa_Rec.AutoSize = True
        Me.lab_Conta_CTB_Multa_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_CTB_Multa_Rec.Location = New System.Drawing.Point(200, 7)
        Me.lab_Conta_CTB_Multa_Rec.Name = "lab_Conta_CTB_Multa_Rec"
        Me.lab_Conta_CTB_Multa_Rec.Size = New System.Drawing.Size(87, 13)
        Me.lab_Conta_CTB_Multa_Rec.TabIndex = 148
        Me.lab_Conta_CTB_Multa_Rec.Tag = "tag_Conta_CTB_Multa_Rec"
        Me.lab_Conta_CTB_Multa_Rec.Text = "Conta CTB Multa"
        '
        'Panel13
        '
        Panel13.Controls.Add(Me.txt_Conta_CTB_Recebimento_Servicos_AVista)
        Panel13.Controls.Add(Me.Label54)
        Panel13.Controls.Add(Me.btn_Conta_CTB_Recebimento_Servicos_AVista)
        Panel13.Controls.Add(Me.lbl_Conta_CTB_Recebimento_Servicos_AVista)
        Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Panel13.Location = New System.Drawing.Point(0, 362)
        Panel13.Name = "Panel13"
        Panel13.Size = New System.Drawing.Size(1260, 24)
        Panel13.TabIndex = 13
        '
        'Panel28
        '
        Panel28.Controls.Add(Me.txtContaCorrenteAdiantamento)
        Panel28.Controls.Add(Me.Label1)
        Panel28.Controls.Add(Me.btnContaCorrenteAdiantamento)
        Panel28.Controls.Add(Me.lblContaCorrenteAdiantamento)
        Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Panel28.Location = New System.Drawing.Point(0, 338)
        Panel28.Name = "Panel28"
        Panel28.Size = New System.Drawing.Size(1260, 24)
        Panel28.TabIndex = 128
        '
        'txtContaCorrenteAdiantamento
        '
        Me.txtContaCorrenteAdiantamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaCorrenteAdiantamento.Location = New System.Drawing.Point(304, 3)
        Me.txtContaCorrenteAdiantamento.Name = "txtContaCorrenteAdiantamento"
        Me.txtContaCorrenteAdiantamento.Size = New System.Drawing.Size(60, 21)
        Me.txtContaCorrenteAdiantamento.TabIndex = 0
        Me.txtContaCorrenteAdiantamento.Tag = "tag_Conta_Adiantamento"
        Me.txtContaCorrenteAdiantamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(41, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(246, 13)
        Me.Label1.TabIndex = 136
        Me.Label1.Tag = "tag_Historico_Adiantamento_Rec"
        Me.Label1.Text = "Conta Corrente Acerto Financeiro - Adiantamento"
        '
        'btnContaCorrenteAdiantamento
        '
        Me.btnContaCorrenteAdiantamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaCorrenteAdiantamento.Location = New System.Drawing.Point(365, 2)
        Me.btnContaCorrenteAdiantamento.Name = "btnContaCorrenteAdiantamento"
        Me.btnContaCorrenteAdiantamento.Size = New System.Drawing.Size(25, 23)
        Me.btnContaCorrenteAdiantamento.TabIndex = 1
        Me.btnContaCorrenteAdiantamento.Tag = "tag_Historico_Adiantamento_Rec"
        Me.btnContaCorrenteAdiantamento.Text = "..."
        Me.btnContaCorrenteAdiantamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaCorrenteAdiantamento.UseVisualStyleBackColor = True
        '
        'lblContaCorrenteAdiantamento
        '
        Me.lblContaCorrenteAdiantamento.AutoSize = True
        Me.lblContaCorrenteAdiantamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaCorrenteAdiantamento.Location = New System.Drawing.Point(392, 7)
        Me.lblContaCorrenteAdiantamento.Name = "lblContaCorrenteAdiantamento"
        Me.lblContaCorrenteAdiantamento.Size = New System.Drawing.Size(221, 13)

    End Sub

End Class
