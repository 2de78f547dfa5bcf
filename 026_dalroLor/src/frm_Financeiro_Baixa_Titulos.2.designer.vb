Partial Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()

        txt_FrPagto.TextAlign = HorizontalAlignment.Center

        '0070-2014
        Me.txt_DtBase_Juros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtBase_Juros.Location = New System.Drawing.Point(141, 1)
        Me.txt_DtBase_Juros.Name = "txt_DtBase_Juros"
        Me.txt_DtBase_Juros.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtBase_Juros.TabIndex = 28
        Me.txt_DtBase_Juros.Tag = "tag_DataBaseJuros"
        Me.txt_DtBase_Juros.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Label19.AutoSize = True
        Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label19.Location = New System.Drawing.Point(26, 6)
        Label19.Name = "Label19"
        Label19.Size = New System.Drawing.Size(94, 13)
        Label19.TabIndex = 182
        Label19.Tag = "tag_FormaPagamento"
        Label19.Text = "Forma Pagamento"
        '0070-2014
        '00-01-2015
        '
        'Label21
        '
        Label21.AutoSize = True
        Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label21.Location = New System.Drawing.Point(-2, 5)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(121, 13)
        Label21.TabIndex = 201
        Label21.Tag = "tag_DataBaseJuros"
        Label21.Text = "Data Base Juros / Multa"
        '00-01-2015
        '
        'lbl_Carteira
        '
        lbl_Carteira.AutoSize = True
        lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Carteira.Location = New System.Drawing.Point(230, 7)
        lbl_Carteira.Name = "lbl_Carteira"
        lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        lbl_Carteira.TabIndex = 187
        lbl_Carteira.Tag = "tag_Carteira"
        lbl_Carteira.Text = "CARTEIRA"
        '
        'lab_Situacao
        '
        lab_Situacao.AutoSize = True
        lab_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lab_Situacao.Location = New System.Drawing.Point(71, 5)
        lab_Situacao.Name = "lab_Situacao"
        lab_Situacao.Size = New System.Drawing.Size(48, 13)
        lab_Situacao.TabIndex = 190
        lab_Situacao.Tag = "tag_Situacao"
        lab_Situacao.Text = "Situação"
        '
        'btn_Carteira
        '
        btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Carteira.Location = New System.Drawing.Point(202, 1)
        btn_Carteira.Name = "btn_Carteira"
        btn_Carteira.Size = New System.Drawing.Size(25, 23)
        btn_Carteira.TabIndex = 23
        btn_Carteira.TabStop = False
        btn_Carteira.Tag = "tag_Carteira"
        btn_Carteira.Text = "..."
        btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Carteira.UseVisualStyleBackColor = True
        '
        'cmb_Situacao_Filtro
        '
        cmb_Situacao_Filtro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Situacao_Filtro.FormattingEnabled = True
        cmb_Situacao_Filtro.Items.AddRange(New Object() {"TODOS", "DESCONTADO", "ENDOSSADO", "LUCROS E PERDAS", "CARTÓRIO", "PROTESTADO", "SPC", "SERASA", "SUSTADO", "CANCELADO", "CHEQUE DEVOLVIDO", "BAIXADO", "PROCED. COBRANÇA EFETUADO", "PRIMEIRA CARTA", "SEGUNDA CARTA", "NENHUM", "EM EXECUÇÃO", "LIQUIDAÇÃO DESCONTO"})
        cmb_Situacao_Filtro.Location = New System.Drawing.Point(141, 2)
        cmb_Situacao_Filtro.Name = "cmb_Situacao_Filtro"
        cmb_Situacao_Filtro.Size = New System.Drawing.Size(227, 21)
        cmb_Situacao_Filtro.TabIndex = 27
        cmb_Situacao_Filtro.Tag = "tag_Situacao"
        '
        'Label17
        '
        Label17.AutoSize = True
        Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label17.Location = New System.Drawing.Point(74, 7)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(46, 13)
        Label17.TabIndex = 186
        Label17.Tag = "tag_Carteira"
        Label17.Text = "Carteira"
        '
        'txt_Carteira
        '
        txt_Carteira.AccessibleDescription = "isFiltro"
        txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Carteira.Location = New System.Drawing.Point(142, 2)
        txt_Carteira.Name = "txt_Carteira"
        txt_Carteira.Size = New System.Drawing.Size(60, 21)
        txt_Carteira.TabIndex = 22
        txt_Carteira.Tag = "tag_Carteira"
        txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Filial
        '
        txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Filial.Location = New System.Drawing.Point(148, 97)
        txt_Filial.Name = "txt_Filial"
        txt_Filial.Size = New System.Drawing.Size(60, 21)
        txt_Filial.TabIndex = 0
        txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Label14.AutoSize = True
        Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label14.Location = New System.Drawing.Point(43, 6)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(77, 13)
        Label14.TabIndex = 53
        Label14.Tag = "tag_Vencimento"
        Label14.Text = "Vencimento de"
        '
        'Label15
        '
        Label15.AutoSize = True
        Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label15.Location = New System.Drawing.Point(233, 6)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(13, 13)
        Label15.TabIndex = 54
        Label15.Tag = ""
        Label15.Text = "à"
        '
        'txt_DtFinal
        '
        txt_DtFinal.AccessibleDescription = "isFiltro"
        txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_DtFinal.Location = New System.Drawing.Point(251, 2)
        txt_DtFinal.Name = "txt_DtFinal"
        txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        txt_DtFinal.TabIndex = 3
        txt_DtFinal.Tag = "tag_Vencimento"
        txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtInicial
        '
        txt_DtInicial.AccessibleDescription = "isFiltro"
        txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_DtInicial.Location = New System.Drawing.Point(142, 2)
        txt_DtInicial.Name = "txt_DtInicial"
        txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        txt_DtInicial.TabIndex = 2
        txt_DtInicial.Tag = "tag_Vencimento"
        txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label2.Location = New System.Drawing.Point(44, 6)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(75, 13)
        Label2.TabIndex = 57
        Label2.Tag = "tag_ValorSaldo"
        Label2.Text = "Valor Saldo de"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.Location = New System.Drawing.Point(233, 6)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(13, 13)
        Label1.TabIndex = 58
        Label1.Tag = ""
        Label1.Text = "à"
        '
        'txt_VlFinal
        '
        txt_VlFinal.AccessibleDescription = "isFiltro"
        txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_VlFinal.Location = New System.Drawing.Point(251, 2)
        txt_VlFinal.Name = "txt_VlFinal"
        txt_VlFinal.Size = New System.Drawing.Size(86, 21)
        txt_VlFinal.TabIndex = 9
        txt_VlFinal.Tag = "tag_ValorSaldo"
        txt_VlFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlInicial
        '
        txt_VlInicial.AccessibleDescription = "isFiltro"
        txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_VlInicial.Location = New System.Drawing.Point(142, 2)
        txt_VlInicial.Name = "txt_VlInicial"
        txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        txt_VlInicial.TabIndex = 8
        txt_VlInicial.Tag = "tag_ValorSaldo"
        txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label4.Location = New System.Drawing.Point(100, 101)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(27, 13)
        Label4.TabIndex = 86
        Label4.Text = "Filial"
        '
        'btn_Filial
        '
        btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Filial.Location = New System.Drawing.Point(208, 96)
        btn_Filial.Name = "btn_Filial"
        btn_Filial.Size = New System.Drawing.Size(25, 23)
        btn_Filial.TabIndex = 1
        btn_Filial.TabStop = False
        btn_Filial.Text = "..."
        btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Filial.Location = New System.Drawing.Point(236, 101)
        lbl_Filial.Name = "lbl_Filial"
        lbl_Filial.Size = New System.Drawing.Size(160, 13)
        lbl_Filial.TabIndex = 87
        lbl_Filial.Text = "FILIAL"
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label5.Location = New System.Drawing.Point(18, 6)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(101, 13)
        Label5.TabIndex = 92
        Label5.Tag = "tag_NumeroDocumento"
        Label5.Text = "Número Documento"
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label3.Location = New System.Drawing.Point(234, 6)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(13, 13)
        Label3.TabIndex = 93
        Label3.Tag = ""
        Label3.Text = "à"
        '
        'txt_NrDocumento_Final
        '
        txt_NrDocumento_Final.AccessibleDescription = "isFiltro"
        txt_NrDocumento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_NrDocumento_Final.Location = New System.Drawing.Point(251, 2)
        txt_NrDocumento_Final.Name = "txt_NrDocumento_Final"
        txt_NrDocumento_Final.Size = New System.Drawing.Size(86, 21)
        txt_NrDocumento_Final.TabIndex = 11
        txt_NrDocumento_Final.Tag = "tag_NumeroDocumento"
        txt_NrDocumento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Inicial
        '
        txt_NrDocumento_Inicial.AccessibleDescription = "isFiltro"
        txt_NrDocumento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_NrDocumento_Inicial.Location = New System.Drawing.Point(142, 2)
        txt_NrDocumento_Inicial.Name = "txt_NrDocumento_Inicial"
        txt_NrDocumento_Inicial.Size = New System.Drawing.Size(86, 21)
        txt_NrDocumento_Inicial.TabIndex = 10
        txt_NrDocumento_Inicial.Tag = "tag_NumeroDocumento"
        txt_NrDocumento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Label13.AutoSize = True
        Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label13.Location = New System.Drawing.Point(34, 6)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(86, 13)
        Label13.TabIndex = 193
        Label13.Tag = "tag_DataEmissao"
        Label13.Text = "Data Emissão de"
        '
        'txt_Nosso_Numero_Inicial
        '
        txt_Nosso_Numero_Inicial.AccessibleDescription = "isFiltro"
        txt_Nosso_Numero_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Nosso_Numero_Inicial.Location = New System.Drawing.Point(142, 2)
        txt_Nosso_Numero_Inicial.Name = "txt_Nosso_Numero_Inicial"
        txt_Nosso_Numero_Inicial.Size = New System.Drawing.Size(86, 21)
        txt_Nosso_Numero_Inicial.TabIndex = 12
        txt_Nosso_Numero_Inicial.Tag = "tag_NossoNumero"
        txt_Nosso_Numero_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Label12.AutoSize = True
        Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label12.Location = New System.Drawing.Point(233, 6)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(13, 13)
        Label12.TabIndex = 194
        Label12.Tag = ""
        Label12.Text = "à"
        '
        'txt_Nosso_Numero_Final
        '
        txt_Nosso_Numero_Final.AccessibleDescription = "isFiltro"
        txt_Nosso_Numero_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Nosso_Numero_Final.Location = New System.Drawing.Point(251, 2)
        txt_Nosso_Numero_Final.Name = "txt_Nosso_Numero_Final"
        txt_Nosso_Numero_Final.Size = New System.Drawing.Size(86, 21)
        txt_Nosso_Numero_Final.TabIndex = 13
        txt_Nosso_Numero_Final.Tag = "tag_NossoNumero"
        txt_Nosso_Numero_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Final
        '
        txt_DtEmissao_Final.AccessibleDescription = "isFiltro"
        txt_DtEmissao_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_DtEmissao_Final.Location = New System.Drawing.Point(251, 2)
        txt_DtEmissao_Final.Name = "txt_DtEmissao_Final"
        txt_DtEmissao_Final.Size = New System.Drawing.Size(86, 21)
        txt_DtEmissao_Final.TabIndex = 5
        txt_DtEmissao_Final.Tag = "tag_DataEmissao"
        txt_DtEmissao_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Label6.AutoSize = True
        Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label6.Location = New System.Drawing.Point(233, 6)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(13, 13)
        Label6.TabIndex = 198
        Label6.Tag = ""
        Label6.Text = "à"
        '
        'txt_DtEmissao_Inicial
        '
        txt_DtEmissao_Inicial.AccessibleDescription = "isFiltro"
        txt_DtEmissao_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_DtEmissao_Inicial.Location = New System.Drawing.Point(142, 2)
        txt_DtEmissao_Inicial.Name = "txt_DtEmissao_Inicial"
        txt_DtEmissao_Inicial.Size = New System.Drawing.Size(86, 21)
        txt_DtEmissao_Inicial.TabIndex = 4
        txt_DtEmissao_Inicial.Tag = "tag_DataEmissao"
        txt_DtEmissao_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Label16.AutoSize = True
        Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label16.Location = New System.Drawing.Point(44, 6)
        Label16.Name = "Label16"
        Label16.Size = New System.Drawing.Size(76, 13)
        Label16.TabIndex = 197
        Label16.Tag = "tag_NossoNumero"
        Label16.Text = "Nosso Número"
        '
        'gb_Filtrar_Titulos
        '
        gb_Filtrar_Titulos.Controls.Add(X_Ambos)
        gb_Filtrar_Titulos.Controls.Add(X_Cheques)
        gb_Filtrar_Titulos.Controls.Add(X_Titulos_AReceber)
        gb_Filtrar_Titulos.Location = New System.Drawing.Point(26, 52)
        gb_Filtrar_Titulos.Name = "gb_Filtrar_Titulos"
        gb_Filtrar_Titulos.Size = New System.Drawing.Size(399, 39)
        gb_Filtrar_Titulos.TabIndex = 36
        gb_Filtrar_Titulos.TabStop = False
        gb_Filtrar_Titulos.Text = " Filtrar  "
        '
        'X_Ambos
        '
        X_Ambos.AutoSize = True
        X_Ambos.Checked = True
        X_Ambos.Location = New System.Drawing.Point(11, 16)
        X_Ambos.Name = "X_Ambos"
        X_Ambos.Size = New System.Drawing.Size(57, 17)
        X_Ambos.TabIndex = 4
        X_Ambos.TabStop = True
        X_Ambos.Text = "Ambos"
        X_Ambos.UseVisualStyleBackColor = True
        '
        'X_Cheques
        '
        X_Cheques.AutoSize = True
        X_Cheques.Location = New System.Drawing.Point(317, 16)
        X_Cheques.Name = "X_Cheques"
        X_Cheques.Size = New System.Drawing.Size(67, 17)
        X_Cheques.TabIndex = 1
        X_Cheques.Text = "Cheques"
        X_Cheques.UseVisualStyleBackColor = True
        '
        'X_Titulos_AReceber
        '
        X_Titulos_AReceber.AutoSize = True
        X_Titulos_AReceber.Location = New System.Drawing.Point(144, 16)
        X_Titulos_AReceber.Name = "X_Titulos_AReceber"
        X_Titulos_AReceber.Size = New System.Drawing.Size(108, 17)
        X_Titulos_AReceber.TabIndex = 0
        X_Titulos_AReceber.Text = "Títulos a Receber"
        X_Titulos_AReceber.UseVisualStyleBackColor = True
        '
        'grbAtualizarSituacaoTitulos
        '
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.txtDataAtualizacaoSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.labelDataAtualizacaoSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.lblContaCorrenteEntrada)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.gb_BaixaColetiva)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.txtContaCorrenteEntrada)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.btnContaCorrenteEntrada)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.labelContaCorrenteEntrada)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.lblSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.txtSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.btnSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.labelSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.cmdAtualizarSituacaoTitulos)
        Me.grbAtualizarSituacaoTitulos.Location = New System.Drawing.Point(431, 10)
        Me.grbAtualizarSituacaoTitulos.Name = "grbAtualizarSituacaoTitulos"
        Me.grbAtualizarSituacaoTitulos.Size = New System.Drawing.Size(521, 138)
        Me.grbAtualizarSituacaoTitulos.TabIndex = 37
        Me.grbAtualizarSituacaoTitulos.TabStop = False
        Me.grbAtualizarSituacaoTitulos.Text = " Atualizar Situação Atual do Títulos "
        Me.grbAtualizarSituacaoTitulos.Visible = False
        '
        'txtDataAtualizacaoSituacao
        '
        Me.txtDataAtualizacaoSituacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataAtualizacaoSituacao.Location = New System.Drawing.Point(159, 21)
        Me.txtDataAtualizacaoSituacao.Name = "txtDataAtualizacaoSituacao"
        Me.txtDataAtualizacaoSituacao.Size = New System.Drawing.Size(86, 21)
        Me.txtDataAtualizacaoSituacao.TabIndex = 0
        Me.txtDataAtualizacaoSituacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelDataAtualizacaoSituacao
        '
        Me.labelDataAtualizacaoSituacao.AutoSize = True
        Me.labelDataAtualizacaoSituacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDataAtualizacaoSituacao.Location = New System.Drawing.Point(34, 25)
        Me.labelDataAtualizacaoSituacao.Name = "labelDataAtualizacaoSituacao"
        Me.labelDataAtualizacaoSituacao.Size = New System.Drawing.Size(103, 13)
        Me.labelDataAtualizacaoSituacao.TabIndex = 187
        Me.labelDataAtualizacaoSituacao.Text = "Data Atualização"
        '
        'lblContaCorrenteEntrada
        '
        Me.lblContaCorrenteEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaCorrenteEntrada.Location = New System.Drawing.Point(249, 73)
        Me.lblContaCorrenteEntrada.Name = "lblContaCorrenteEntrada"
        Me.lblContaCorrenteEntrada.Size = New System.Drawing.Size(260, 13)
        Me.lblContaCorrenteEntrada.TabIndex = 185
        Me.lblContaCorrenteEntrada.Text = "CONTA CORRENTE ENTRADA"
        '
        'gb_BaixaColetiva
        '
        Me.gb_BaixaColetiva.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_BaixaColetiva.Controls.Add(Me.Label29)
        Me.gb_BaixaColetiva.Controls.Add(Me.cmb_Baixa_Adto_Cliente)
        Me.gb_BaixaColetiva.Controls.Add(Me.Label10)
        Me.gb_BaixaColetiva.Controls.Add(Me.txt_NrCheque)
        Me.gb_BaixaColetiva.Controls.Add(Me.cmd_Executa_Baixa)
        Me.gb_BaixaColetiva.Controls.Add(Me.cmd_Cancelar_Baixa)
        Me.gb_BaixaColetiva.Controls.Add(Me.lbl_Moeda)
        Me.gb_BaixaColetiva.Controls.Add(Me.btn_Moeda)
        Me.gb_BaixaColetiva.Controls.Add(Me.Label20)
        Me.gb_BaixaColetiva.Controls.Add(Me.txt_Moeda)
        Me.gb_BaixaColetiva.Controls.Add(Me.txt_DtRecebimento)
        Me.gb_BaixaColetiva.Controls.Add(Me.lab_DtColetiva)
        Me.gb_BaixaColetiva.Controls.Add(Me.lbl_Historico)
        Me.gb_BaixaColetiva.Controls.Add(Me.btn_Historico)
        Me.gb_BaixaColetiva.Controls.Add(Me.Label7)
        Me.gb_BaixaColetiva.Controls.Add(Me.txt_Historico)
        Me.gb_BaixaColetiva.Controls.Add(Me.lbl_Conta_Corrente_Baixa)
        Me.gb_BaixaColetiva.Controls.Add(Me.btn_Conta_Corrente_Baixa)
        Me.gb_BaixaColetiva.Controls.Add(Me.Label11)
        Me.gb_BaixaColetiva.Controls.Add(Me.txt_Conta_Corrente_Baixa)
        Me.gb_BaixaColetiva.Location = New System.Drawing.Point(110, 0)
        Me.gb_BaixaColetiva.Name = "gb_BaixaColetiva"
        Me.gb_BaixaColetiva.Size = New System.Drawing.Size(588, 209)
        Me.gb_BaixaColetiva.TabIndex = 27
        Me.gb_BaixaColetiva.TabStop = False
        Me.gb_BaixaColetiva.Text = " Dados para Baixa Coletiva dos Lançamentos "
        Me.gb_BaixaColetiva.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(14, 146)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(143, 13)
        Me.Label29.TabIndex = 287
        Me.Label29.Text = "Baixar Adiantamento Cliente"
        '
        'cmb_Baixa_Adto_Cliente
        '
        Me.cmb_Baixa_Adto_Cliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Baixa_Adto_Cliente.FormattingEnabled = True
        Me.cmb_Baixa_Adto_Cliente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Baixa_Adto_Cliente.Location = New System.Drawing.Point(181, 141)
        Me.cmb_Baixa_Adto_Cliente.Name = "cmb_Baixa_Adto_Cliente"
        Me.cmb_Baixa_Adto_Cliente.Size = New System.Drawing.Size(86, 21)
        Me.cmb_Baixa_Adto_Cliente.TabIndex = 286
        Me.cmb_Baixa_Adto_Cliente.Tag = "tag_Baixa_Adto_Cliente"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(73, 121)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 105
        Me.Label10.Text = "Número Cheque"
        '
        'txt_NrCheque
        '
        Me.txt_NrCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCheque.Location = New System.Drawing.Point(181, 117)
        Me.txt_NrCheque.Name = "txt_NrCheque"
        Me.txt_NrCheque.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrCheque.TabIndex = 7
        Me.txt_NrCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmd_Executa_Baixa
        '
        Me.cmd_Executa_Baixa.Location = New System.Drawing.Point(180, 175)
        Me.cmd_Executa_Baixa.Name = "cmd_Executa_Baixa"
        Me.cmd_Executa_Baixa.Size = New System.Drawing.Size(88, 23)
        Me.cmd_Executa_Baixa.TabIndex = 8
        Me.cmd_Executa_Baixa.Text = "&Baixar"
        Me.cmd_Executa_Baixa.UseVisualStyleBackColor = True
        '
        'cmd_Cancelar_Baixa
        '
        Me.cmd_Cancelar_Baixa.Location = New System.Drawing.Point(272, 175)
        Me.cmd_Cancelar_Baixa.Name = "cmd_Cancelar_Baixa"
        Me.cmd_Cancelar_Baixa.Size = New System.Drawing.Size(88, 23)
        Me.cmd_Cancelar_Baixa.TabIndex = 9
        Me.cmd_Cancelar_Baixa.Text = "&Cancelar"
        Me.cmd_Cancelar_Baixa.UseVisualStyleBackColor = True
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(269, 25)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(305, 13)
        Me.lbl_Moeda.TabIndex = 102
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(243, 20)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 1
        Me.btn_Moeda.TabStop = False
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(112, 25)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(45, 13)
        Me.Label20.TabIndex = 101
        Me.Label20.Text = "Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(181, 21)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(62, 21)
        Me.txt_Moeda.TabIndex = 0
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtRecebimento
        '
        Me.txt_DtRecebimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtRecebimento.Location = New System.Drawing.Point(181, 93)
        Me.txt_DtRecebimento.Name = "txt_DtRecebimento"
        Me.txt_DtRecebimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtRecebimento.TabIndex = 6
        Me.txt_DtRecebimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtColetiva
        '
        Me.lab_DtColetiva.AutoSize = True
        Me.lab_DtColetiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtColetiva.Location = New System.Drawing.Point(45, 97)
        Me.lab_DtColetiva.Name = "lab_DtColetiva"
        Me.lab_DtColetiva.Size = New System.Drawing.Size(112, 13)
        Me.lab_DtColetiva.TabIndex = 100
        Me.lab_DtColetiva.Text = "Data Recebimento"
        '
        'lbl_Historico
        '
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(269, 73)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(305, 13)
        Me.lbl_Historico.TabIndex = 99
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(243, 68)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 5
        Me.btn_Historico.TabStop = False
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(51, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(106, 13)
        Me.Label7.TabIndex = 98
        Me.Label7.Text = "Histórico Contábil"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(181, 69)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(62, 21)
        Me.txt_Historico.TabIndex = 4
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente_Baixa
        '
        Me.lbl_Conta_Corrente_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Baixa.Location = New System.Drawing.Point(269, 49)
        Me.lbl_Conta_Corrente_Baixa.Name = "lbl_Conta_Corrente_Baixa"
        Me.lbl_Conta_Corrente_Baixa.Size = New System.Drawing.Size(305, 13)
        Me.lbl_Conta_Corrente_Baixa.TabIndex = 97
        Me.lbl_Conta_Corrente_Baixa.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente_Baixa
        '
        Me.btn_Conta_Corrente_Baixa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Baixa.Location = New System.Drawing.Point(243, 44)
        Me.btn_Conta_Corrente_Baixa.Name = "btn_Conta_Corrente_Baixa"
        Me.btn_Conta_Corrente_Baixa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Baixa.TabIndex = 3
        Me.btn_Conta_Corrente_Baixa.TabStop = False
        Me.btn_Conta_Corrente_Baixa.Text = "..."
        Me.btn_Conta_Corrente_Baixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Baixa.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(64, 49)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 13)
        Me.Label11.TabIndex = 96
        Me.Label11.Text = "Conta Corrente"
        '
        'txt_Conta_Corrente_Baixa
        '
        Me.txt_Conta_Corrente_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Baixa.Location = New System.Drawing.Point(181, 45)
        Me.txt_Conta_Corrente_Baixa.Name = "txt_Conta_Corrente_Baixa"
        Me.txt_Conta_Corrente_Baixa.Size = New System.Drawing.Size(62, 21)
        Me.txt_Conta_Corrente_Baixa.TabIndex = 2
        Me.txt_Conta_Corrente_Baixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtContaCorrenteEntrada
        '
        Me.txtContaCorrenteEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaCorrenteEntrada.Location = New System.Drawing.Point(159, 69)
        Me.txtContaCorrenteEntrada.Name = "txtContaCorrenteEntrada"
        Me.txtContaCorrenteEntrada.Size = New System.Drawing.Size(62, 21)
        Me.txtContaCorrenteEntrada.TabIndex = 3
        Me.txtContaCorrenteEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnContaCorrenteEntrada
        '
        Me.btnContaCorrenteEntrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaCorrenteEntrada.Location = New System.Drawing.Point(221, 68)
        Me.btnContaCorrenteEntrada.Name = "btnContaCorrenteEntrada"
        Me.btnContaCorrenteEntrada.Size = New System.Drawing.Size(25, 23)
        Me.btnContaCorrenteEntrada.TabIndex = 4
        Me.btnContaCorrenteEntrada.TabStop = False
        Me.btnContaCorrenteEntrada.Text = "..."
        Me.btnContaCorrenteEntrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaCorrenteEntrada.UseVisualStyleBackColor = True
        '
        'labelContaCorrenteEntrada
        '
        Me.labelContaCorrenteEntrada.AutoSize = True
        Me.labelContaCorrenteEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelContaCorrenteEntrada.Location = New System.Drawing.Point(14, 73)
        Me.labelContaCorrenteEntrada.Name = "labelContaCorrenteEntrada"
        Me.labelContaCorrenteEntrada.Size = New System.Drawing.Size(123, 13)
        Me.labelContaCorrenteEntrada.TabIndex = 184
        Me.labelContaCorrenteEntrada.Text = "Conta Corrente Entrada"
        '
        'lblSituacao
        '
        Me.lblSituacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacao.Location = New System.Drawing.Point(249, 49)
        Me.lblSituacao.Name = "lblSituacao"
        Me.lblSituacao.Size = New System.Drawing.Size(260, 13)
        Me.lblSituacao.TabIndex = 181
        Me.lblSituacao.Text = "SITUAÇÂO"
        '
        'txtSituacao
        '
        Me.txtSituacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSituacao.Location = New System.Drawing.Point(159, 45)
        Me.txtSituacao.Name = "txtSituacao"
        Me.txtSituacao.Size = New System.Drawing.Size(62, 21)
        Me.txtSituacao.TabIndex = 1
        Me.txtSituacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSituacao
        '
        Me.btnSituacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSituacao.Location = New System.Drawing.Point(221, 44)
        Me.btnSituacao.Name = "btnSituacao"
        Me.btnSituacao.Size = New System.Drawing.Size(25, 23)
        Me.btnSituacao.TabIndex = 2
        Me.btnSituacao.TabStop = False
        Me.btnSituacao.Text = "..."
        Me.btnSituacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSituacao.UseVisualStyleBackColor = True
        '
        'labelSituacao
        '
        Me.labelSituacao.AutoSize = True
        Me.labelSituacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSituacao.Location = New System.Drawing.Point(81, 49)
        Me.labelSituacao.Name = "labelSituacao"
        Me.labelSituacao.Size = New System.Drawing.Size(56, 13)
        Me.labelSituacao.TabIndex = 178
        Me.labelSituacao.Text = "Situação"
        '
        'cmdAtualizarSituacaoTitulos
        '
        Me.cmdAtualizarSituacaoTitulos.Location = New System.Drawing.Point(158, 103)
        Me.cmdAtualizarSituacaoTitulos.Name = "cmdAtualizarSituacaoTitulos"
        Me.cmdAtualizarSituacaoTitulos.Size = New System.Drawing.Size(88, 23)
        Me.cmdAtualizarSituacaoTitulos.TabIndex = 5
        Me.cmdAtualizarSituacaoTitulos.Text = "&Executar"
        Me.cmdAtualizarSituacaoTitulos.UseVisualStyleBackColor = True
        '
        'grb_Visualizar
        '
        grb_Visualizar.Controls.Add(X_EmAberto)
        grb_Visualizar.Controls.Add(X_Todos)
        grb_Visualizar.Controls.Add(X_Baixados)
        grb_Visualizar.Controls.Add(X_Vencidos)
        grb_Visualizar.Controls.Add(X_AVencer)
        grb_Visualizar.Location = New System.Drawing.Point(26, 10)
        grb_Visualizar.Name = "grb_Visualizar"
        grb_Visualizar.Size = New System.Drawing.Size(399, 39)
        grb_Visualizar.TabIndex = 35
        grb_Visualizar.TabStop = False
        grb_Visualizar.Text = " Filtrar Apenas Lançamentos "
        '
        'X_EmAberto
        '
        X_EmAberto.AutoSize = True
        X_EmAberto.Checked = True
        X_EmAberto.Location = New System.Drawing.Point(11, 16)
        X_EmAberto.Name = "X_EmAberto"
        X_EmAberto.Size = New System.Drawing.Size(75, 17)
        X_EmAberto.TabIndex = 4
        X_EmAberto.TabStop = True
        X_EmAberto.Text = "Em Aberto"
        X_EmAberto.UseVisualStyleBackColor = True
        '
        'X_Todos
        '
        X_Todos.AutoSize = True
        X_Todos.Location = New System.Drawing.Point(317, 16)
        X_Todos.Name = "X_Todos"
        X_Todos.Size = New System.Drawing.Size(54, 17)
        X_Todos.TabIndex = 3
        X_Todos.Text = "Todos"
        X_Todos.UseVisualStyleBackColor = True
        '
        'X_Baixados
        '
        X_Baixados.AutoSize = True
        X_Baixados.Location = New System.Drawing.Point(242, 16)
        X_Baixados.Name = "X_Baixados"
        X_Baixados.Size = New System.Drawing.Size(68, 17)
        X_Baixados.TabIndex = 2
        X_Baixados.Text = "Baixados"
        X_Baixados.UseVisualStyleBackColor = True
        '
        'X_Vencidos
        '
        X_Vencidos.AutoSize = True
        X_Vencidos.Location = New System.Drawing.Point(168, 16)
        X_Vencidos.Name = "X_Vencidos"
        X_Vencidos.Size = New System.Drawing.Size(67, 17)
        X_Vencidos.TabIndex = 1
        X_Vencidos.Text = "Vencidos"
        X_Vencidos.UseVisualStyleBackColor = True
        '
        'X_AVencer
        '
        X_AVencer.AutoSize = True
        X_AVencer.Location = New System.Drawing.Point(93, 16)
        X_AVencer.Name = "X_AVencer"
        X_AVencer.Size = New System.Drawing.Size(68, 17)
        X_AVencer.TabIndex = 0
        X_AVencer.Text = "A Vencer"
        X_AVencer.UseVisualStyleBackColor = True
        '
        'Menu_Grid
        '
        Menu_Grid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {mnu_AnotacoesNaAgenda, mnu_NovaAnotacaoNaAgenda, mnu_Separador_Financeiro, mnu_Autorizar_Pagamento, ToolStripMenuItem1, mnu_Historico_Situacoes})
        Menu_Grid.Name = "Menu_Agenda"
        Menu_Grid.Size = New System.Drawing.Size(249, 104)
        '
        'mnu_AnotacoesNaAgenda
        '
        mnu_AnotacoesNaAgenda.Name = "mnu_AnotacoesNaAgenda"
        mnu_AnotacoesNaAgenda.Size = New System.Drawing.Size(248, 22)
        mnu_AnotacoesNaAgenda.Text = "Consulta - Anotações na Agenda"
        '
        'mnu_NovaAnotacaoNaAgenda
        '
        mnu_NovaAnotacaoNaAgenda.Name = "mnu_NovaAnotacaoNaAgenda"
        mnu_NovaAnotacaoNaAgenda.Size = New System.Drawing.Size(248, 22)
        mnu_NovaAnotacaoNaAgenda.Text = "Nova Anotação na Agenda"
        '
        'mnu_Separador_Financeiro
        '
        mnu_Separador_Financeiro.Name = "mnu_Separador_Financeiro"
        mnu_Separador_Financeiro.Size = New System.Drawing.Size(245, 6)
        '
        'mnu_Autorizar_Pagamento
        '
        mnu_Autorizar_Pagamento.Name = "mnu_Autorizar_Pagamento"
        mnu_Autorizar_Pagamento.Size = New System.Drawing.Size(248, 22)
        mnu_Autorizar_Pagamento.Text = "Autorizar Pagamento"
        '
        'ToolStripMenuItem1
        '
        ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        ToolStripMenuItem1.Size = New System.Drawing.Size(245, 6)
        '
        'mnu_Historico_Situacoes
        '
        mnu_Historico_Situacoes.Name = "mnu_Historico_Situacoes"
        mnu_Historico_Situacoes.Size = New System.Drawing.Size(248, 22)
        mnu_Historico_Situacoes.Text = "Histórico de Situações"
        '
        'pnl_Filtro
        '
        pnl_Filtro.AutoScroll = True
        pnl_Filtro.AutoScrollMargin = New System.Drawing.Size(0, 10)
        pnl_Filtro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        pnl_Filtro.Controls.Add(txt_Filial)
        pnl_Filtro.Controls.Add(grb_Visualizar)
        pnl_Filtro.Controls.Add(grbAtualizarSituacaoTitulos)
        pnl_Filtro.Controls.Add(gb_Filtrar_Titulos)
        pnl_Filtro.Controls.Add(Label4)
        pnl_Filtro.Controls.Add(btn_Filial)
        pnl_Filtro.Controls.Add(lbl_Filial)
        pnl_Filtro.Controls.Add(Panel_Filtros_Busca)
        pnl_Filtro.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_Filtro.Location = New System.Drawing.Point(0, 0)
        pnl_Filtro.Name = "pnl_Filtro"
        pnl_Filtro.Size = New System.Drawing.Size(1284, 305)
        pnl_Filtro.TabIndex = 1
        '
        'Panel_Filtros_Busca
        '
        Panel_Filtros_Busca.AutoSize = True
        Panel_Filtros_Busca.Controls.Add(PanelConvenioEmpresa)
        Panel_Filtros_Busca.Controls.Add(PanelConvenio)
        Panel_Filtros_Busca.Controls.Add(PanelMulta)
        Panel_Filtros_Busca.Controls.Add(PanelJuros)
        Panel_Filtros_Busca.Controls.Add(PanelDataBaseJuros)
        Panel_Filtros_Busca.Controls.Add(PanelSituacao)
        Panel_Filtros_Busca.Controls.Add(Panel1)
        Panel_Filtros_Busca.Controls.Add(PanelCarteira)
        Panel_Filtros_Busca.Controls.Add(PanelFormaPagamento)
        Panel_Filtros_Busca.Controls.Add(PanelGrupoEntidade)
        Panel_Filtros_Busca.Controls.Add(PanelContaCorrente)
        Panel_Filtros_Busca.Controls.Add(PanelEntidade)
        Panel_Filtros_Busca.Controls.Add(PanelNumeroNSU)
        Panel_Filtros_Busca.Controls.Add(PanelNossoNumero)
        Panel_Filtros_Busca.Controls.Add(PanelNumeroNfse)
        Panel_Filtros_Busca.Controls.Add(PanelNumeroDocumento)
        Panel_Filtros_Busca.Controls.Add(PanelValorSaldo)
        Panel_Filtros_Busca.Controls.Add(PanelDataBaixa)
        Panel_Filtros_Busca.Controls.Add(PanelDataEmissao)
        Panel_Filtros_Busca.Controls.Add(PanelLancamento)
        Panel_Filtros_Busca.Controls.Add(PanelVencimento)
        Panel_Filtros_Busca.Location = New System.Drawing.Point(6, 120)
        Panel_Filtros_Busca.Name = "Panel_Filtros_Busca"
        Panel_Filtros_Busca.Size = New System.Drawing.Size(949, 499)
        Panel_Filtros_Busca.TabIndex = 290
        '
        'PanelConvenioEmpresa
        '
        Me.PanelConvenioEmpresa.AccessibleDescription = ""
        Me.PanelConvenioEmpresa.BackColor = System.Drawing.Color.Transparent
        Me.PanelConvenioEmpresa.Controls.Add(Label146)
        Me.PanelConvenioEmpresa.Controls.Add(Me.btn_Convenio_Empresa)
        Me.PanelConvenioEmpresa.Controls.Add(Me.txt_Convenio_Empresa)
        Me.PanelConvenioEmpresa.Controls.Add(Me.lbl_Convenio_Empresa)
        Me.PanelConvenioEmpresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelConvenioEmpresa.Location = New System.Drawing.Point(0, 476)
        Me.PanelConvenioEmpresa.Name = "PanelConvenioEmpresa"
        Me.PanelConvenioEmpresa.Size = New System.Drawing.Size(949, 23)
        Me.PanelConvenioEmpresa.TabIndex = 292
        Me.PanelConvenioEmpresa.Tag = "tag_ConvenioEmpresa"
        '
        'Label146
        '
        Label146.AutoSize = True
        Label146.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label146.Location = New System.Drawing.Point(23, 4)
        Label146.Name = "Label146"
        Label146.Size = New System.Drawing.Size(96, 13)
        Label146.TabIndex = 280
        Label146.Tag = "tag_Convenio_Empresa"
        Label146.Text = "Convênio Empresa"
        '
        'btn_Convenio_Empresa
        '
        Me.btn_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio_Empresa.Location = New System.Drawing.Point(201, 0)
        Me.btn_Convenio_Empresa.Name = "btn_Convenio_Empresa"
        Me.btn_Convenio_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio_Empresa.TabIndex = 26
        Me.btn_Convenio_Empresa.TabStop = False
        Me.btn_Convenio_Empresa.Tag = "tag_Convenio_Empresa"
        Me.btn_Convenio_Empresa.Text = "..."
        Me.btn_Convenio_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio_Empresa.UseVisualStyleBackColor = True
        '
        'txt_Convenio_Empresa
        '
        Me.txt_Convenio_Empresa.AccessibleDescription = "isFiltro"
        Me.txt_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio_Empresa.Location = New System.Drawing.Point(141, 1)
        Me.txt_Convenio_Empresa.Name = "txt_Convenio_Empresa"
        Me.txt_Convenio_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio_Empresa.TabIndex = 25
        Me.txt_Convenio_Empresa.Tag = "tag_Convenio_Empresa"
        Me.txt_Convenio_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Convenio_Empresa
        '
        Me.lbl_Convenio_Empresa.AutoSize = True
        Me.lbl_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio_Empresa.Location = New System.Drawing.Point(229, 4)
        Me.lbl_Convenio_Empresa.Name = "lbl_Convenio_Empresa"
        Me.lbl_Convenio_Empresa.Size = New System.Drawing.Size(117, 13)
        Me.lbl_Convenio_Empresa.TabIndex = 281
        Me.lbl_Convenio_Empresa.Tag = "tag_Convenio_Empresa"
        Me.lbl_Convenio_Empresa.Text = "CONVENIO EMPRESA"
        '
        'PanelConvenio
        '
        Me.PanelConvenio.BackColor = System.Drawing.Color.Transparent
        Me.PanelConvenio.Controls.Add(Me.Label31)
        Me.PanelConvenio.Controls.Add(Me.txt_Convenio)
        Me.PanelConvenio.Controls.Add(Me.lbl_Convenio)
        Me.PanelConvenio.Controls.Add(Me.btn_Convenio)
        Me.PanelConvenio.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelConvenio.Location = New System.Drawing.Point(0, 453)
        Me.PanelConvenio.Name = "PanelConvenio"
        Me.PanelConvenio.Size = New System.Drawing.Size(949, 23)
        Me.PanelConvenio.TabIndex = 291
        Me.PanelConvenio.Tag = "tag_Convenio"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(67, 5)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(52, 13)
        Me.Label31.TabIndex = 284
        Me.Label31.Tag = "tag_Convenio"
        Me.Label31.Text = "Convênio"
        '
        'txt_Convenio
        '
        Me.txt_Convenio.AccessibleDescription = "isFiltro"
        Me.txt_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio.Location = New System.Drawing.Point(141, 1)
        Me.txt_Convenio.Name = "txt_Convenio"
        Me.txt_Convenio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio.TabIndex = 23
        Me.txt_Convenio.Tag = "tag_Convenio"
        Me.txt_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(228, 6)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 285
        Me.lbl_Convenio.Tag = "tag_Convenio"
        Me.lbl_Convenio.Text = "CONVENIO"
        '
        'btn_Convenio
        '
        Me.btn_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio.Location = New System.Drawing.Point(201, 0)
        Me.btn_Convenio.Name = "btn_Convenio"
        Me.btn_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio.TabIndex = 24
        Me.btn_Convenio.TabStop = False
        Me.btn_Convenio.Tag = "tag_Convenio"
        Me.btn_Convenio.Text = "..."
        Me.btn_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio.UseVisualStyleBackColor = True
        '
        'PanelMulta
        '
        Me.PanelMulta.BackColor = System.Drawing.Color.Transparent
        Me.PanelMulta.Controls.Add(Me.Label25)
        Me.PanelMulta.Controls.Add(Me.txt_PrMulta_Mensal)
        Me.PanelMulta.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMulta.Location = New System.Drawing.Point(0, 430)
        Me.PanelMulta.Name = "PanelMulta"
        Me.PanelMulta.Size = New System.Drawing.Size(949, 23)
        Me.PanelMulta.TabIndex = 304
        Me.PanelMulta.Tag = "tag_Multa"
        '
        'PanelJuros
        '
        Me.PanelJuros.BackColor = System.Drawing.Color.Transparent
        Me.PanelJuros.Controls.Add(Me.Label18)
        Me.PanelJuros.Controls.Add(Me.txt_PrJuros_Mensal)
        Me.PanelJuros.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelJuros.Location = New System.Drawing.Point(0, 407)
        Me.PanelJuros.Name = "PanelJuros"
        Me.PanelJuros.Size = New System.Drawing.Size(949, 23)
        Me.PanelJuros.TabIndex = 305
        Me.PanelJuros.Tag = "tag_Juros"
        '
        'PanelDataBaseJuros
        '
        Me.PanelDataBaseJuros.BackColor = System.Drawing.Color.Transparent
        Me.PanelDataBaseJuros.Controls.Add(Me.Label21)
        Me.PanelDataBaseJuros.Controls.Add(Me.txt_DtBase_Juros)
        Me.PanelDataBaseJuros.Controls.Add(Me.txt_NrDias_Tolerancia)
        Me.PanelDataBaseJuros.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataBaseJuros.Location = New System.Drawing.Point(0, 384)
        Me.PanelDataBaseJuros.Name = "PanelDataBaseJuros"
        Me.PanelDataBaseJuros.Size = New System.Drawing.Size(949, 23)
        Me.PanelDataBaseJuros.TabIndex = 306
        Me.PanelDataBaseJuros.Tag = "tag_DataBaseJuros"
        '
        'PanelSituacao
        '
        Me.PanelSituacao.BackColor = System.Drawing.Color.Transparent
        Me.PanelSituacao.Controls.Add(Me.lab_Situacao)
        Me.PanelSituacao.Controls.Add(Me.cmb_Situacao_Filtro)
        Me.PanelSituacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSituacao.Location = New System.Drawing.Point(0, 360)
        Me.PanelSituacao.Name = "PanelSituacao"
        Me.PanelSituacao.Size = New System.Drawing.Size(949, 24)
        Me.PanelSituacao.TabIndex = 307
        Me.PanelSituacao.Tag = "tag_Situacao"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.txtCarteiraParcela)
        Me.Panel1.Controls.Add(Me.btnCarteiraParcela)
        Me.Panel1.Controls.Add(Me.lblCarteiraParcela)
        Me.Panel1.Controls.Add(Me.Label37)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 336)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(949, 24)
        Me.Panel1.TabIndex = 310
        Me.Panel1.Tag = "tag_Carteira"
        '
        'txtCarteiraParcela
        '
        Me.txtCarteiraParcela.AccessibleDescription = "isFiltro"
        Me.txtCarteiraParcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteiraParcela.Location = New System.Drawing.Point(142, 2)
        Me.txtCarteiraParcela.Name = "txtCarteiraParcela"
        Me.txtCarteiraParcela.Size = New System.Drawing.Size(60, 21)
        Me.txtCarteiraParcela.TabIndex = 22
    End Sub

End Class
