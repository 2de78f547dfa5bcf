Partial Class frm_Servicos
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()

        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Entrada.Location = New System.Drawing.Point(332, 186)
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Entrada.Name = "lbl_Dacon_SitTributaria_PIS_COFINS_Entrada"
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Entrada.Size = New System.Drawing.Size(220, 13)
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Entrada.TabIndex = 256
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Entrada.Text = "SIT TRIBUTARIA PIS COFINS ENTRADA"
        '
        'btn_Dacon_SitTributaria_PIS_COFINS_Entrada
        '
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Entrada.Location = New System.Drawing.Point(305, 181)
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Entrada.Name = "btn_Dacon_SitTributaria_PIS_COFINS_Entrada"
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Entrada.Size = New System.Drawing.Size(25, 23)
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Entrada.TabIndex = 6
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Entrada.Tag = "tag_Dacon_SitTributaria_PIS_COFINS_Entrada"
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Entrada.Text = "..."
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Entrada.UseVisualStyleBackColor = True
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.Location = New System.Drawing.Point(103, 186)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(123, 13)
        Me.Label77.TabIndex = 255
        Me.Label77.Tag = "tag_Dacon_SitTributaria_PIS_COFINS_Entrada"
        Me.Label77.Text = "CST Pis / Cofins Entrada"
        '
        'txt_Dacon_SitTributaria_PIS_COFINS_Entrada
        '
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Location = New System.Drawing.Point(244, 182)
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Name = "txt_Dacon_SitTributaria_PIS_COFINS_Entrada"
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Entrada.TabIndex = 5
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Tag = "tag_Dacon_SitTributaria_PIS_COFINS_Entrada"
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Dacon
        '
        Me.cmb_Dacon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Dacon.FormattingEnabled = True
        Me.cmb_Dacon.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Dacon.Location = New System.Drawing.Point(244, 14)
        Me.cmb_Dacon.Name = "cmb_Dacon"
        Me.cmb_Dacon.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Dacon.TabIndex = 0
        Me.cmb_Dacon.Tag = "tag_Dacon"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(102, 18)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(123, 13)
        Me.Label41.TabIndex = 131
        Me.Label41.Tag = "tag_Dacon"
        Me.Label41.Text = "Entra EFD Contribuições"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(406, 7)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(605, 13)
        Me.Label75.TabIndex = 73
        Me.Label75.Tag = ""
        Me.Label75.Text = "Exemplo: Informar o Código da Filial para usar em uma Filial. Para mais Filiais Ut" &
    "ilizar (Código separado por ;). Exemplo: 1;2;3"
        '
        'txt_Filiais
        '
        Me.txt_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filiais.Location = New System.Drawing.Point(267, 3)
        Me.txt_Filiais.Name = "txt_Filiais"
        Me.txt_Filiais.Size = New System.Drawing.Size(135, 21)
        Me.txt_Filiais.TabIndex = 74
        Me.txt_Filiais.Tag = "tag_filiais"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(163, 7)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(84, 13)
        Me.Label38.TabIndex = 359
        Me.Label38.Tag = "tag_filiais"
        Me.Label38.Text = "Filiais Permitidas"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(143, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(105, 13)
        Me.Label33.TabIndex = 357
        Me.Label33.Tag = "tag_Regra_Valor_IRRF"
        Me.Label33.Text = "Regra Valor do IRRF"
        '
        'btn_Regra_Valor_IRRF
        '
        Me.btn_Regra_Valor_IRRF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_IRRF.Location = New System.Drawing.Point(892, 1)
        Me.btn_Regra_Valor_IRRF.Name = "btn_Regra_Valor_IRRF"
        Me.btn_Regra_Valor_IRRF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_IRRF.TabIndex = 88
        Me.btn_Regra_Valor_IRRF.Tag = "tag_Regra_Valor_IRRF"
        Me.btn_Regra_Valor_IRRF.Text = "..."
        Me.btn_Regra_Valor_IRRF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_IRRF.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_IRRF
        '
        Me.txt_Regra_Valor_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_IRRF.Location = New System.Drawing.Point(267, 2)
        Me.txt_Regra_Valor_IRRF.MaxLength = 150
        Me.txt_Regra_Valor_IRRF.Name = "txt_Regra_Valor_IRRF"
        Me.txt_Regra_Valor_IRRF.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_IRRF.TabIndex = 87
        Me.txt_Regra_Valor_IRRF.Tag = "tag_Regra_Valor_IRRF"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(107, 7)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(141, 13)
        Me.Label37.TabIndex = 356
        Me.Label37.Tag = "tag_Regra_Base_IRRF"
        Me.Label37.Text = "Regra Base de Cálculo IRRF"
        '
        'btn_Regra_Base_Calculo_IRRF
        '
        Me.btn_Regra_Base_Calculo_IRRF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Base_Calculo_IRRF.Location = New System.Drawing.Point(892, 2)
        Me.btn_Regra_Base_Calculo_IRRF.Name = "btn_Regra_Base_Calculo_IRRF"
        Me.btn_Regra_Base_Calculo_IRRF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Base_Calculo_IRRF.TabIndex = 86
        Me.btn_Regra_Base_Calculo_IRRF.Tag = "tag_Regra_Base_IRRF"
        Me.btn_Regra_Base_Calculo_IRRF.Text = "..."
        Me.btn_Regra_Base_Calculo_IRRF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Base_Calculo_IRRF.UseVisualStyleBackColor = True
        '
        'txt_Regra_Base_Calculo_IRRF
        '
        Me.txt_Regra_Base_Calculo_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Base_Calculo_IRRF.Location = New System.Drawing.Point(267, 3)
        Me.txt_Regra_Base_Calculo_IRRF.MaxLength = 150
        Me.txt_Regra_Base_Calculo_IRRF.Name = "txt_Regra_Base_Calculo_IRRF"
        Me.txt_Regra_Base_Calculo_IRRF.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Base_Calculo_IRRF.TabIndex = 85
        Me.txt_Regra_Base_Calculo_IRRF.Tag = "tag_Regra_Base_IRRF"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(144, 6)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(104, 13)
        Me.Label32.TabIndex = 351
        Me.Label32.Tag = "tag_Regra_Valor_INSS"
        Me.Label32.Text = "Regra Valor do INSS"
        '
        'btn_Regra_Valor_INSS
        '
        Me.btn_Regra_Valor_INSS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_INSS.Location = New System.Drawing.Point(892, 1)
        Me.btn_Regra_Valor_INSS.Name = "btn_Regra_Valor_INSS"
        Me.btn_Regra_Valor_INSS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_INSS.TabIndex = 84
        Me.btn_Regra_Valor_INSS.Tag = "tag_Regra_Valor_INSS"
        Me.btn_Regra_Valor_INSS.Text = "..."
        Me.btn_Regra_Valor_INSS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_INSS.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_INSS
        '
        Me.txt_Regra_Valor_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_INSS.Location = New System.Drawing.Point(267, 2)
        Me.txt_Regra_Valor_INSS.MaxLength = 150
        Me.txt_Regra_Valor_INSS.Name = "txt_Regra_Valor_INSS"
        Me.txt_Regra_Valor_INSS.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_INSS.TabIndex = 83
        Me.txt_Regra_Valor_INSS.Tag = "tag_Regra_Valor_INSS"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(151, 6)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(97, 13)
        Me.Label31.TabIndex = 348
        Me.Label31.Tag = "tag_Regra_Valor_ISS"
        Me.Label31.Text = "Regra Valor do ISS"
        '
        'btn_Regra_Valor_ISS
        '
        Me.btn_Regra_Valor_ISS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_ISS.Location = New System.Drawing.Point(892, 1)
        Me.btn_Regra_Valor_ISS.Name = "btn_Regra_Valor_ISS"
        Me.btn_Regra_Valor_ISS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_ISS.TabIndex = 80
        Me.btn_Regra_Valor_ISS.Tag = "tag_Regra_Valor_ISS"
        Me.btn_Regra_Valor_ISS.Text = "..."
        Me.btn_Regra_Valor_ISS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Valor_ISS.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_ISS
        '
        Me.txt_Regra_Valor_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_ISS.Location = New System.Drawing.Point(267, 2)
        Me.txt_Regra_Valor_ISS.MaxLength = 150
        Me.txt_Regra_Valor_ISS.Name = "txt_Regra_Valor_ISS"
        Me.txt_Regra_Valor_ISS.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_ISS.TabIndex = 79
        Me.txt_Regra_Valor_ISS.Tag = "tag_Regra_Valor_ISS"
        '
        'lbl_Centro_Custo_Venda
        '
        Me.lbl_Centro_Custo_Venda.AutoSize = True
        Me.lbl_Centro_Custo_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Venda.Location = New System.Drawing.Point(354, 6)
        Me.lbl_Centro_Custo_Venda.Name = "lbl_Centro_Custo_Venda"
        Me.lbl_Centro_Custo_Venda.Size = New System.Drawing.Size(129, 13)
        Me.lbl_Centro_Custo_Venda.TabIndex = 345
        Me.lbl_Centro_Custo_Venda.Text = "CENTRO CUSTO VENDA"
        Me.lbl_Centro_Custo_Venda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Venda
        '
        Me.btn_Centro_Custo_Venda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Venda.Location = New System.Drawing.Point(328, 1)
        Me.btn_Centro_Custo_Venda.Name = "btn_Centro_Custo_Venda"
        Me.btn_Centro_Custo_Venda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Venda.TabIndex = 22
        Me.btn_Centro_Custo_Venda.Tag = "tag_Centro_Custo_Venda"
        Me.btn_Centro_Custo_Venda.Text = "..."
        Me.btn_Centro_Custo_Venda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Venda.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(129, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(119, 13)
        Me.Label26.TabIndex = 344
        Me.Label26.Tag = "tag_Centro_Custo_Venda"
        Me.Label26.Text = "Centro de Custo Venda"
        '
        'txt_Centro_Custo_Venda
        '
        Me.txt_Centro_Custo_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Venda.Location = New System.Drawing.Point(267, 2)
        Me.txt_Centro_Custo_Venda.Name = "txt_Centro_Custo_Venda"
        Me.txt_Centro_Custo_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Venda.TabIndex = 21
        Me.txt_Centro_Custo_Venda.Tag = "tag_Centro_Custo_Venda"
        Me.txt_Centro_Custo_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Saida
        '
        Me.lbl_Conta_Gerencial_Saida.AutoSize = True
        Me.lbl_Conta_Gerencial_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Saida.Location = New System.Drawing.Point(354, 7)
        Me.lbl_Conta_Gerencial_Saida.Name = "lbl_Conta_Gerencial_Saida"
        Me.lbl_Conta_Gerencial_Saida.Size = New System.Drawing.Size(147, 13)
        Me.lbl_Conta_Gerencial_Saida.TabIndex = 343
        Me.lbl_Conta_Gerencial_Saida.Text = "CONTA GERENCIAL VENDA"
        Me.lbl_Conta_Gerencial_Saida.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Saida
        '
        Me.btn_Conta_Gerencial_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Saida.Location = New System.Drawing.Point(328, 2)
        Me.btn_Conta_Gerencial_Saida.Name = "btn_Conta_Gerencial_Saida"
        Me.btn_Conta_Gerencial_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Saida.TabIndex = 20
        Me.btn_Conta_Gerencial_Saida.TabStop = False
        Me.btn_Conta_Gerencial_Saida.Tag = "tag_Conta_Gerencial_Saida"
        Me.btn_Conta_Gerencial_Saida.Text = "..."
        Me.btn_Conta_Gerencial_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Saida.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(127, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(121, 13)
        Me.Label30.TabIndex = 342
        Me.Label30.Tag = "tag_Conta_Gerencial_Saida"
        Me.Label30.Text = "Conta Gerencial Vendas"
        '
        'txt_Conta_Gerencial_Saida
        '
        Me.txt_Conta_Gerencial_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Saida.Location = New System.Drawing.Point(267, 3)
        Me.txt_Conta_Gerencial_Saida.Name = "txt_Conta_Gerencial_Saida"
        Me.txt_Conta_Gerencial_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Saida.TabIndex = 19
        Me.txt_Conta_Gerencial_Saida.Tag = "tag_Conta_Gerencial_Saida"
        Me.txt_Conta_Gerencial_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Unidade
        '
        Me.txt_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Unidade.Location = New System.Drawing.Point(266, 74)
        Me.txt_Unidade.MaxLength = 9
        Me.txt_Unidade.Name = "txt_Unidade"
        Me.txt_Unidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Unidade.TabIndex = 3
        Me.txt_Unidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Unidade
        '
        Me.btn_Unidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Unidade.Location = New System.Drawing.Point(327, 73)
        Me.btn_Unidade.Name = "btn_Unidade"
        Me.btn_Unidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Unidade.TabIndex = 4
        Me.btn_Unidade.Text = "..."
        Me.btn_Unidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Unidade.UseVisualStyleBackColor = True
        '
        'lbl_Unidade
        '
        Me.lbl_Unidade.AutoSize = True
        Me.lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade.Location = New System.Drawing.Point(354, 78)
        Me.lbl_Unidade.Name = "lbl_Unidade"
        Me.lbl_Unidade.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Unidade.TabIndex = 337
        Me.lbl_Unidade.Text = "UNIDADE"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(108, 6)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(140, 13)
        Me.Label23.TabIndex = 333
        Me.Label23.Tag = "tag_Regra_Base_INSS"
        Me.Label23.Text = "Regra Base de Cálculo INSS"
        '
        'btn_Regra_Base_Calculo_INSS
        '
        Me.btn_Regra_Base_Calculo_INSS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Base_Calculo_INSS.Location = New System.Drawing.Point(892, 1)
        Me.btn_Regra_Base_Calculo_INSS.Name = "btn_Regra_Base_Calculo_INSS"
        Me.btn_Regra_Base_Calculo_INSS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Base_Calculo_INSS.TabIndex = 82
        Me.btn_Regra_Base_Calculo_INSS.Tag = "tag_Regra_Base_INSS"
        Me.btn_Regra_Base_Calculo_INSS.Text = "..."
        Me.btn_Regra_Base_Calculo_INSS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Base_Calculo_INSS.UseVisualStyleBackColor = True
        '
        'txt_Regra_Base_Calculo_INSS
        '
        Me.txt_Regra_Base_Calculo_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Base_Calculo_INSS.Location = New System.Drawing.Point(267, 2)
        Me.txt_Regra_Base_Calculo_INSS.MaxLength = 150
        Me.txt_Regra_Base_Calculo_INSS.Name = "txt_Regra_Base_Calculo_INSS"
        Me.txt_Regra_Base_Calculo_INSS.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Base_Calculo_INSS.TabIndex = 81
        Me.txt_Regra_Base_Calculo_INSS.Tag = "tag_Regra_Base_INSS"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(115, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(133, 13)
        Me.Label16.TabIndex = 330
        Me.Label16.Tag = "tag_Regra_Base_ISS"
        Me.Label16.Text = "Regra Base de Cálculo ISS"
        '
        'btn_Regra_Base_Calculo_ISS
        '
        Me.btn_Regra_Base_Calculo_ISS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Base_Calculo_ISS.Location = New System.Drawing.Point(892, 1)
        Me.btn_Regra_Base_Calculo_ISS.Name = "btn_Regra_Base_Calculo_ISS"
        Me.btn_Regra_Base_Calculo_ISS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Base_Calculo_ISS.TabIndex = 78
        Me.btn_Regra_Base_Calculo_ISS.Tag = "tag_Regra_Base_ISS"
        Me.btn_Regra_Base_Calculo_ISS.Text = "..."
        Me.btn_Regra_Base_Calculo_ISS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Base_Calculo_ISS.UseVisualStyleBackColor = True
        '
        'txt_Regra_Base_Calculo_ISS
        '
        Me.txt_Regra_Base_Calculo_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Base_Calculo_ISS.Location = New System.Drawing.Point(267, 2)
        Me.txt_Regra_Base_Calculo_ISS.MaxLength = 150
        Me.txt_Regra_Base_Calculo_ISS.Name = "txt_Regra_Base_Calculo_ISS"
        Me.txt_Regra_Base_Calculo_ISS.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Base_Calculo_ISS.TabIndex = 77
        Me.txt_Regra_Base_Calculo_ISS.Tag = "tag_Regra_Base_ISS"
        '
        'txt_Vl_Minimo_Ret_IRRF_PF
        '
        Me.txt_Vl_Minimo_Ret_IRRF_PF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_Minimo_Ret_IRRF_PF.Location = New System.Drawing.Point(267, 2)
        Me.txt_Vl_Minimo_Ret_IRRF_PF.Name = "txt_Vl_Minimo_Ret_IRRF_PF"
        Me.txt_Vl_Minimo_Ret_IRRF_PF.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vl_Minimo_Ret_IRRF_PF.TabIndex = 34
        Me.txt_Vl_Minimo_Ret_IRRF_PF.Tag = "tag_Vl_Minimo_Ret_IRRF_PF"
        Me.txt_Vl_Minimo_Ret_IRRF_PF.Text = "0,00"
        Me.txt_Vl_Minimo_Ret_IRRF_PF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(99, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(149, 13)
        Me.Label18.TabIndex = 327
        Me.Label18.Tag = "tag_Vl_Minimo_Ret_IRRF_PF"
        Me.Label18.Text = "Vlr. Mínimo Retenção IRRF PF"
        '
        'txt_Vl_Minimo_Ret_IRRF
        '
        Me.txt_Vl_Minimo_Ret_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_Minimo_Ret_IRRF.Location = New System.Drawing.Point(267, 2)
        Me.txt_Vl_Minimo_Ret_IRRF.Name = "txt_Vl_Minimo_Ret_IRRF"
        Me.txt_Vl_Minimo_Ret_IRRF.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vl_Minimo_Ret_IRRF.TabIndex = 33
        Me.txt_Vl_Minimo_Ret_IRRF.Tag = "tag_Vl_Minimo_Ret_IRRF"
        Me.txt_Vl_Minimo_Ret_IRRF.Text = "0,00"
        Me.txt_Vl_Minimo_Ret_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(100, 6)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(148, 13)
        Me.Label22.TabIndex = 326
        Me.Label22.Tag = "tag_Vl_Minimo_Ret_IRRF"
        Me.Label22.Text = "Vlr. Mínimo Retenção IRRF PJ"
        '
        'txt_INSS_Servico
        '
        Me.txt_INSS_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_INSS_Servico.Location = New System.Drawing.Point(267, 2)
        Me.txt_INSS_Servico.Name = "txt_INSS_Servico"
        Me.txt_INSS_Servico.Size = New System.Drawing.Size(86, 21)
        Me.txt_INSS_Servico.TabIndex = 37
        Me.txt_INSS_Servico.Tag = "tag_INSS_Servico"
        Me.txt_INSS_Servico.Text = "0,00"
        Me.txt_INSS_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(204, 6)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(44, 13)
        Me.Label21.TabIndex = 323
        Me.Label21.Tag = "tag_INSS_Servico"
        Me.Label21.Text = "% INSS"
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(355, 6)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade.TabIndex = 320
        Me.lbl_Cidade.Text = "CIDADE"
        '
        'btn_Cidade
        '
        Me.btn_Cidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade.Location = New System.Drawing.Point(328, 1)
        Me.btn_Cidade.Name = "btn_Cidade"
        Me.btn_Cidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade.TabIndex = 18
        Me.btn_Cidade.TabStop = False
        Me.btn_Cidade.Tag = "tag_Cidade"
        Me.btn_Cidade.Text = "..."
        Me.btn_Cidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(208, 6)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(40, 13)
        Me.Label35.TabIndex = 321
        Me.Label35.Tag = "tag_Cidade"
        Me.Label35.Text = "Cidade"
        '
        'txt_Cidade
        '
        Me.txt_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade.Location = New System.Drawing.Point(267, 2)
        Me.txt_Cidade.Name = "txt_Cidade"
        Me.txt_Cidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade.TabIndex = 17
        Me.txt_Cidade.Tag = "tag_Cidade"
        Me.txt_Cidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_IRRF
        '
        Me.txt_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IRRF.Location = New System.Drawing.Point(267, 2)
        Me.txt_IRRF.Name = "txt_IRRF"
        Me.txt_IRRF.Size = New System.Drawing.Size(86, 21)
        Me.txt_IRRF.TabIndex = 36
        Me.txt_IRRF.Tag = "tag_IRRF"
        Me.txt_IRRF.Text = "0,00"
        Me.txt_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(203, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 13)
        Me.Label14.TabIndex = 315
        Me.Label14.Tag = "tag_IRRF"
        Me.Label14.Text = "% IRRF"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(24, 6)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(224, 13)
        Me.Label74.TabIndex = 313
        Me.Label74.Tag = "tag_Regra_Custo_Final"
        Me.Label74.Text = "Regra Atualização Observação do Serviço NF"
        '
        'btn_PesqRegra_Custo_Final
        '
        Me.btn_PesqRegra_Custo_Final.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PesqRegra_Custo_Final.Location = New System.Drawing.Point(892, 1)
        Me.btn_PesqRegra_Custo_Final.Name = "btn_PesqRegra_Custo_Final"
        Me.btn_PesqRegra_Custo_Final.Size = New System.Drawing.Size(25, 23)
        Me.btn_PesqRegra_Custo_Final.TabIndex = 76
        Me.btn_PesqRegra_Custo_Final.Tag = "tag_Regra_Custo_Final"
        Me.btn_PesqRegra_Custo_Final.Text = "..."
        Me.btn_PesqRegra_Custo_Final.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PesqRegra_Custo_Final.UseVisualStyleBackColor = True
        '
        'txt_Regra_Observacao_Servico
        '
        Me.txt_Regra_Observacao_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Observacao_Servico.Location = New System.Drawing.Point(267, 2)
        Me.txt_Regra_Observacao_Servico.MaxLength = 150
        Me.txt_Regra_Observacao_Servico.Name = "txt_Regra_Observacao_Servico"
        Me.txt_Regra_Observacao_Servico.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Observacao_Servico.TabIndex = 75
        Me.txt_Regra_Observacao_Servico.Tag = "tag_Regra_Custo_Final"
        '
        'txt_Vl_Minimo_Ret_ISS_PF
        '
        Me.txt_Vl_Minimo_Ret_ISS_PF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_Minimo_Ret_ISS_PF.Location = New System.Drawing.Point(267, 3)
        Me.txt_Vl_Minimo_Ret_ISS_PF.Name = "txt_Vl_Minimo_Ret_ISS_PF"
        Me.txt_Vl_Minimo_Ret_ISS_PF.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vl_Minimo_Ret_ISS_PF.TabIndex = 32
        Me.txt_Vl_Minimo_Ret_ISS_PF.Tag = "tag_Vl_Minimo_Ret_ISS_PF"
        Me.txt_Vl_Minimo_Ret_ISS_PF.Text = "0,00"
        Me.txt_Vl_Minimo_Ret_ISS_PF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(107, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(141, 13)
        Me.Label8.TabIndex = 236
        Me.Label8.Tag = "tag_Vl_Minimo_Ret_ISS_PF"
        Me.Label8.Text = "Vlr. Mínimo Retenção ISS PF"
        '
        'txt_Vl_Minimo_Ret_ISS
        '
        Me.txt_Vl_Minimo_Ret_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_Minimo_Ret_ISS.Location = New System.Drawing.Point(267, 3)
        Me.txt_Vl_Minimo_Ret_ISS.Name = "txt_Vl_Minimo_Ret_ISS"
        Me.txt_Vl_Minimo_Ret_ISS.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vl_Minimo_Ret_ISS.TabIndex = 31
        Me.txt_Vl_Minimo_Ret_ISS.Tag = "tag_Vl_Minimo_Ret_ISS"
        Me.txt_Vl_Minimo_Ret_ISS.Text = "0,00"
        Me.txt_Vl_Minimo_Ret_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(108, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 13)
        Me.Label9.TabIndex = 235
        Me.Label9.Tag = "tag_Vl_Minimo_Ret_ISS"
        Me.Label9.Text = "Vlr. Mínimo Retenção ISS PJ"
        '
        'txt_Codigo_Tributacao_NFSe
        '
        Me.txt_Codigo_Tributacao_NFSe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo_Tributacao_NFSe.Location = New System.Drawing.Point(267, 2)
        Me.txt_Codigo_Tributacao_NFSe.Name = "txt_Codigo_Tributacao_NFSe"
        Me.txt_Codigo_Tributacao_NFSe.Size = New System.Drawing.Size(86, 21)
        Me.txt_Codigo_Tributacao_NFSe.TabIndex = 38
        Me.txt_Codigo_Tributacao_NFSe.Tag = "tag_Codigo_NFSE"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(158, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 13)
        Me.Label5.TabIndex = 232
        Me.Label5.Tag = "tag_Codigo_NFSE"
        Me.Label5.Text = "Tributação NFS-e"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(185, 6)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(63, 13)
        Me.Label36.TabIndex = 225
        Me.Label36.Tag = "tag_prred_icms"
        Me.Label36.Text = "% Red. ISS"
        '
        'txt_PrRed_ISS
        '
        Me.txt_PrRed_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrRed_ISS.Location = New System.Drawing.Point(267, 2)
        Me.txt_PrRed_ISS.Name = "txt_PrRed_ISS"
        Me.txt_PrRed_ISS.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrRed_ISS.TabIndex = 28
        Me.txt_PrRed_ISS.Tag = "tag_prred_icms"
        Me.txt_PrRed_ISS.Text = "0,00"
        Me.txt_PrRed_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Cabecalho.Controls.Add(Me.lkb_Genero)
        Me.pnl_Cabecalho.Controls.Add(Me.lkb_TipoServico)
        Me.pnl_Cabecalho.Controls.Add(Me.lkb_Tipo)
        Me.pnl_Cabecalho.Controls.Add(Me.lkb_SubGrupo)
        Me.pnl_Cabecalho.Controls.Add(Me.lkb_Unidade)
        Me.pnl_Cabecalho.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Codigo)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Lista_Servico)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Lista_Servico)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Lista_Servico)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Tipo)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Tipo)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Tipo)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Genero)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Genero)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Genero)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_SubGrupo)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_SubGrupo)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_SubGrupo)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Servico)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Unidade)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Unidade)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Unidade)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_VlVenda)
        Me.pnl_Cabecalho.Controls.Add(Me.Label29)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1259, 220)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'lkb_Genero
        '
        Me.lkb_Genero.AutoSize = True
        Me.lkb_Genero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Genero.LinkColor = System.Drawing.Color.Black
        Me.lkb_Genero.Location = New System.Drawing.Point(199, 174)
        Me.lkb_Genero.Name = "lkb_Genero"
        Me.lkb_Genero.Size = New System.Drawing.Size(48, 13)
        Me.lkb_Genero.TabIndex = 354
        Me.lkb_Genero.TabStop = True
        Me.lkb_Genero.Text = "Gênero"
        '
        'lkb_TipoServico
        '
        Me.lkb_TipoServico.AutoSize = True
        Me.lkb_TipoServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_TipoServico.LinkColor = System.Drawing.Color.Black
        Me.lkb_TipoServico.Location = New System.Drawing.Point(171, 150)
        Me.lkb_TipoServico.Name = "lkb_TipoServico"
        Me.lkb_TipoServico.Size = New System.Drawing.Size(76, 13)
        Me.lkb_TipoServico.TabIndex = 353
        Me.lkb_TipoServico.TabStop = True
        Me.lkb_TipoServico.Text = "Tipo Serviço"
        '
        'lkb_Tipo
        '
        Me.lkb_Tipo.AutoSize = True
        Me.lkb_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Tipo.LinkColor = System.Drawing.Color.Black
        Me.lkb_Tipo.Location = New System.Drawing.Point(216, 126)
        Me.lkb_Tipo.Name = "lkb_Tipo"
        Me.lkb_Tipo.Size = New System.Drawing.Size(31, 13)
        Me.lkb_Tipo.TabIndex = 352
        Me.lkb_Tipo.TabStop = True
        Me.lkb_Tipo.Text = "Tipo"
        '
        'lkb_SubGrupo
        '
        Me.lkb_SubGrupo.AutoSize = True
        Me.lkb_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_SubGrupo.LinkColor = System.Drawing.Color.Black
        Me.lkb_SubGrupo.Location = New System.Drawing.Point(185, 102)
        Me.lkb_SubGrupo.Name = "lkb_SubGrupo"
        Me.lkb_SubGrupo.Size = New System.Drawing.Size(62, 13)
        Me.lkb_SubGrupo.TabIndex = 351
        Me.lkb_SubGrupo.TabStop = True
        Me.lkb_SubGrupo.Text = "SubGrupo"
        '
        'lkb_Unidade
        '
        Me.lkb_Unidade.AutoSize = True
        Me.lkb_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Unidade.LinkColor = System.Drawing.Color.Black
        Me.lkb_Unidade.Location = New System.Drawing.Point(194, 78)
        Me.lkb_Unidade.Name = "lkb_Unidade"
        Me.lkb_Unidade.Size = New System.Drawing.Size(53, 13)
        Me.lkb_Unidade.TabIndex = 350
        Me.lkb_Unidade.TabStop = True
        Me.lkb_Unidade.Text = "Unidade"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1255, 22)
        Me.stb_Usuarios.TabIndex = 0
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Panel67)
        Me.pnl_Principal.Controls.Add(Me.Panel66)
        Me.pnl_Principal.Controls.Add(Me.Panel65)
        Me.pnl_Principal.Controls.Add(Me.Panel60)
        Me.pnl_Principal.Controls.Add(Me.Panel59)
        Me.pnl_Principal.Controls.Add(Me.Panel100)
        Me.pnl_Principal.Controls.Add(Me.Panel58)
        Me.pnl_Principal.Controls.Add(Me.Panel57)
        Me.pnl_Principal.Controls.Add(Me.Panel71)
        Me.pnl_Principal.Controls.Add(Me.Panel70)
        Me.pnl_Principal.Controls.Add(Me.Panel69)
        Me.pnl_Principal.Controls.Add(Me.Panel63)
        Me.pnl_Principal.Controls.Add(Me.Panel56)
        Me.pnl_Principal.Controls.Add(Me.Panel55)
        Me.pnl_Principal.Controls.Add(Me.Panel54)
        Me.pnl_Principal.Controls.Add(Me.Panel53)
        Me.pnl_Principal.Controls.Add(Me.Panel52)
        Me.pnl_Principal.Controls.Add(Me.Panel62)
        Me.pnl_Principal.Controls.Add(Me.Panel61)
        Me.pnl_Principal.Controls.Add(Me.Panel51)
        Me.pnl_Principal.Controls.Add(Me.Panel50)
        Me.pnl_Principal.Controls.Add(Me.Panel49)
        Me.pnl_Principal.Controls.Add(Me.Panel48)
        Me.pnl_Principal.Controls.Add(Me.Panel47)
        Me.pnl_Principal.Controls.Add(Me.Panel46)
        Me.pnl_Principal.Controls.Add(Me.Panel45)
        Me.pnl_Principal.Controls.Add(Me.Panel44)
        Me.pnl_Principal.Controls.Add(Me.Panel68)
        Me.pnl_Principal.Controls.Add(Me.Panel43)
        Me.pnl_Principal.Controls.Add(Me.Panel42)
        Me.pnl_Principal.Controls.Add(Me.Panel40)
        Me.pnl_Principal.Controls.Add(Me.Panel39)
        Me.pnl_Principal.Controls.Add(Me.Panel38)
        Me.pnl_Principal.Controls.Add(Me.Panel37)
        Me.pnl_Principal.Controls.Add(Me.pnlValorIssRetido)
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
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel64)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel7)
        Me.pnl_Principal.Controls.Add(Me.Panel41)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.pnlContaContabilDebito)
        Me.pnl_Principal.Controls.Add(Me.pnlContaContabilCredito)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.Panel84)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 245)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1259, 628)
        Me.pnl_Principal.TabIndex = 2
        '
        'Panel67
        '
        Me.Panel67.Controls.Add(Me.cmb_Calcular_Metros_Lineares)
        Me.Panel67.Controls.Add(Me.Label25)
        Me.Panel67.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel67.Location = New System.Drawing.Point(0, 2254)
        Me.Panel67.Name = "Panel67"
        Me.Panel67.Size = New System.Drawing.Size(1242, 24)
        Me.Panel67.TabIndex = 537
        Me.Panel67.Tag = ""
        '
        'cmb_Calcular_Metros_Lineares
        '
        Me.cmb_Calcular_Metros_Lineares.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calcular_Metros_Lineares.FormattingEnabled = True
        Me.cmb_Calcular_Metros_Lineares.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Calcular_Metros_Lineares.Location = New System.Drawing.Point(267, 3)
        Me.cmb_Calcular_Metros_Lineares.Name = "cmb_Calcular_Metros_Lineares"
        Me.cmb_Calcular_Metros_Lineares.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Calcular_Metros_Lineares.TabIndex = 69
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(124, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(124, 13)
        Me.Label25.TabIndex = 142
        Me.Label25.Text = "Calcular Metros Lineares"
        '
        'Panel66
        '
        Me.Panel66.Controls.Add(Me.cmb_Calcular_Metros_Quadrados)
        Me.Panel66.Controls.Add(Me.Label19)
        Me.Panel66.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel66.Location = New System.Drawing.Point(0, 2230)
        Me.Panel66.Name = "Panel66"
        Me.Panel66.Size = New System.Drawing.Size(1242, 24)
        Me.Panel66.TabIndex = 536
        Me.Panel66.Tag = ""
        '
        'cmb_Calcular_Metros_Quadrados
        '
        Me.cmb_Calcular_Metros_Quadrados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calcular_Metros_Quadrados.FormattingEnabled = True
        Me.cmb_Calcular_Metros_Quadrados.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Calcular_Metros_Quadrados.Location = New System.Drawing.Point(267, 3)
        Me.cmb_Calcular_Metros_Quadrados.Name = "cmb_Calcular_Metros_Quadrados"
        Me.cmb_Calcular_Metros_Quadrados.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Calcular_Metros_Quadrados.TabIndex = 69
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(111, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(137, 13)
        Me.Label19.TabIndex = 142
        Me.Label19.Text = "Calcular Metros Quadrados"
        '
        'Panel65
        '
        Me.Panel65.Controls.Add(Me.cmb_Calcular_Metros_Cubicos)
        Me.Panel65.Controls.Add(Me.Label17)
        Me.Panel65.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel65.Location = New System.Drawing.Point(0, 2206)
        Me.Panel65.Name = "Panel65"
        Me.Panel65.Size = New System.Drawing.Size(1242, 24)
        Me.Panel65.TabIndex = 535
        Me.Panel65.Tag = ""
        '
        'cmb_Calcular_Metros_Cubicos
        '
        Me.cmb_Calcular_Metros_Cubicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calcular_Metros_Cubicos.FormattingEnabled = True
        Me.cmb_Calcular_Metros_Cubicos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Calcular_Metros_Cubicos.Location = New System.Drawing.Point(267, 3)
        Me.cmb_Calcular_Metros_Cubicos.Name = "cmb_Calcular_Metros_Cubicos"
        Me.cmb_Calcular_Metros_Cubicos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Calcular_Metros_Cubicos.TabIndex = 69
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(127, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(121, 13)
        Me.Label17.TabIndex = 142
        Me.Label17.Text = "Calcular Metros Cúbicos"
        '
        'Panel60
        '
        Me.Panel60.Controls.Add(Me.txt_OBS)
        Me.Panel60.Controls.Add(Me.Label50)
        Me.Panel60.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel60.Location = New System.Drawing.Point(0, 2143)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(1242, 63)
        Me.Panel60.TabIndex = 530
        Me.Panel60.Tag = "tag_OBS"
        '
        'Panel59
        '
        Me.Panel59.Controls.Add(Me.lkb_AtividadeEconomica)
        Me.Panel59.Controls.Add(Me.txt_Atividade)
        Me.Panel59.Controls.Add(Me.lbl_Atividade)
        Me.Panel59.Controls.Add(Me.btn_Atividade)
        Me.Panel59.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel59.Location = New System.Drawing.Point(0, 2119)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(1242, 24)
        Me.Panel59.TabIndex = 529
        Me.Panel59.Tag = "tag_Atividade"
        '
        'lkb_AtividadeEconomica
        '
        Me.lkb_AtividadeEconomica.AutoSize = True
        Me.lkb_AtividadeEconomica.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_AtividadeEconomica.LinkColor = System.Drawing.Color.Black
        Me.lkb_AtividadeEconomica.Location = New System.Drawing.Point(141, 6)
        Me.lkb_AtividadeEconomica.Name = "lkb_AtividadeEconomica"
        Me.lkb_AtividadeEconomica.Size = New System.Drawing.Size(105, 13)
        Me.lkb_AtividadeEconomica.TabIndex = 470
        Me.lkb_AtividadeEconomica.TabStop = True
        Me.lkb_AtividadeEconomica.Tag = "tag_Atividade"
        Me.lkb_AtividadeEconomica.Text = "Atividade Econômica"
        '
        'txt_Atividade
        '
        Me.txt_Atividade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Atividade.Location = New System.Drawing.Point(266, 3)
        Me.txt_Atividade.Name = "txt_Atividade"
        Me.txt_Atividade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Atividade.TabIndex = 101
        Me.txt_Atividade.Tag = "tag_Atividade"
        Me.txt_Atividade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Atividade
        '
        Me.lbl_Atividade.AutoSize = True
        Me.lbl_Atividade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Atividade.Location = New System.Drawing.Point(354, 6)
        Me.lbl_Atividade.Name = "lbl_Atividade"
        Me.lbl_Atividade.Size = New System.Drawing.Size(138, 13)
        Me.lbl_Atividade.TabIndex = 469
        Me.lbl_Atividade.Tag = "tag_Atividade"
        Me.lbl_Atividade.Text = "ATIVIDADE ECONOMICA"
        '
        'btn_Atividade
        '
        Me.btn_Atividade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Atividade.Location = New System.Drawing.Point(327, 2)
        Me.btn_Atividade.Name = "btn_Atividade"
        Me.btn_Atividade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Atividade.TabIndex = 102
        Me.btn_Atividade.TabStop = False
        Me.btn_Atividade.Tag = "tag_Atividade"
        Me.btn_Atividade.Text = "..."
        Me.btn_Atividade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Atividade.UseVisualStyleBackColor = True
        '
        'Panel100
        '
        Me.Panel100.Controls.Add(Me.gb_Reforma_Tributaria)
        Me.Panel100.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel100.Location = New System.Drawing.Point(0, 2038)
        Me.Panel100.Name = "Panel100"
        Me.Panel100.Size = New System.Drawing.Size(1242, 81)
        Me.Panel100.TabIndex = 541
        Me.Panel100.Tag = "tag_Reforma_Tributaria"
        '
        'gb_Reforma_Tributaria
        '
        Me.gb_Reforma_Tributaria.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Reforma_Tributaria.Controls.Add(Me.txt_PrReducao_Compra_Governamental)
        Me.gb_Reforma_Tributaria.Controls.Add(Me.Label69)
        Me.gb_Reforma_Tributaria.Controls.Add(Me.txt_PrAliquota_Imposto_Seletivo)
        Me.gb_Reforma_Tributaria.Controls.Add(Me.Label142)
        Me.gb_Reforma_Tributaria.Location = New System.Drawing.Point(22, 6)
        Me.gb_Reforma_Tributaria.Name = "gb_Reforma_Tributaria"
    End Sub
End Class
