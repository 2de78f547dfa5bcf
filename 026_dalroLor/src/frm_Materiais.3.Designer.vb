Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        txt_Dacon_SitTributaria_COFINS_Entrada.Location = New System.Drawing.Point(222, 227)
        txt_Dacon_SitTributaria_COFINS_Entrada.Name = "txt_Dacon_SitTributaria_COFINS_Entrada"
        txt_Dacon_SitTributaria_COFINS_Entrada.Size = New System.Drawing.Size(60, 21)
        txt_Dacon_SitTributaria_COFINS_Entrada.TabIndex = 289
        txt_Dacon_SitTributaria_COFINS_Entrada.Tag = ""
        txt_Dacon_SitTributaria_COFINS_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblContaContabilReceita
        lblContaContabilReceita.AutoSize = True
        lblContaContabilReceita.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblContaContabilReceita.Location = New System.Drawing.Point(310, 350)
        lblContaContabilReceita.Name = "lblContaContabilReceita"
        lblContaContabilReceita.Size = New System.Drawing.Size(152, 13)
        lblContaContabilReceita.TabIndex = 288
        lblContaContabilReceita.Tag = ""
        lblContaContabilReceita.Text = "CONTA CONTABIL RECEITA"
        'btnContaContabilReceita
        btnContaContabilReceita.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnContaContabilReceita.Location = New System.Drawing.Point(283, 345)
        btnContaContabilReceita.Name = "btnContaContabilReceita"
        btnContaContabilReceita.Size = New System.Drawing.Size(25, 23)
        btnContaContabilReceita.TabIndex = 286
        btnContaContabilReceita.Tag = ""
        btnContaContabilReceita.Text = "..."
        btnContaContabilReceita.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btnContaContabilReceita.UseVisualStyleBackColor = True
        'txtContaContabilReceita
        txtContaContabilReceita.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtContaContabilReceita.Location = New System.Drawing.Point(222, 346)
        txtContaContabilReceita.Name = "txtContaContabilReceita"
        txtContaContabilReceita.Size = New System.Drawing.Size(60, 21)
        txtContaContabilReceita.TabIndex = 285
        txtContaContabilReceita.Tag = ""
        txtContaContabilReceita.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label119
        Label119.AutoSize = True
        Label119.Location = New System.Drawing.Point(31, 350)
        Label119.Name = "Label119"
        Label119.Size = New System.Drawing.Size(169, 13)
        Label119.TabIndex = 287
        Label119.Tag = ""
        Label119.Text = "Conta Contábil Receita EFD Cont."
        'lblContaContabilDespesa
        lblContaContabilDespesa.AutoSize = True
        lblContaContabilDespesa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblContaContabilDespesa.Location = New System.Drawing.Point(310, 327)
        lblContaContabilDespesa.Name = "lblContaContabilDespesa"
        lblContaContabilDespesa.Size = New System.Drawing.Size(154, 13)
        lblContaContabilDespesa.TabIndex = 284
        lblContaContabilDespesa.Tag = ""
        lblContaContabilDespesa.Text = "CONTA CONTABIL DESPESA"
        'btnContaContabilDespesa
        btnContaContabilDespesa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnContaContabilDespesa.Location = New System.Drawing.Point(283, 322)
        btnContaContabilDespesa.Name = "btnContaContabilDespesa"
        btnContaContabilDespesa.Size = New System.Drawing.Size(25, 23)
        btnContaContabilDespesa.TabIndex = 282
        btnContaContabilDespesa.Tag = ""
        btnContaContabilDespesa.Text = "..."
        btnContaContabilDespesa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btnContaContabilDespesa.UseVisualStyleBackColor = True
        'txtContaContabilDespesa
        txtContaContabilDespesa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtContaContabilDespesa.Location = New System.Drawing.Point(222, 323)
        txtContaContabilDespesa.Name = "txtContaContabilDespesa"
        txtContaContabilDespesa.Size = New System.Drawing.Size(60, 21)
        txtContaContabilDespesa.TabIndex = 281
        txtContaContabilDespesa.Tag = ""
        txtContaContabilDespesa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label118
        Label118.AutoSize = True
        Label118.Location = New System.Drawing.Point(26, 327)
        Label118.Name = "Label118"
        Label118.Size = New System.Drawing.Size(174, 13)
        Label118.TabIndex = 283
        Label118.Tag = ""
        Label118.Text = "Conta Contábil Despesa EFD Cont."
        'Label96
        Label96.AutoSize = True
        Label96.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label96.Location = New System.Drawing.Point(94, 135)
        Label96.Name = "Label96"
        Label96.Size = New System.Drawing.Size(106, 13)
        Label96.TabIndex = 280
        Label96.Tag = ""
        Label96.Text = "Alíquota PIS Entrada"
        'Label97
        Label97.AutoSize = True
        Label97.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label97.Location = New System.Drawing.Point(72, 159)
        Label97.Name = "Label97"
        Label97.Size = New System.Drawing.Size(128, 13)
        Label97.TabIndex = 279
        Label97.Tag = ""
        Label97.Text = "Alíquota COFINS Entrada"
        'txt_Dacon_AlCofinsEntrada
        txt_Dacon_AlCofinsEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Dacon_AlCofinsEntrada.Location = New System.Drawing.Point(222, 155)
        txt_Dacon_AlCofinsEntrada.Name = "txt_Dacon_AlCofinsEntrada"
        txt_Dacon_AlCofinsEntrada.Size = New System.Drawing.Size(86, 21)
        txt_Dacon_AlCofinsEntrada.TabIndex = 6
        txt_Dacon_AlCofinsEntrada.Tag = ""
        txt_Dacon_AlCofinsEntrada.Text = "0,0000"
        txt_Dacon_AlCofinsEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'txt_Dacon_AlPISEntrada
        txt_Dacon_AlPISEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Dacon_AlPISEntrada.Location = New System.Drawing.Point(222, 131)
        txt_Dacon_AlPISEntrada.Name = "txt_Dacon_AlPISEntrada"
        txt_Dacon_AlPISEntrada.Size = New System.Drawing.Size(86, 21)
        txt_Dacon_AlPISEntrada.TabIndex = 5
        txt_Dacon_AlPISEntrada.Tag = ""
        txt_Dacon_AlPISEntrada.Text = "0,0000"
        txt_Dacon_AlPISEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label83
        Label83.AutoSize = True
        Label83.Location = New System.Drawing.Point(109, 40)
        Label83.Name = "Label83"
        Label83.Size = New System.Drawing.Size(91, 13)
        Label83.TabIndex = 276
        Label83.Tag = ""
        Label83.Text = "Tipo de Apuração"
        'cmb_Dacon_Tipo_Apuracao
        cmb_Dacon_Tipo_Apuracao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Dacon_Tipo_Apuracao.FormattingEnabled = True
        cmb_Dacon_Tipo_Apuracao.Items.AddRange(New Object() {"", "01 - Receita Tributada à Alíquota Zero", "02 - Receita Tributada à Alíquota Zero - Monofásica", "03 - Receita de Vendas de Bens do Ativo Permanente", "04 - Receita Sem Incidência da Contribuição - Exportação", "05 - Receita Isenta e Demais Receitas Sem Incidência da Contribuição", "06 - Receita com Suspensão da Contribuição", "07 - Receita de Revenda Decorrente de Operações Sujeitas a Subst. Tributária", "08 - Receita Tributada pelo RET - Patrimônio de Afetação", "09 - Alíquotas diferenciadas", "10 - Alíquotas por unidade de medida de produto", "11 - (-) Substituição pelo não ocorrência do fato gerador presumido", "12 - (-) Créditos presumidos medicamentos", "13 - (-) Créditos admitidos no regime cumulativo", "14 - (-) Pago pelo substituo tributário", "15 - (-) Outras deduções", "16 - Substituto tributário - alíquotas diferenciadas", "17 - Substituto tributário - Alíquotas por unidde de medida de produto", "18 - Contribuição a pagar retida de cooperados", "19 - Contribuição a pagar de SCP", "33 - Créditos Calculados a Alíquotas Diferenciadas", "34 - Créditos Calculados por Unidade de Medida de Produto", "35 - Créditos da Atividade de Transporte de Cargas à Alíquota de 1,2375% e 5,7%", "36 - Crédito Presumido Relativo a Estoque de Abertura", "37 - Créditos da Atividade Imobiliária", "38 - Outros Créditos a Descontar", "39 - Calculados à Alíquota de 0,9900% e 4,56% (Ativ. Agroindustrial)", "40 - Calculados à Alíquota de 0,5775% e 2,66% (Ativ. Agroindustrial)", "41 - Créditos Apurados (Embalagens)", "42 - Não entra na DACON e deduz da base de Cálculo", "43 - Calculados Sobre Insumos de Origem Animal", "44 - Calculados Sobre Insumos de Origem Vegetal", "45 - Entrada - Deduz na DACON / Saída - Alíquota Zero", "46 - Entrada - Deduz na DACON / Saída - Alíquota Zero Monofásico", "47 - Entrada - Bens para Revenda / Saída - Débito Normal", "48 - Entrada - Bens Utilizados Insumo / Saída - Débito Normal", "49 - Entrada - Serviços Utilizados Insumo / Saída - Débito Normal", "50 - Entrada - Energia / Saída - Débito Normal", "51 - Entrada - Sem Crédito / Saída - Alíquota Zero", "52 - Entrada - Sem Crédito / Saída - Alíquota Zero Monofásico", "53 - Entrada - Armazenagem e Frete / Saída - Débito Normal", "54 - Entrada - Arredondamento Mercantil / Saída - Débito Normal", "55 - Entrada - Outros Créditos / Saída - Débito Normal", "56 - Entrada - Aluguéis de Prédios / Saída - Débito Normal", "57 - Entrada - Aluguéis de Máquinas e Equipamentos / Saída - Débito Normal", "58 - Entrada - Sem Crédito / Saída - com Suspensão da Contribuição", "59 - Entrada - Sem Crédito / Saída Débito Normal", "60 - Entrada - Créd. Presumido Origem Animal - Saída Débito Normal", "61 - Entrada - Créd. Presumido Origem Vegetal - Saída Débito Normal"})
        cmb_Dacon_Tipo_Apuracao.Location = New System.Drawing.Point(222, 36)
        cmb_Dacon_Tipo_Apuracao.Name = "cmb_Dacon_Tipo_Apuracao"
        cmb_Dacon_Tipo_Apuracao.Size = New System.Drawing.Size(795, 21)
        cmb_Dacon_Tipo_Apuracao.TabIndex = 1
        cmb_Dacon_Tipo_Apuracao.Tag = ""
        'txt_Dacon_Codigo_Produto
        txt_Dacon_Codigo_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Dacon_Codigo_Produto.Location = New System.Drawing.Point(222, 60)
        txt_Dacon_Codigo_Produto.MaxLength = 20
        txt_Dacon_Codigo_Produto.Name = "txt_Dacon_Codigo_Produto"
        txt_Dacon_Codigo_Produto.Size = New System.Drawing.Size(135, 21)
        txt_Dacon_Codigo_Produto.TabIndex = 2
        txt_Dacon_Codigo_Produto.Tag = ""
        'Label82
        Label82.AutoSize = True
        Label82.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label82.Location = New System.Drawing.Point(14, 64)
        Label82.Name = "Label82"
        Label82.Size = New System.Drawing.Size(186, 13)
        Label82.TabIndex = 274
        Label82.Tag = ""
        Label82.Text = "Código Produto Alíquota Diferenciada"
        'Label80
        Label80.AutoSize = True
        Label80.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label80.Location = New System.Drawing.Point(106, 88)
        Label80.Name = "Label80"
        Label80.Size = New System.Drawing.Size(94, 13)
        Label80.TabIndex = 272
        Label80.Tag = ""
        Label80.Text = "Alíquota PIS Saída"
        'Label81
        Label81.AutoSize = True
        Label81.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label81.Location = New System.Drawing.Point(84, 112)
        Label81.Name = "Label81"
        Label81.Size = New System.Drawing.Size(116, 13)
        Label81.TabIndex = 271
        Label81.Tag = ""
        Label81.Text = "Alíquota COFINS Saída"
        'txt_Dacon_AlCofins
        txt_Dacon_AlCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Dacon_AlCofins.Location = New System.Drawing.Point(222, 108)
        txt_Dacon_AlCofins.Name = "txt_Dacon_AlCofins"
        txt_Dacon_AlCofins.Size = New System.Drawing.Size(86, 21)
        txt_Dacon_AlCofins.TabIndex = 4
        txt_Dacon_AlCofins.Tag = ""
        txt_Dacon_AlCofins.Text = "0,0000"
        txt_Dacon_AlCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'txt_Dacon_AlPis
        txt_Dacon_AlPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Dacon_AlPis.Location = New System.Drawing.Point(222, 84)
        txt_Dacon_AlPis.Name = "txt_Dacon_AlPis"
        txt_Dacon_AlPis.Size = New System.Drawing.Size(86, 21)
        txt_Dacon_AlPis.TabIndex = 3
        txt_Dacon_AlPis.Tag = ""
        txt_Dacon_AlPis.Text = "0,0000"
        txt_Dacon_AlPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lbl_Dacon_Tipo_Debito_PisCofins
        lbl_Dacon_Tipo_Debito_PisCofins.AutoSize = True
        lbl_Dacon_Tipo_Debito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Dacon_Tipo_Debito_PisCofins.Location = New System.Drawing.Point(310, 303)
        lbl_Dacon_Tipo_Debito_PisCofins.Name = "lbl_Dacon_Tipo_Debito_PisCofins"
        lbl_Dacon_Tipo_Debito_PisCofins.Size = New System.Drawing.Size(143, 13)
        lbl_Dacon_Tipo_Debito_PisCofins.TabIndex = 268
        lbl_Dacon_Tipo_Debito_PisCofins.Tag = ""
        lbl_Dacon_Tipo_Debito_PisCofins.Text = "TIPO DEBITO PIS COFINS"
        'btn_Dacon_Tipo_Debito_PisCofins
        btn_Dacon_Tipo_Debito_PisCofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Dacon_Tipo_Debito_PisCofins.Location = New System.Drawing.Point(283, 298)
        btn_Dacon_Tipo_Debito_PisCofins.Name = "btn_Dacon_Tipo_Debito_PisCofins"
        btn_Dacon_Tipo_Debito_PisCofins.Size = New System.Drawing.Size(25, 23)
        btn_Dacon_Tipo_Debito_PisCofins.TabIndex = 14
        btn_Dacon_Tipo_Debito_PisCofins.Tag = ""
        btn_Dacon_Tipo_Debito_PisCofins.Text = "..."
        btn_Dacon_Tipo_Debito_PisCofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Dacon_Tipo_Debito_PisCofins.UseVisualStyleBackColor = True
        'txt_Dacon_Tipo_Debito_PisCofins
        txt_Dacon_Tipo_Debito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Dacon_Tipo_Debito_PisCofins.Location = New System.Drawing.Point(222, 299)
        txt_Dacon_Tipo_Debito_PisCofins.Name = "txt_Dacon_Tipo_Debito_PisCofins"
        txt_Dacon_Tipo_Debito_PisCofins.Size = New System.Drawing.Size(60, 21)
        txt_Dacon_Tipo_Debito_PisCofins.TabIndex = 13
        txt_Dacon_Tipo_Debito_PisCofins.Tag = ""
        txt_Dacon_Tipo_Debito_PisCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label78
        Label78.AutoSize = True
        Label78.Location = New System.Drawing.Point(78, 303)
        Label78.Name = "Label78"
        Label78.Size = New System.Drawing.Size(122, 13)
        Label78.TabIndex = 265
        Label78.Tag = ""
        Label78.Text = "Tipo Débito PIS/COFINS"
        'lbl_Dacon_SitTributaria_PIS_Saida
        lbl_Dacon_SitTributaria_PIS_Saida.AutoSize = True
        lbl_Dacon_SitTributaria_PIS_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Dacon_SitTributaria_PIS_Saida.Location = New System.Drawing.Point(310, 207)
        lbl_Dacon_SitTributaria_PIS_Saida.Name = "lbl_Dacon_SitTributaria_PIS_Saida"
        lbl_Dacon_SitTributaria_PIS_Saida.Size = New System.Drawing.Size(161, 13)
        lbl_Dacon_SitTributaria_PIS_Saida.TabIndex = 264
        lbl_Dacon_SitTributaria_PIS_Saida.Tag = ""
        lbl_Dacon_SitTributaria_PIS_Saida.Text = "SIT TRIBUTARIA PIS SAIDA"
        'btn_Dacon_SitTributaria_PIS_Saida
        btn_Dacon_SitTributaria_PIS_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Dacon_SitTributaria_PIS_Saida.Location = New System.Drawing.Point(283, 202)
        btn_Dacon_SitTributaria_PIS_Saida.Name = "btn_Dacon_SitTributaria_PIS_Saida"
        btn_Dacon_SitTributaria_PIS_Saida.Size = New System.Drawing.Size(25, 23)
        btn_Dacon_SitTributaria_PIS_Saida.TabIndex = 10
        btn_Dacon_SitTributaria_PIS_Saida.Tag = ""
        btn_Dacon_SitTributaria_PIS_Saida.Text = "..."
        btn_Dacon_SitTributaria_PIS_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Dacon_SitTributaria_PIS_Saida.UseVisualStyleBackColor = True
        'Label79
        Label79.AutoSize = True
        Label79.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label79.Location = New System.Drawing.Point(126, 208)
        Label79.Name = "Label79"
        Label79.Size = New System.Drawing.Size(74, 13)
        Label79.TabIndex = 263
        Label79.Tag = ""
        Label79.Text = "CST PIS Saída"
        'txt_Dacon_SitTributaria_PIS_Saida
        txt_Dacon_SitTributaria_PIS_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Dacon_SitTributaria_PIS_Saida.Location = New System.Drawing.Point(222, 203)
        txt_Dacon_SitTributaria_PIS_Saida.Name = "txt_Dacon_SitTributaria_PIS_Saida"
        txt_Dacon_SitTributaria_PIS_Saida.Size = New System.Drawing.Size(60, 21)
        txt_Dacon_SitTributaria_PIS_Saida.TabIndex = 9
        txt_Dacon_SitTributaria_PIS_Saida.Tag = ""
        txt_Dacon_SitTributaria_PIS_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lbl_Dacon_Tipo_Credito_PisCofins
        lbl_Dacon_Tipo_Credito_PisCofins.AutoSize = True
        lbl_Dacon_Tipo_Credito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Dacon_Tipo_Credito_PisCofins.Location = New System.Drawing.Point(310, 279)
        lbl_Dacon_Tipo_Credito_PisCofins.Name = "lbl_Dacon_Tipo_Credito_PisCofins"
        lbl_Dacon_Tipo_Credito_PisCofins.Size = New System.Drawing.Size(151, 13)
        lbl_Dacon_Tipo_Credito_PisCofins.TabIndex = 260
        lbl_Dacon_Tipo_Credito_PisCofins.Tag = ""
        lbl_Dacon_Tipo_Credito_PisCofins.Text = "TIPO CREDITO PIS COFINS"
        'btn_Dacon_Tipo_Credito_PisCofins
        btn_Dacon_Tipo_Credito_PisCofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Dacon_Tipo_Credito_PisCofins.Location = New System.Drawing.Point(283, 274)
        btn_Dacon_Tipo_Credito_PisCofins.Name = "btn_Dacon_Tipo_Credito_PisCofins"
        btn_Dacon_Tipo_Credito_PisCofins.Size = New System.Drawing.Size(25, 23)
        btn_Dacon_Tipo_Credito_PisCofins.TabIndex = 12
        btn_Dacon_Tipo_Credito_PisCofins.Tag = ""
        btn_Dacon_Tipo_Credito_PisCofins.Text = "..."
        btn_Dacon_Tipo_Credito_PisCofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Dacon_Tipo_Credito_PisCofins.UseVisualStyleBackColor = True
        'txt_Dacon_Tipo_Credito_PisCofins
        txt_Dacon_Tipo_Credito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Dacon_Tipo_Credito_PisCofins.Location = New System.Drawing.Point(222, 275)
        txt_Dacon_Tipo_Credito_PisCofins.Name = "txt_Dacon_Tipo_Credito_PisCofins"
        txt_Dacon_Tipo_Credito_PisCofins.Size = New System.Drawing.Size(60, 21)
        txt_Dacon_Tipo_Credito_PisCofins.TabIndex = 11
        txt_Dacon_Tipo_Credito_PisCofins.Tag = ""
        txt_Dacon_Tipo_Credito_PisCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label76
        Label76.AutoSize = True
        Label76.Location = New System.Drawing.Point(74, 279)
        Label76.Name = "Label76"
        Label76.Size = New System.Drawing.Size(126, 13)
        Label76.TabIndex = 257
        Label76.Tag = ""
        Label76.Text = "Tipo Crédito PIS/COFINS"
        'lbl_Dacon_SitTributaria_PIS_Entrada
        lbl_Dacon_SitTributaria_PIS_Entrada.AutoSize = True
        lbl_Dacon_SitTributaria_PIS_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Dacon_SitTributaria_PIS_Entrada.Location = New System.Drawing.Point(310, 183)
        lbl_Dacon_SitTributaria_PIS_Entrada.Name = "lbl_Dacon_SitTributaria_PIS_Entrada"
        lbl_Dacon_SitTributaria_PIS_Entrada.Size = New System.Drawing.Size(177, 13)
        lbl_Dacon_SitTributaria_PIS_Entrada.TabIndex = 256
        lbl_Dacon_SitTributaria_PIS_Entrada.Tag = ""
        lbl_Dacon_SitTributaria_PIS_Entrada.Text = "SIT TRIBUTARIA PIS ENTRADA"
        'btn_Dacon_SitTributaria_PIS_Entrada
        btn_Dacon_SitTributaria_PIS_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Dacon_SitTributaria_PIS_Entrada.Location = New System.Drawing.Point(283, 178)
        btn_Dacon_SitTributaria_PIS_Entrada.Name = "btn_Dacon_SitTributaria_PIS_Entrada"
        btn_Dacon_SitTributaria_PIS_Entrada.Size = New System.Drawing.Size(25, 23)
        btn_Dacon_SitTributaria_PIS_Entrada.TabIndex = 8
        btn_Dacon_SitTributaria_PIS_Entrada.Tag = ""
        btn_Dacon_SitTributaria_PIS_Entrada.Text = "..."
        btn_Dacon_SitTributaria_PIS_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Dacon_SitTributaria_PIS_Entrada.UseVisualStyleBackColor = True
        'Label77
        Label77.AutoSize = True
        Label77.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label77.Location = New System.Drawing.Point(114, 183)
        Label77.Name = "Label77"
        Label77.Size = New System.Drawing.Size(86, 13)
        Label77.TabIndex = 255
        Label77.Tag = ""
        Label77.Text = "CST PIS Entrada"
        'txt_Dacon_SitTributaria_PIS_Entrada
        txt_Dacon_SitTributaria_PIS_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Dacon_SitTributaria_PIS_Entrada.Location = New System.Drawing.Point(222, 179)
        txt_Dacon_SitTributaria_PIS_Entrada.Name = "txt_Dacon_SitTributaria_PIS_Entrada"
        txt_Dacon_SitTributaria_PIS_Entrada.Size = New System.Drawing.Size(60, 21)
        txt_Dacon_SitTributaria_PIS_Entrada.TabIndex = 7
        txt_Dacon_SitTributaria_PIS_Entrada.Tag = ""
        txt_Dacon_SitTributaria_PIS_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label75
        Label75.AutoSize = True
        Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label75.Location = New System.Drawing.Point(568, 7)
        Label75.Name = "Label75"
        Label75.Size = New System.Drawing.Size(605, 13)
        Label75.TabIndex = 89
        Label75.Tag = ""
        Label75.Text = "Exemplo: Informar o Código da Filial para usar em uma Filial. Para mais Filiais U" &
    "tilizar (Código separado por ;). Exemplo: 1;2;3"
        'txt_Filiais
        txt_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Filiais.Location = New System.Drawing.Point(234, 3)
        txt_Filiais.MaxLength = 2000
        txt_Filiais.Name = "txt_Filiais"
        txt_Filiais.Size = New System.Drawing.Size(328, 21)
        txt_Filiais.TabIndex = 89
        txt_Filiais.Tag = "tag_filiais"
        'Label74
        Label74.AutoSize = True
        Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label74.Location = New System.Drawing.Point(128, 6)
        Label74.Name = "Label74"
        Label74.Size = New System.Drawing.Size(84, 13)
        Label74.TabIndex = 306
        Label74.Tag = "tag_filiais"
        Label74.Text = "Filiais Permitidas"
        'Label73
        Label73.AutoSize = True
        Label73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label73.Location = New System.Drawing.Point(128, 7)
        Label73.Name = "Label73"
        Label73.Size = New System.Drawing.Size(87, 13)
        Label73.TabIndex = 304
        Label73.Tag = "tag_vlcusto_final"
        Label73.Text = "Valor Custo Final"
        'txt_VlCusto_Final
        txt_VlCusto_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_VlCusto_Final.Location = New System.Drawing.Point(234, 3)
        txt_VlCusto_Final.Name = "txt_VlCusto_Final"
        txt_VlCusto_Final.Size = New System.Drawing.Size(86, 21)
        txt_VlCusto_Final.TabIndex = 38
        txt_VlCusto_Final.Tag = "tag_vlcusto_final"
        txt_VlCusto_Final.Text = "0,00"
        txt_VlCusto_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lbl_Historico_Despesa_NFEntrada
        lbl_Historico_Despesa_NFEntrada.AutoSize = True
        lbl_Historico_Despesa_NFEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Historico_Despesa_NFEntrada.Location = New System.Drawing.Point(321, 7)
        lbl_Historico_Despesa_NFEntrada.Name = "lbl_Historico_Despesa_NFEntrada"
        lbl_Historico_Despesa_NFEntrada.Size = New System.Drawing.Size(129, 13)
        lbl_Historico_Despesa_NFEntrada.TabIndex = 302
        lbl_Historico_Despesa_NFEntrada.Tag = ""
        lbl_Historico_Despesa_NFEntrada.Text = "HISTÓRICO DESPESAS"
        'txt_Conta_Contabil_Despesa_NFEntrada
        txt_Conta_Contabil_Despesa_NFEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Conta_Contabil_Despesa_NFEntrada.Location = New System.Drawing.Point(234, 3)
        txt_Conta_Contabil_Despesa_NFEntrada.Name = "txt_Conta_Contabil_Despesa_NFEntrada"
        txt_Conta_Contabil_Despesa_NFEntrada.Size = New System.Drawing.Size(60, 21)
        txt_Conta_Contabil_Despesa_NFEntrada.TabIndex = 72
        txt_Conta_Contabil_Despesa_NFEntrada.Tag = "tag_contactb_despesa_nf_entrada"
        txt_Conta_Contabil_Despesa_NFEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'btn_Historico_Despesa_NFEntrada
        btn_Historico_Despesa_NFEntrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Historico_Despesa_NFEntrada.Location = New System.Drawing.Point(294, 2)
        btn_Historico_Despesa_NFEntrada.Name = "btn_Historico_Despesa_NFEntrada"
        btn_Historico_Despesa_NFEntrada.Size = New System.Drawing.Size(25, 23)
        btn_Historico_Despesa_NFEntrada.TabIndex = 77
        btn_Historico_Despesa_NFEntrada.Tag = "tag_historicoctb_despesa_nf_entrada"
        btn_Historico_Despesa_NFEntrada.Text = "..."
        btn_Historico_Despesa_NFEntrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Historico_Despesa_NFEntrada.UseVisualStyleBackColor = True
        'Label70
        Label70.AutoSize = True
        Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label70.Location = New System.Drawing.Point(46, 7)
        Label70.Name = "Label70"
        Label70.Size = New System.Drawing.Size(169, 13)
        Label70.TabIndex = 299
        Label70.Tag = "tag_contactb_despesa_nf_entrada"
        Label70.Text = "Conta Contábil Débito NF Entrada"
        'Label72
        Label72.AutoSize = True
        Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label72.Location = New System.Drawing.Point(19, 7)
        Label72.Name = "Label72"
        Label72.Size = New System.Drawing.Size(196, 13)
        Label72.TabIndex = 301
        Label72.Tag = "tag_historicoctb_despesa_nf_entrada"
        Label72.Text = "Histórico Contábil Despesas NF Entrada"
        'btn_Conta_Contabil_Despesa_NFEntrada
        btn_Conta_Contabil_Despesa_NFEntrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Conta_Contabil_Despesa_NFEntrada.Location = New System.Drawing.Point(294, 2)
        btn_Conta_Contabil_Despesa_NFEntrada.Name = "btn_Conta_Contabil_Despesa_NFEntrada"
        btn_Conta_Contabil_Despesa_NFEntrada.Size = New System.Drawing.Size(25, 23)
        btn_Conta_Contabil_Despesa_NFEntrada.TabIndex = 73
        btn_Conta_Contabil_Despesa_NFEntrada.TabStop = False
        btn_Conta_Contabil_Despesa_NFEntrada.Tag = "tag_contactb_despesa_nf_entrada"
        btn_Conta_Contabil_Despesa_NFEntrada.Text = "..."
        btn_Conta_Contabil_Despesa_NFEntrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Conta_Contabil_Despesa_NFEntrada.UseVisualStyleBackColor = True
        'txt_Historico_Despesa_NFEntrada
        txt_Historico_Despesa_NFEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Historico_Despesa_NFEntrada.Location = New System.Drawing.Point(234, 3)
        txt_Historico_Despesa_NFEntrada.Name = "txt_Historico_Despesa_NFEntrada"
        txt_Historico_Despesa_NFEntrada.Size = New System.Drawing.Size(60, 21)
        txt_Historico_Despesa_NFEntrada.TabIndex = 76
        txt_Historico_Despesa_NFEntrada.Tag = "tag_historicoctb_despesa_nf_entrada"
        txt_Historico_Despesa_NFEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lbl_Conta_Contabil_Despesa_NFEntrada
        lbl_Conta_Contabil_Despesa_NFEntrada.AutoSize = True
        lbl_Conta_Contabil_Despesa_NFEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Conta_Contabil_Despesa_NFEntrada.Location = New System.Drawing.Point(321, 7)
        lbl_Conta_Contabil_Despesa_NFEntrada.Name = "lbl_Conta_Contabil_Despesa_NFEntrada"
        lbl_Conta_Contabil_Despesa_NFEntrada.Size = New System.Drawing.Size(164, 13)
        lbl_Conta_Contabil_Despesa_NFEntrada.TabIndex = 300
        lbl_Conta_Contabil_Despesa_NFEntrada.Tag = ""
        lbl_Conta_Contabil_Despesa_NFEntrada.Text = "CONTA CONTABIL  DESPESAS"
        'txt_Medida
        txt_Medida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Medida.Location = New System.Drawing.Point(234, 3)
        txt_Medida.Name = "txt_Medida"
        txt_Medida.Size = New System.Drawing.Size(60, 21)
        txt_Medida.TabIndex = 66
        txt_Medida.Tag = "tag_Medida"
        txt_Medida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'btn_Medida
        btn_Medida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Medida.Location = New System.Drawing.Point(294, 2)
        btn_Medida.Name = "btn_Medida"
        btn_Medida.Size = New System.Drawing.Size(25, 23)
        btn_Medida.TabIndex = 67
        btn_Medida.TabStop = False
        btn_Medida.Tag = "tag_Medida"
        btn_Medida.Text = "..."
        btn_Medida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Medida.UseVisualStyleBackColor = True
        'lbl_Medida
        lbl_Medida.AutoSize = True
        lbl_Medida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Medida.Location = New System.Drawing.Point(321, 7)
        lbl_Medida.Name = "lbl_Medida"
        lbl_Medida.Size = New System.Drawing.Size(52, 13)
        lbl_Medida.TabIndex = 293
        lbl_Medida.Tag = ""
        lbl_Medida.Text = "MEDIDA"
        'Label71
        Label71.AutoSize = True
        Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label71.Location = New System.Drawing.Point(174, 7)
        Label71.Name = "Label71"
        Label71.Size = New System.Drawing.Size(41, 13)
        Label71.TabIndex = 294
        Label71.Tag = "tag_Medida"
        Label71.Text = "Medida"
        'txt_Grade_Tributaria
        txt_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Grade_Tributaria.Location = New System.Drawing.Point(234, 3)
        txt_Grade_Tributaria.MaxLength = 9
        txt_Grade_Tributaria.Name = "txt_Grade_Tributaria"
        txt_Grade_Tributaria.Size = New System.Drawing.Size(60, 21)
        txt_Grade_Tributaria.TabIndex = 16
        txt_Grade_Tributaria.Tag = "tag_grade"
        txt_Grade_Tributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'btn_Grade_Tributaria
        btn_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Grade_Tributaria.Location = New System.Drawing.Point(294, 2)
        btn_Grade_Tributaria.Name = "btn_Grade_Tributaria"
        btn_Grade_Tributaria.Size = New System.Drawing.Size(25, 23)
        btn_Grade_Tributaria.TabIndex = 17
        btn_Grade_Tributaria.Tag = "tag_grade"
        btn_Grade_Tributaria.Text = "..."
        btn_Grade_Tributaria.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Grade_Tributaria.UseVisualStyleBackColor = True
        'lbl_Grade_Tributaria
        lbl_Grade_Tributaria.AutoSize = True
        lbl_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Grade_Tributaria.Location = New System.Drawing.Point(321, 7)
        lbl_Grade_Tributaria.Name = "lbl_Grade_Tributaria"
        lbl_Grade_Tributaria.Size = New System.Drawing.Size(119, 13)
        lbl_Grade_Tributaria.TabIndex = 290
        lbl_Grade_Tributaria.Text = "GRADE TRIBUTARIA"
        'txt_Tipo_Embalagem
        txt_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Tipo_Embalagem.Location = New System.Drawing.Point(234, 3)
        txt_Tipo_Embalagem.Name = "txt_Tipo_Embalagem"
        txt_Tipo_Embalagem.Size = New System.Drawing.Size(60, 21)
        txt_Tipo_Embalagem.TabIndex = 64
        txt_Tipo_Embalagem.Tag = "tag_tipo_embalagem"
        txt_Tipo_Embalagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'btn_Tipo_Embalagem
        btn_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Tipo_Embalagem.Location = New System.Drawing.Point(294, 2)
        btn_Tipo_Embalagem.Name = "btn_Tipo_Embalagem"
        btn_Tipo_Embalagem.Size = New System.Drawing.Size(25, 23)
        btn_Tipo_Embalagem.TabIndex = 65
        btn_Tipo_Embalagem.TabStop = False
        btn_Tipo_Embalagem.Tag = "tag_tipo_embalagem"
        btn_Tipo_Embalagem.Text = "..."
        btn_Tipo_Embalagem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Tipo_Embalagem.UseVisualStyleBackColor = True
        'lbl_Tipo_Embalagem
        lbl_Tipo_Embalagem.AutoSize = True
        lbl_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Tipo_Embalagem.Location = New System.Drawing.Point(321, 7)
        lbl_Tipo_Embalagem.Name = "lbl_Tipo_Embalagem"
        lbl_Tipo_Embalagem.Size = New System.Drawing.Size(106, 13)
        lbl_Tipo_Embalagem.TabIndex = 285
        lbl_Tipo_Embalagem.Tag = ""
        lbl_Tipo_Embalagem.Text = "TIPO EMBALAGEM"
        'lab_Tipo_Embalagem
        lab_Tipo_Embalagem.AutoSize = True
        lab_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lab_Tipo_Embalagem.Location = New System.Drawing.Point(116, 7)
        lab_Tipo_Embalagem.Name = "lab_Tipo_Embalagem"
        lab_Tipo_Embalagem.Size = New System.Drawing.Size(99, 13)
        lab_Tipo_Embalagem.TabIndex = 286
        lab_Tipo_Embalagem.Tag = "tag_tipo_embalagem"
        lab_Tipo_Embalagem.Text = "Tipo de Embalagem"
        'txt_Fornecedor
        txt_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Fornecedor.Location = New System.Drawing.Point(234, 3)
        txt_Fornecedor.Name = "txt_Fornecedor"
        txt_Fornecedor.Size = New System.Drawing.Size(60, 21)
        txt_Fornecedor.TabIndex = 62
        txt_Fornecedor.Tag = "tag_fornecedor_principal"
        txt_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label68
        Label68.AutoSize = True
        Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label68.Location = New System.Drawing.Point(111, 7)
        Label68.Name = "Label68"
        Label68.Size = New System.Drawing.Size(104, 13)
        Label68.TabIndex = 281
        Label68.Tag = "tag_fornecedor_principal"
        Label68.Text = "Fornecedor Principal"
        'btn_Fornecedor
        btn_Fornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Fornecedor.Location = New System.Drawing.Point(294, 2)
        btn_Fornecedor.Name = "btn_Fornecedor"
        btn_Fornecedor.Size = New System.Drawing.Size(25, 23)
        btn_Fornecedor.TabIndex = 63
        btn_Fornecedor.TabStop = False
        btn_Fornecedor.Tag = "tag_fornecedor_principal"
        btn_Fornecedor.Text = "..."
        btn_Fornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Fornecedor.UseVisualStyleBackColor = True
        'lbl_Fornecedor
        lbl_Fornecedor.AutoSize = True
        lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Fornecedor.Location = New System.Drawing.Point(321, 7)
        lbl_Fornecedor.Name = "lbl_Fornecedor"
        lbl_Fornecedor.Size = New System.Drawing.Size(142, 13)
        lbl_Fornecedor.TabIndex = 282
        lbl_Fornecedor.Tag = ""
        lbl_Fornecedor.Text = "FORNECEDOR PRINCIPAL"
        'Label67
        Label67.AutoSize = True
        Label67.Location = New System.Drawing.Point(160, 7)
        Label67.Name = "Label67"
        Label67.Size = New System.Drawing.Size(55, 13)
        Label67.TabIndex = 278
        Label67.Tag = "tag_Exibir_PDV"
        Label67.Text = "Exibir PDV"
        'cmb_Exibir_PDV
        cmb_Exibir_PDV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Exibir_PDV.FormattingEnabled = True
        cmb_Exibir_PDV.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Exibir_PDV.Location = New System.Drawing.Point(234, 3)
        cmb_Exibir_PDV.Name = "cmb_Exibir_PDV"
        cmb_Exibir_PDV.Size = New System.Drawing.Size(60, 21)
        cmb_Exibir_PDV.TabIndex = 79
        cmb_Exibir_PDV.Tag = "tag_Exibir_PDV"
        'txt_Lucro_Minimo_Estimado
        txt_Lucro_Minimo_Estimado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Lucro_Minimo_Estimado.Location = New System.Drawing.Point(234, 3)
        txt_Lucro_Minimo_Estimado.Name = "txt_Lucro_Minimo_Estimado"
        txt_Lucro_Minimo_Estimado.Size = New System.Drawing.Size(86, 21)
        txt_Lucro_Minimo_Estimado.TabIndex = 40
        txt_Lucro_Minimo_Estimado.Tag = "tag_lucro_minimo_estimado"
        txt_Lucro_Minimo_Estimado.Text = "0,00"
        txt_Lucro_Minimo_Estimado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label66
        Label66.AutoSize = True
        Label66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label66.Location = New System.Drawing.Point(87, 7)
        Label66.Name = "Label66"
        Label66.Size = New System.Drawing.Size(128, 13)
        Label66.TabIndex = 276
        Label66.Tag = "tag_lucro_minimo_estimado"
        Label66.Text = "% Lucro Mínimo Estimado"
        'txt_Lucro_Estimado
        txt_Lucro_Estimado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Lucro_Estimado.Location = New System.Drawing.Point(234, 3)
        txt_Lucro_Estimado.Name = "txt_Lucro_Estimado"
        txt_Lucro_Estimado.Size = New System.Drawing.Size(86, 21)
        txt_Lucro_Estimado.TabIndex = 39
        txt_Lucro_Estimado.Tag = "tag_lucro_estimado"
        txt_Lucro_Estimado.Text = "0,00"
        txt_Lucro_Estimado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label65
        Label65.AutoSize = True
        Label65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label65.Location = New System.Drawing.Point(122, 7)
        Label65.Name = "Label65"
        Label65.Size = New System.Drawing.Size(93, 13)
        Label65.TabIndex = 270
        Label65.Tag = "tag_lucro_estimado"
        Label65.Text = "% Lucro Estimado"
        'Label64
        Label64.AutoSize = True
        Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label64.Location = New System.Drawing.Point(65, 7)
        Label64.Name = "Label64"
        Label64.Size = New System.Drawing.Size(150, 13)
        Label64.TabIndex = 268
        Label64.Tag = "tag_prmargem_stsimples"
        Label64.Text = "% Margem ST - MVA - Simples"
        'txt_PrMargem_ST_Emp_Simples
        txt_PrMargem_ST_Emp_Simples.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_PrMargem_ST_Emp_Simples.Location = New System.Drawing.Point(234, 3)
        txt_PrMargem_ST_Emp_Simples.Name = "txt_PrMargem_ST_Emp_Simples"
        txt_PrMargem_ST_Emp_Simples.Size = New System.Drawing.Size(86, 21)
        txt_PrMargem_ST_Emp_Simples.TabIndex = 29
        txt_PrMargem_ST_Emp_Simples.Tag = "tag_prmargem_stsimples"
        txt_PrMargem_ST_Emp_Simples.Text = "0,00"
        txt_PrMargem_ST_Emp_Simples.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'label_VlCusto_Gerencial
        label_VlCusto_Gerencial.AutoSize = True
        label_VlCusto_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        label_VlCusto_Gerencial.Location = New System.Drawing.Point(106, 7)
        label_VlCusto_Gerencial.Name = "label_VlCusto_Gerencial"
        label_VlCusto_Gerencial.Size = New System.Drawing.Size(109, 13)
        label_VlCusto_Gerencial.TabIndex = 266
        label_VlCusto_Gerencial.Tag = "tag_vlcusto_gerencial"
        label_VlCusto_Gerencial.Text = "Valor Custo Gerencial"
        'txt_VlCusto_Gerencial
        txt_VlCusto_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_VlCusto_Gerencial.Location = New System.Drawing.Point(234, 3)
        txt_VlCusto_Gerencial.Name = "txt_VlCusto_Gerencial"
        txt_VlCusto_Gerencial.Size = New System.Drawing.Size(86, 21)
        txt_VlCusto_Gerencial.TabIndex = 37
        txt_VlCusto_Gerencial.Tag = "tag_vlcusto_gerencial"
        txt_VlCusto_Gerencial.Text = "0,00"
        txt_VlCusto_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'label_VlVendaDois
        label_VlVendaDois.AutoSize = True
        label_VlVendaDois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        label_VlVendaDois.Location = New System.Drawing.Point(128, 7)
        label_VlVendaDois.Name = "label_VlVendaDois"
        label_VlVendaDois.Size = New System.Drawing.Size(87, 13)
        label_VlVendaDois.TabIndex = 264
        label_VlVendaDois.Tag = "tag_vlvenda_dois"
        label_VlVendaDois.Text = "Valor Venda Dois"
        'txt_VlVenda_Dois
        txt_VlVenda_Dois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_VlVenda_Dois.Location = New System.Drawing.Point(234, 3)
        txt_VlVenda_Dois.Name = "txt_VlVenda_Dois"
        txt_VlVenda_Dois.Size = New System.Drawing.Size(86, 21)
        txt_VlVenda_Dois.TabIndex = 36
        txt_VlVenda_Dois.Tag = "tag_vlvenda_dois"
        txt_VlVenda_Dois.Text = "0,00"
        txt_VlVenda_Dois.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'txt_Tipo
        txt_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Tipo.Location = New System.Drawing.Point(234, 3)
        txt_Tipo.Name = "txt_Tipo"
        txt_Tipo.Size = New System.Drawing.Size(60, 21)
        txt_Tipo.TabIndex = 12
        txt_Tipo.Tag = "tag_tipo"
        txt_Tipo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label63
        Label63.AutoSize = True
        Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label63.Location = New System.Drawing.Point(188, 7)
        Label63.Name = "Label63"
        Label63.Size = New System.Drawing.Size(27, 13)
        Label63.TabIndex = 261
        Label63.Tag = "tag_tipo"
        Label63.Text = "Tipo"
        'btn_Tipo
        btn_Tipo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Tipo.Location = New System.Drawing.Point(294, 2)
        btn_Tipo.Name = "btn_Tipo"
        btn_Tipo.Size = New System.Drawing.Size(25, 23)
        btn_Tipo.TabIndex = 13
        btn_Tipo.Tag = "tag_tipo"
        btn_Tipo.Text = "..."
        btn_Tipo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Tipo.UseVisualStyleBackColor = True
        'lbl_Tipo
        lbl_Tipo.AutoSize = True
        lbl_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Tipo.Location = New System.Drawing.Point(321, 7)
        lbl_Tipo.Name = "lbl_Tipo"
        lbl_Tipo.Size = New System.Drawing.Size(34, 13)
        lbl_Tipo.TabIndex = 262
        lbl_Tipo.Text = "TIPO"
        'txt_Forma
        txt_Forma.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Forma.Location = New System.Drawing.Point(234, 3)
        txt_Forma.Name = "txt_Forma"
        txt_Forma.Size = New System.Drawing.Size(60, 21)
        txt_Forma.TabIndex = 10
        txt_Forma.Tag = "tag_forma"
        txt_Forma.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label56
        Label56.AutoSize = True
        Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label56.Location = New System.Drawing.Point(178, 7)
        Label56.Name = "Label56"
        Label56.Size = New System.Drawing.Size(37, 13)
        Label56.TabIndex = 257
        Label56.Tag = "tag_forma"
        Label56.Text = "Forma"
        'btn_Forma
        btn_Forma.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Forma.Location = New System.Drawing.Point(294, 2)
        btn_Forma.Name = "btn_Forma"
        btn_Forma.Size = New System.Drawing.Size(25, 23)
        btn_Forma.TabIndex = 11
        btn_Forma.Tag = "tag_forma"
        btn_Forma.Text = "..."
        btn_Forma.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Forma.UseVisualStyleBackColor = True
        'lbl_Forma
        lbl_Forma.AutoSize = True
        lbl_Forma.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Forma.Location = New System.Drawing.Point(321, 7)
        lbl_Forma.Name = "lbl_Forma"
        lbl_Forma.Size = New System.Drawing.Size(47, 13)
        lbl_Forma.TabIndex = 258
        lbl_Forma.Text = "FORMA"
        'txt_Finame
        txt_Finame.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Finame.Location = New System.Drawing.Point(234, 3)
        txt_Finame.MaxLength = 20
        txt_Finame.Name = "txt_Finame"
        txt_Finame.Size = New System.Drawing.Size(135, 21)
        txt_Finame.TabIndex = 21
        txt_Finame.Tag = "tag_finame"
        'Label46
        Label46.AutoSize = True
        Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label46.Location = New System.Drawing.Point(148, 7)
        Label46.Name = "Label46"
        Label46.Size = New System.Drawing.Size(67, 13)
        Label46.TabIndex = 246
        Label46.Tag = "tag_finame"
        Label46.Text = "Cód. Finame"
        'txt_Conta_Ctb_APrazo
        txt_Conta_Ctb_APrazo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Conta_Ctb_APrazo.Location = New System.Drawing.Point(234, 3)
        txt_Conta_Ctb_APrazo.Name = "txt_Conta_Ctb_APrazo"
        txt_Conta_Ctb_APrazo.Size = New System.Drawing.Size(60, 21)
        txt_Conta_Ctb_APrazo.TabIndex = 70
        txt_Conta_Ctb_APrazo.Tag = "tag_contactb_aprazo"
        txt_Conta_Ctb_APrazo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label61
        Label61.AutoSize = True
        Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label61.Location = New System.Drawing.Point(64, 7)
        Label61.Name = "Label61"
        Label61.Size = New System.Drawing.Size(151, 13)
        Label61.TabIndex = 243
        Label61.Tag = "tag_contactb_aprazo"
        Label61.Text = "Conta Crédito Vendas a Prazo"
        'btn_ContaCtb_APrazo
        btn_ContaCtb_APrazo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_ContaCtb_APrazo.Location = New System.Drawing.Point(294, 2)
        btn_ContaCtb_APrazo.Name = "btn_ContaCtb_APrazo"
        btn_ContaCtb_APrazo.Size = New System.Drawing.Size(25, 23)
        btn_ContaCtb_APrazo.TabIndex = 71
        btn_ContaCtb_APrazo.Tag = "tag_contactb_aprazo"
        btn_ContaCtb_APrazo.Text = "..."
        btn_ContaCtb_APrazo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_ContaCtb_APrazo.UseVisualStyleBackColor = True
        'lbl_Conta_Ctb_APrazo
        lbl_Conta_Ctb_APrazo.AutoSize = True
        lbl_Conta_Ctb_APrazo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Conta_Ctb_APrazo.Location = New System.Drawing.Point(321, 7)
        lbl_Conta_Ctb_APrazo.Name = "lbl_Conta_Ctb_APrazo"
        lbl_Conta_Ctb_APrazo.Size = New System.Drawing.Size(154, 13)
        lbl_Conta_Ctb_APrazo.TabIndex = 244
        lbl_Conta_Ctb_APrazo.Text = "CONTA CONTABIL A PRAZO"
        'txt_NrCod_Inteligente
        txt_NrCod_Inteligente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_NrCod_Inteligente.Location = New System.Drawing.Point(234, 3)
        txt_NrCod_Inteligente.MaxLength = 50
        txt_NrCod_Inteligente.Name = "txt_NrCod_Inteligente"
        txt_NrCod_Inteligente.Size = New System.Drawing.Size(135, 21)
        txt_NrCod_Inteligente.TabIndex = 20
        txt_NrCod_Inteligente.Tag = "tag_nrcod_inteligente"
        'Label60
        Label60.AutoSize = True
        Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label60.Location = New System.Drawing.Point(130, 7)
        Label60.Name = "Label60"
        Label60.Size = New System.Drawing.Size(85, 13)
        Label60.TabIndex = 240
        Label60.Tag = "tag_nrcod_inteligente"
        Label60.Text = "Cód. Inteligente"
        'txt_NrEspessura
        txt_NrEspessura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_NrEspessura.Location = New System.Drawing.Point(234, 3)
        txt_NrEspessura.Name = "txt_NrEspessura"
        txt_NrEspessura.Size = New System.Drawing.Size(86, 21)
        txt_NrEspessura.TabIndex = 54
        txt_NrEspessura.Tag = "tag_nrespessura"
        txt_NrEspessura.Text = "0,00"
        txt_NrEspessura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label59
        Label59.AutoSize = True
        Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label59.Location = New System.Drawing.Point(159, 7)
        Label59.Name = "Label59"
        Label59.Size = New System.Drawing.Size(56, 13)
        Label59.TabIndex = 238
        Label59.Tag = "tag_nrespessura"
        Label59.Text = "Espessura"
        'txt_NrComprimento
        txt_NrComprimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_NrComprimento.Location = New System.Drawing.Point(234, 3)
        txt_NrComprimento.Name = "txt_NrComprimento"
        txt_NrComprimento.Size = New System.Drawing.Size(86, 21)
        txt_NrComprimento.TabIndex = 49
        txt_NrComprimento.Tag = "tag_nrcomprimento"
        txt_NrComprimento.Text = "0,0000"
        txt_NrComprimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label35
        Label35.AutoSize = True
        Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label35.Location = New System.Drawing.Point(147, 7)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(68, 13)
        Label35.TabIndex = 236
        Label35.Tag = "tag_nrcomprimento"
        Label35.Text = "Comprimento"
        'txt_NrLargura
        txt_NrLargura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_NrLargura.Location = New System.Drawing.Point(234, 3)
        txt_NrLargura.Name = "txt_NrLargura"
        txt_NrLargura.Size = New System.Drawing.Size(86, 21)
        txt_NrLargura.TabIndex = 48
        txt_NrLargura.Tag = "tag_nrlargura"
        txt_NrLargura.Text = "0,0000"
        txt_NrLargura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label30
        Label30.AutoSize = True
        Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label30.Location = New System.Drawing.Point(172, 7)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(43, 13)
        Label30.TabIndex = 234
        Label30.Tag = "tag_nrlargura"
        Label30.Text = "Largura"
        'txt_NrAltura
        txt_NrAltura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_NrAltura.Location = New System.Drawing.Point(234, 3)
        txt_NrAltura.Name = "txt_NrAltura"
        txt_NrAltura.Size = New System.Drawing.Size(86, 21)
        txt_NrAltura.TabIndex = 47
        txt_NrAltura.Tag = "tag_nraltura"
        txt_NrAltura.Text = "0,0000"
        txt_NrAltura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    End Sub

End Class
