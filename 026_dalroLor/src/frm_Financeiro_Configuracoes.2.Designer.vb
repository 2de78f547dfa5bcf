Partial Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label2.Location = New System.Drawing.Point(262, 48)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(82, 13)
        Label2.TabIndex = 212
        Label2.Text = "Conta Corrente"
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label4.Location = New System.Drawing.Point(266, 96)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(78, 13)
        Label4.TabIndex = 220
        Label4.Text = "Conta Contábil"
        '
        'btn_Conta_Corrente_Baixa_CP
        '
        btn_Conta_Corrente_Baixa_CP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Conta_Corrente_Baixa_CP.Location = New System.Drawing.Point(422, 43)
        btn_Conta_Corrente_Baixa_CP.Name = "btn_Conta_Corrente_Baixa_CP"
        btn_Conta_Corrente_Baixa_CP.Size = New System.Drawing.Size(25, 23)
        btn_Conta_Corrente_Baixa_CP.TabIndex = 3
        btn_Conta_Corrente_Baixa_CP.TabStop = False
        btn_Conta_Corrente_Baixa_CP.Text = "..."
        btn_Conta_Corrente_Baixa_CP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Conta_Corrente_Baixa_CP.UseVisualStyleBackColor = True
        '
        'txt_Conta_CTB_CP
        '
        txt_Conta_CTB_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Conta_CTB_CP.Location = New System.Drawing.Point(362, 92)
        txt_Conta_CTB_CP.Name = "txt_Conta_CTB_CP"
        txt_Conta_CTB_CP.Size = New System.Drawing.Size(60, 21)
        txt_Conta_CTB_CP.TabIndex = 6
        txt_Conta_CTB_CP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente_Baixa_CP
        '
        lbl_Conta_Corrente_Baixa_CP.AutoSize = True
        lbl_Conta_Corrente_Baixa_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Conta_Corrente_Baixa_CP.Location = New System.Drawing.Point(449, 48)
        lbl_Conta_Corrente_Baixa_CP.Name = "lbl_Conta_Corrente_Baixa_CP"
        lbl_Conta_Corrente_Baixa_CP.Size = New System.Drawing.Size(104, 13)
        lbl_Conta_Corrente_Baixa_CP.TabIndex = 213
        lbl_Conta_Corrente_Baixa_CP.Text = "CONTA CORRENTE"
        '
        'lbl_Moeda_CP
        '
        lbl_Moeda_CP.AutoSize = True
        lbl_Moeda_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Moeda_CP.Location = New System.Drawing.Point(449, 24)
        lbl_Moeda_CP.Name = "lbl_Moeda_CP"
        lbl_Moeda_CP.Size = New System.Drawing.Size(47, 13)
        lbl_Moeda_CP.TabIndex = 217
        lbl_Moeda_CP.Text = "MOEDA"
        '
        'txt_Historico_CP
        '
        txt_Historico_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Historico_CP.Location = New System.Drawing.Point(362, 68)
        txt_Historico_CP.Name = "txt_Historico_CP"
        txt_Historico_CP.Size = New System.Drawing.Size(60, 21)
        txt_Historico_CP.TabIndex = 4
        txt_Historico_CP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Moeda_CP
        '
        btn_Moeda_CP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Moeda_CP.Location = New System.Drawing.Point(422, 19)
        btn_Moeda_CP.Name = "btn_Moeda_CP"
        btn_Moeda_CP.Size = New System.Drawing.Size(25, 23)
        btn_Moeda_CP.TabIndex = 1
        btn_Moeda_CP.TabStop = False
        btn_Moeda_CP.Text = "..."
        btn_Moeda_CP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Moeda_CP.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Label10.AutoSize = True
        Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label10.Location = New System.Drawing.Point(254, 72)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(90, 13)
        Label10.TabIndex = 214
        Label10.Text = "Histórico Contábil"
        '
        'Label12
        '
        Label12.AutoSize = True
        Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label12.Location = New System.Drawing.Point(305, 24)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(39, 13)
        Label12.TabIndex = 216
        Label12.Text = "Moeda"
        '
        'btn_Historico_CP
        '
        btn_Historico_CP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Historico_CP.Location = New System.Drawing.Point(422, 67)
        btn_Historico_CP.Name = "btn_Historico_CP"
        btn_Historico_CP.Size = New System.Drawing.Size(25, 23)
        btn_Historico_CP.TabIndex = 5
        btn_Historico_CP.TabStop = False
        btn_Historico_CP.Text = "..."
        btn_Historico_CP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Historico_CP.UseVisualStyleBackColor = True
        '
        'lbl_Historico_CP
        '
        lbl_Historico_CP.AutoSize = True
        lbl_Historico_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Historico_CP.Location = New System.Drawing.Point(449, 72)
        lbl_Historico_CP.Name = "lbl_Historico_CP"
        lbl_Historico_CP.Size = New System.Drawing.Size(70, 13)
        lbl_Historico_CP.TabIndex = 215
        lbl_Historico_CP.Text = "HISTÓRICO"
        '
        'cmb_Recalcular_Parcelas
        '
        cmb_Recalcular_Parcelas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Recalcular_Parcelas.FormattingEnabled = True
        cmb_Recalcular_Parcelas.Items.AddRange(New Object() {"0 - Não", "1 - Sim", "2 - Forma de Pagamento (Verifica Parcelas)"})
        cmb_Recalcular_Parcelas.Location = New System.Drawing.Point(360, 254)
        cmb_Recalcular_Parcelas.Name = "cmb_Recalcular_Parcelas"
        cmb_Recalcular_Parcelas.Size = New System.Drawing.Size(236, 21)
        cmb_Recalcular_Parcelas.TabIndex = 17
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.Location = New System.Drawing.Point(156, 258)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(186, 13)
        Label1.TabIndex = 207
        Label1.Text = "Recalcular Parcelas Automaticamente"
        '
        'cmb_Bloquear_Nosso_Numero
        '
        cmb_Bloquear_Nosso_Numero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Bloquear_Nosso_Numero.FormattingEnabled = True
        cmb_Bloquear_Nosso_Numero.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Bloquear_Nosso_Numero.Location = New System.Drawing.Point(360, 302)
        cmb_Bloquear_Nosso_Numero.Name = "cmb_Bloquear_Nosso_Numero"
        cmb_Bloquear_Nosso_Numero.Size = New System.Drawing.Size(60, 21)
        cmb_Bloquear_Nosso_Numero.TabIndex = 18
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label5.Location = New System.Drawing.Point(45, 306)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(296, 13)
        Label5.TabIndex = 209
        Label5.Text = "Bloquear Nosso Número Impressão/Agrupamento de Boletos"
        '
        'pnl_Principal
        '
        pnl_Principal.AutoScroll = True
        pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        pnl_Principal.Controls.Add(Me.pnl_DadosConfiguracaoAcertoCooperados)
        pnl_Principal.Controls.Add(Me.pnl_DadosCartaCobranca)
        pnl_Principal.Controls.Add(Me.pnl_DadosGeraisAdicional)
        pnl_Principal.Controls.Add(Me.pnl_DadosDesdobramentoCustos)
        pnl_Principal.Controls.Add(Me.pnl_DadosTef)
        pnl_Principal.Controls.Add(Me.pnl_DadosCheques)
        pnl_Principal.Controls.Add(Me.pnl_DadosDiasMedioAtrasoCalculoRiscoVendas)
        pnl_Principal.Controls.Add(Me.pnl_DadosBaixaTitulosPagar)
        pnl_Principal.Controls.Add(Me.pnl_DadosBaixaTitulosReceber)
        pnl_Principal.Controls.Add(Me.pnl_DadosGerais)
        pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_Principal.Location = New System.Drawing.Point(0, 25)
        pnl_Principal.Name = "pnl_Principal"
        pnl_Principal.Size = New System.Drawing.Size(1429, 1014)
        pnl_Principal.TabIndex = 1
        '
        'pnl_DadosConfiguracaoAcertoCooperados
        '
        Me.pnl_DadosConfiguracaoAcertoCooperados.Controls.Add(Me.GroupBoxCooperados)
        Me.pnl_DadosConfiguracaoAcertoCooperados.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DadosConfiguracaoAcertoCooperados.Location = New System.Drawing.Point(0, 2877)
        Me.pnl_DadosConfiguracaoAcertoCooperados.Name = "pnl_DadosConfiguracaoAcertoCooperados"
        Me.pnl_DadosConfiguracaoAcertoCooperados.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_DadosConfiguracaoAcertoCooperados.Size = New System.Drawing.Size(1412, 135)
        Me.pnl_DadosConfiguracaoAcertoCooperados.TabIndex = 389
        '
        'GroupBoxCooperados
        '
        Me.GroupBoxCooperados.Controls.Add(Me.lbl_ModeloCRCooperado)
        Me.GroupBoxCooperados.Controls.Add(Me.txt_ModeloCRCooperado)
        Me.GroupBoxCooperados.Controls.Add(Me.btn_ModeloBaixaCR)
        Me.GroupBoxCooperados.Controls.Add(Me.lbl_ModeloCPCooperado)
        Me.GroupBoxCooperados.Controls.Add(Me.txt_ModeloCPCooperado)
        Me.GroupBoxCooperados.Controls.Add(Me.btn_ModeloBaixaCP)
        Me.GroupBoxCooperados.Controls.Add(Me.txt_FormaPagamentoCooperado)
        Me.GroupBoxCooperados.Controls.Add(Me.btn_FormaPagamentoCooperado)
        Me.GroupBoxCooperados.Controls.Add(Me.Label95)
        Me.GroupBoxCooperados.Controls.Add(Me.Label92)
        Me.GroupBoxCooperados.Controls.Add(Me.Label93)
        Me.GroupBoxCooperados.Controls.Add(Me.Label94)
        Me.GroupBoxCooperados.Controls.Add(Me.lbl_CarteiraCooperado)
        Me.GroupBoxCooperados.Controls.Add(Me.txt_CarteiraCooperado)
        Me.GroupBoxCooperados.Controls.Add(Me.btn_CarteiraCooperado)
        Me.GroupBoxCooperados.Controls.Add(Me.lbl_FormaPagamentoCooperado)
        Me.GroupBoxCooperados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxCooperados.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxCooperados.Name = "GroupBoxCooperados"
        Me.GroupBoxCooperados.Size = New System.Drawing.Size(1402, 125)
        Me.GroupBoxCooperados.TabIndex = 323
        Me.GroupBoxCooperados.TabStop = False
        Me.GroupBoxCooperados.Text = "Configurações Acerto Cooperados"
        '
        'lbl_ModeloCRCooperado
        '
        Me.lbl_ModeloCRCooperado.AutoSize = True
        Me.lbl_ModeloCRCooperado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ModeloCRCooperado.Location = New System.Drawing.Point(447, 97)
        Me.lbl_ModeloCRCooperado.Name = "lbl_ModeloCRCooperado"
        Me.lbl_ModeloCRCooperado.Size = New System.Drawing.Size(109, 13)
        Me.lbl_ModeloCRCooperado.TabIndex = 375
        Me.lbl_ModeloCRCooperado.Text = "MODELO BAIXA CR"
        '
        'txt_ModeloCRCooperado
        '
        Me.txt_ModeloCRCooperado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ModeloCRCooperado.Location = New System.Drawing.Point(360, 93)
        Me.txt_ModeloCRCooperado.Name = "txt_ModeloCRCooperado"
        Me.txt_ModeloCRCooperado.Size = New System.Drawing.Size(60, 21)
        Me.txt_ModeloCRCooperado.TabIndex = 72
        Me.txt_ModeloCRCooperado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_ModeloBaixaCR
        '
        Me.btn_ModeloBaixaCR.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ModeloBaixaCR.Location = New System.Drawing.Point(420, 92)
        Me.btn_ModeloBaixaCR.Name = "btn_ModeloBaixaCR"
        Me.btn_ModeloBaixaCR.Size = New System.Drawing.Size(25, 23)
        Me.btn_ModeloBaixaCR.TabIndex = 374
        Me.btn_ModeloBaixaCR.TabStop = False
        Me.btn_ModeloBaixaCR.Text = "..."
        Me.btn_ModeloBaixaCR.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_ModeloBaixaCR.UseVisualStyleBackColor = True
        '
        'lbl_ModeloCPCooperado
        '
        Me.lbl_ModeloCPCooperado.AutoSize = True
        Me.lbl_ModeloCPCooperado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ModeloCPCooperado.Location = New System.Drawing.Point(447, 73)
        Me.lbl_ModeloCPCooperado.Name = "lbl_ModeloCPCooperado"
        Me.lbl_ModeloCPCooperado.Size = New System.Drawing.Size(108, 13)
        Me.lbl_ModeloCPCooperado.TabIndex = 372
        Me.lbl_ModeloCPCooperado.Text = "MODELO BAIXA CP"
        '
        'txt_ModeloCPCooperado
        '
        Me.txt_ModeloCPCooperado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ModeloCPCooperado.Location = New System.Drawing.Point(360, 69)
        Me.txt_ModeloCPCooperado.Name = "txt_ModeloCPCooperado"
        Me.txt_ModeloCPCooperado.Size = New System.Drawing.Size(60, 21)
        Me.txt_ModeloCPCooperado.TabIndex = 71
        Me.txt_ModeloCPCooperado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_ModeloBaixaCP
        '
        Me.btn_ModeloBaixaCP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ModeloBaixaCP.Location = New System.Drawing.Point(420, 68)
        Me.btn_ModeloBaixaCP.Name = "btn_ModeloBaixaCP"
        Me.btn_ModeloBaixaCP.Size = New System.Drawing.Size(25, 23)
        Me.btn_ModeloBaixaCP.TabIndex = 371
        Me.btn_ModeloBaixaCP.TabStop = False
        Me.btn_ModeloBaixaCP.Text = "..."
        Me.btn_ModeloBaixaCP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_ModeloBaixaCP.UseVisualStyleBackColor = True
        '
        'txt_FormaPagamentoCooperado
        '
        Me.txt_FormaPagamentoCooperado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FormaPagamentoCooperado.Location = New System.Drawing.Point(360, 21)
        Me.txt_FormaPagamentoCooperado.Name = "txt_FormaPagamentoCooperado"
        Me.txt_FormaPagamentoCooperado.Size = New System.Drawing.Size(60, 21)
        Me.txt_FormaPagamentoCooperado.TabIndex = 69
        Me.txt_FormaPagamentoCooperado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FormaPagamentoCooperado
        '
        Me.btn_FormaPagamentoCooperado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FormaPagamentoCooperado.Location = New System.Drawing.Point(420, 20)
        Me.btn_FormaPagamentoCooperado.Name = "btn_FormaPagamentoCooperado"
        Me.btn_FormaPagamentoCooperado.Size = New System.Drawing.Size(25, 23)
        Me.btn_FormaPagamentoCooperado.TabIndex = 365
        Me.btn_FormaPagamentoCooperado.TabStop = False
        Me.btn_FormaPagamentoCooperado.Text = "..."
        Me.btn_FormaPagamentoCooperado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FormaPagamentoCooperado.UseVisualStyleBackColor = True
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(163, 96)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(174, 13)
        Me.Label95.TabIndex = 323
        Me.Label95.Tag = "tag_ModeloBaixaContasReceber"
        Me.Label95.Text = "Modelo de Baixa Contas a Receber"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(175, 72)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(162, 13)
        Me.Label92.TabIndex = 322
        Me.Label92.Tag = "tag_ModeloBaixaContasPagar"
        Me.Label92.Text = "Modelo de Baixa Contas a Pagar"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(177, 48)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(160, 13)
        Me.Label93.TabIndex = 320
        Me.Label93.Tag = "tag_CarteiraGerarContasPagar"
        Me.Label93.Text = "Carteira - Gerar Contas a Pagar"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(114, 24)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(223, 13)
        Me.Label94.TabIndex = 318
        Me.Label94.Tag = "tag_FormaPagamentoGerarContasPagar"
        Me.Label94.Text = "Forma de Pagamento - Gerar Contas a Pagar"
        '
        'lbl_CarteiraCooperado
        '
        Me.lbl_CarteiraCooperado.AutoSize = True
        Me.lbl_CarteiraCooperado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CarteiraCooperado.Location = New System.Drawing.Point(447, 49)
        Me.lbl_CarteiraCooperado.Name = "lbl_CarteiraCooperado"
        Me.lbl_CarteiraCooperado.Size = New System.Drawing.Size(64, 13)
        Me.lbl_CarteiraCooperado.TabIndex = 369
        Me.lbl_CarteiraCooperado.Text = "CARTEIRA"
        '
        'txt_CarteiraCooperado
        '
        Me.txt_CarteiraCooperado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CarteiraCooperado.Location = New System.Drawing.Point(360, 45)
        Me.txt_CarteiraCooperado.Name = "txt_CarteiraCooperado"
        Me.txt_CarteiraCooperado.Size = New System.Drawing.Size(60, 21)
        Me.txt_CarteiraCooperado.TabIndex = 70
        Me.txt_CarteiraCooperado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_CarteiraCooperado
        '
        Me.btn_CarteiraCooperado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CarteiraCooperado.Location = New System.Drawing.Point(420, 44)
        Me.btn_CarteiraCooperado.Name = "btn_CarteiraCooperado"
        Me.btn_CarteiraCooperado.Size = New System.Drawing.Size(25, 23)
        Me.btn_CarteiraCooperado.TabIndex = 368
        Me.btn_CarteiraCooperado.TabStop = False
        Me.btn_CarteiraCooperado.Text = "..."
        Me.btn_CarteiraCooperado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CarteiraCooperado.UseVisualStyleBackColor = True
        '
        'lbl_FormaPagamentoCooperado
        '
        Me.lbl_FormaPagamentoCooperado.AutoSize = True
        Me.lbl_FormaPagamentoCooperado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FormaPagamentoCooperado.Location = New System.Drawing.Point(447, 25)
        Me.lbl_FormaPagamentoCooperado.Name = "lbl_FormaPagamentoCooperado"
        Me.lbl_FormaPagamentoCooperado.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FormaPagamentoCooperado.TabIndex = 366
        Me.lbl_FormaPagamentoCooperado.Text = "FORMA DE PAGAMENTO"
        '
        'pnl_DadosCartaCobranca
        '
        Me.pnl_DadosCartaCobranca.Controls.Add(Me.GroupBox3)
        Me.pnl_DadosCartaCobranca.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DadosCartaCobranca.Location = New System.Drawing.Point(0, 2790)
        Me.pnl_DadosCartaCobranca.Name = "pnl_DadosCartaCobranca"
        Me.pnl_DadosCartaCobranca.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_DadosCartaCobranca.Size = New System.Drawing.Size(1412, 87)
        Me.pnl_DadosCartaCobranca.TabIndex = 388
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtContaEmailCobranca)
        Me.GroupBox3.Controls.Add(Me.btnContaEmailCobranca)
        Me.GroupBox3.Controls.Add(Me.Label115)
        Me.GroupBox3.Controls.Add(Me.Label116)
        Me.GroupBox3.Controls.Add(Me.txtDiasVencimentoCartaCobranca)
        Me.GroupBox3.Controls.Add(Me.lblNomeContaEmailCobranca)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1402, 77)
        Me.GroupBox3.TabIndex = 377
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Carta Cobrança"
        '
        'txtContaEmailCobranca
        '
        Me.txtContaEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaEmailCobranca.Location = New System.Drawing.Point(360, 21)
        Me.txtContaEmailCobranca.Name = "txtContaEmailCobranca"
        Me.txtContaEmailCobranca.Size = New System.Drawing.Size(60, 21)
        Me.txtContaEmailCobranca.TabIndex = 69
        Me.txtContaEmailCobranca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnContaEmailCobranca
        '
        Me.btnContaEmailCobranca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaEmailCobranca.Location = New System.Drawing.Point(420, 20)
        Me.btnContaEmailCobranca.Name = "btnContaEmailCobranca"
        Me.btnContaEmailCobranca.Size = New System.Drawing.Size(25, 23)
        Me.btnContaEmailCobranca.TabIndex = 365
        Me.btnContaEmailCobranca.TabStop = False
        Me.btnContaEmailCobranca.Text = "..."
        Me.btnContaEmailCobranca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaEmailCobranca.UseVisualStyleBackColor = True
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(257, 48)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(85, 13)
        Me.Label115.TabIndex = 320
        Me.Label115.Tag = "tag_CarteiraGerarContasPagar"
        Me.Label115.Text = "Dias Vencimento"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(230, 24)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(112, 13)
        Me.Label116.TabIndex = 318
        Me.Label116.Tag = "tag_FormaPagamentoGerarContasPagar"
        Me.Label116.Text = "Conta Email Cobrança"
        '
        'txtDiasVencimentoCartaCobranca
        '
        Me.txtDiasVencimentoCartaCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiasVencimentoCartaCobranca.Location = New System.Drawing.Point(360, 45)
        Me.txtDiasVencimentoCartaCobranca.Name = "txtDiasVencimentoCartaCobranca"
        Me.txtDiasVencimentoCartaCobranca.Size = New System.Drawing.Size(60, 21)
        Me.txtDiasVencimentoCartaCobranca.TabIndex = 70
        Me.txtDiasVencimentoCartaCobranca.Text = "0"
        Me.txtDiasVencimentoCartaCobranca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblNomeContaEmailCobranca
        '
        Me.lblNomeContaEmailCobranca.AutoSize = True
        Me.lblNomeContaEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeContaEmailCobranca.Location = New System.Drawing.Point(447, 25)
        Me.lblNomeContaEmailCobranca.Name = "lblNomeContaEmailCobranca"
        Me.lblNomeContaEmailCobranca.Size = New System.Drawing.Size(71, 13)
        Me.lblNomeContaEmailCobranca.TabIndex = 366
        Me.lblNomeContaEmailCobranca.Text = "DESCRIÇÃO"
        '
        'pnl_DadosGeraisAdicional
        '
        Me.pnl_DadosGeraisAdicional.Controls.Add(Me.GroupBox1)
        Me.pnl_DadosGeraisAdicional.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DadosGeraisAdicional.Location = New System.Drawing.Point(0, 1801)
        Me.pnl_DadosGeraisAdicional.Name = "pnl_DadosGeraisAdicional"
        Me.pnl_DadosGeraisAdicional.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_DadosGeraisAdicional.Size = New System.Drawing.Size(1412, 989)
        Me.pnl_DadosGeraisAdicional.TabIndex = 387
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.txt_NrFatura_Agrupada)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.cmb_Conta_CTB_Credito_Obrigatorio)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.cmb_Conta_CTB_Debito_Obrigatorio)
        Me.GroupBox1.Controls.Add(Me.cmb_Transferencia_Financeira_Devolucao_NF)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.cmb_Metodo_Gerar_Adiantamento_Devolucao)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.cmb_Controlar_Vendedor_Agrupamento_Fatura)
        Me.GroupBox1.Controls.Add(Me.cmbPermiteSelecaoDeContaCorrenteAdiantamento)
        Me.GroupBox1.Controls.Add(Me.cmbPermiteTrocoNfVenda)
        Me.GroupBox1.Controls.Add(Me.cmb_Diferenca_Conciliacao)
        Me.GroupBox1.Controls.Add(Me.Label106)
        Me.GroupBox1.Controls.Add(Me.Label103)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.Label98)
        Me.GroupBox1.Controls.Add(Me.cmb_Alerta_CR_Pendente_Baixa_CP)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.cmb_Alerta_CP_Pendente_Baixa_CR)
        Me.GroupBox1.Controls.Add(Me.Label96)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.txt_Ultimo_Documento_CR)
        Me.GroupBox1.Controls.Add(Me.cmb_Pesquisa_Historico_Cliente_Automatico)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.cmb_Pesquisa_Historico_Fornecedor_Automatico)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.cmb_Exibir_Adiantamento_Relatorios)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.cmb_Email_Cobranca_Automatica)
        Me.GroupBox1.Controls.Add(Me.cmb_Obrigatorio_Informar_Historico_CP)
        Me.GroupBox1.Controls.Add(Me.lab_Email_Cobranca_Automatica)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.cmb_Obrigatorio_Informar_Historico_CR)
        Me.GroupBox1.Controls.Add(Me.cmb_Gerar_Desdobramento_Automatico_Lcto_Diario)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Label84)
        Me.GroupBox1.Controls.Add(Me.cmb_Permitir_Agrupar_Titulos_Meses_Diferentes)
        Me.GroupBox1.Controls.Add(Me.cmb_Solicitar_Impressao_Recibo)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.Label83)
        Me.GroupBox1.Controls.Add(Me.cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR)
        Me.GroupBox1.Controls.Add(Me.cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.Label79)
        Me.GroupBox1.Controls.Add(Me.cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade)
        Me.GroupBox1.Controls.Add(Me.cmb_Copiar_Observacoes_Titulo_Baixa_Cheque)
        Me.GroupBox1.Controls.Add(Me.Label75)
        Me.GroupBox1.Controls.Add(Me.Label78)
        Me.GroupBox1.Controls.Add(Me.Label74)
        Me.GroupBox1.Controls.Add(Me.cmb_Copiar_Desdobro_Copiar_Registro)
        Me.GroupBox1.Controls.Add(Me.txt_Classificacao_Pesquisa_CTB_Baixa_CR)
        Me.GroupBox1.Controls.Add(Me.Label77)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.Label73)
        Me.GroupBox1.Controls.Add(Me.txt_Classificacao_Pesquisa_CTB_Baixa_CP)
        Me.GroupBox1.Controls.Add(Me.cmb_Gerar_Multa_Separado_Baixas)
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Controls.Add(Me.Label72)
        Me.GroupBox1.Controls.Add(Me.cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes)
        Me.GroupBox1.Controls.Add(Me.Label71)
        Me.GroupBox1.Controls.Add(Me.Label48)
        Me.GroupBox1.Controls.Add(Me.txt_Validade_Analise_Consulta_Credito)
        Me.GroupBox1.Controls.Add(Me.cmb_Juros_Diferenca_Titulos_Agrupados)
        Me.GroupBox1.Controls.Add(Me.Label70)
        Me.GroupBox1.Controls.Add(Me.Label51)
        Me.GroupBox1.Controls.Add(Me.cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla)
        Me.GroupBox1.Controls.Add(Me.cmb_Obrigar_Carteira_Manutencao_Dados)
        Me.GroupBox1.Controls.Add(Me.Label69)
        Me.GroupBox1.Controls.Add(Me.Label52)
        Me.GroupBox1.Controls.Add(Me.cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura)
        Me.GroupBox1.Controls.Add(Me.cmb_Gerar_Boletos_Saldo_Zero)
        Me.GroupBox1.Controls.Add(Me.Label67)
        Me.GroupBox1.Controls.Add(Me.cmb_Validar_Melhor_Dia_Forma_Pagamento)
        Me.GroupBox1.Controls.Add(Me.cmb_Sugerir_Data_Desdobramento_Igual_Lcto)
        Me.GroupBox1.Controls.Add(Me.Label64)
        Me.GroupBox1.Controls.Add(Me.Label66)
        Me.GroupBox1.Controls.Add(Me.Label63)
        Me.GroupBox1.Controls.Add(Me.cmb_Exibe_Mensagem_Situacao_Baixa_Titulo)
        Me.GroupBox1.Controls.Add(Me.Label65)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1402, 979)
        Me.GroupBox1.TabIndex = 378
        Me.GroupBox1.TabStop = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(11, 23)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(332, 13)
        Me.Label19.TabIndex = 229
        Me.Label19.Tag = "tag_Conta_CTB_Debito_Obrigatorio"
        Me.Label19.Text = "Obrigatório Informar Conta Contábil Débito Títulos a Pagar/Receber"
        '
        'txt_NrFatura_Agrupada
        '
        Me.txt_NrFatura_Agrupada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrFatura_Agrupada.Location = New System.Drawing.Point(361, 524)
        Me.txt_NrFatura_Agrupada.Name = "txt_NrFatura_Agrupada"
        Me.txt_NrFatura_Agrupada.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrFatura_Agrupada.TabIndex = 54
        Me.txt_NrFatura_Agrupada.Tag = "tag_NrFatura_Agrupada"
        Me.txt_NrFatura_Agrupada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(184, 528)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(159, 13)
        Me.Label15.TabIndex = 225
        Me.Label15.Tag = "tag_NrFatura_Agrupada"
        Me.Label15.Text = "Número Inicial Fatura Agrupada"
        '
        'cmb_Conta_CTB_Credito_Obrigatorio
        '
        Me.cmb_Conta_CTB_Credito_Obrigatorio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Conta_CTB_Credito_Obrigatorio.FormattingEnabled = True
        Me.cmb_Conta_CTB_Credito_Obrigatorio.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Conta_CTB_Credito_Obrigatorio.Location = New System.Drawing.Point(361, 44)
        Me.cmb_Conta_CTB_Credito_Obrigatorio.Name = "cmb_Conta_CTB_Credito_Obrigatorio"
        Me.cmb_Conta_CTB_Credito_Obrigatorio.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Conta_CTB_Credito_Obrigatorio.TabIndex = 32
        Me.cmb_Conta_CTB_Credito_Obrigatorio.Tag = "tag_Conta_CTB_Credito_Obrigatorio"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(336, 13)
        Me.Label16.TabIndex = 227
        Me.Label16.Tag = "tag_Conta_CTB_Credito_Obrigatorio"
        Me.Label16.Text = "Obrigatório Informar Conta Contábil Crédito Títulos a Pagar/Receber"
        '
        'cmb_Conta_CTB_Debito_Obrigatorio
        '
        Me.cmb_Conta_CTB_Debito_Obrigatorio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Conta_CTB_Debito_Obrigatorio.FormattingEnabled = True
        Me.cmb_Conta_CTB_Debito_Obrigatorio.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Conta_CTB_Debito_Obrigatorio.Location = New System.Drawing.Point(361, 20)
        Me.cmb_Conta_CTB_Debito_Obrigatorio.Name = "cmb_Conta_CTB_Debito_Obrigatorio"
        Me.cmb_Conta_CTB_Debito_Obrigatorio.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Conta_CTB_Debito_Obrigatorio.TabIndex = 31
        Me.cmb_Conta_CTB_Debito_Obrigatorio.Tag = "tag_Conta_CTB_Debito_Obrigatorio"
        '
        'cmb_Transferencia_Financeira_Devolucao_NF
        '
        Me.cmb_Transferencia_Financeira_Devolucao_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Transferencia_Financeira_Devolucao_NF.FormattingEnabled = True
        Me.cmb_Transferencia_Financeira_Devolucao_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Transferencia_Financeira_Devolucao_NF.Location = New System.Drawing.Point(361, 68)
        Me.cmb_Transferencia_Financeira_Devolucao_NF.Name = "cmb_Transferencia_Financeira_Devolucao_NF"
        Me.cmb_Transferencia_Financeira_Devolucao_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Transferencia_Financeira_Devolucao_NF.TabIndex = 33
        Me.cmb_Transferencia_Financeira_Devolucao_NF.Tag = "tag_Transferencia_Financeira_Devolucao_NF"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(34, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(309, 13)
        Me.Label21.TabIndex = 231
        Me.Label21.Tag = "tag_Transferencia_Financeira_Devolucao_NF"
        Me.Label21.Text = "Solicita Transferência Financeira nas Devoluções de Nota Fiscal"
        '
        'cmb_Metodo_Gerar_Adiantamento_Devolucao
        '
        Me.cmb_Metodo_Gerar_Adiantamento_Devolucao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_Gerar_Adiantamento_Devolucao.FormattingEnabled = True
        Me.cmb_Metodo_Gerar_Adiantamento_Devolucao.Items.AddRange(New Object() {"Valor à Receber", "Valor Recebido"})
        Me.cmb_Metodo_Gerar_Adiantamento_Devolucao.Location = New System.Drawing.Point(361, 92)
        Me.cmb_Metodo_Gerar_Adiantamento_Devolucao.Name = "cmb_Metodo_Gerar_Adiantamento_Devolucao"
        Me.cmb_Metodo_Gerar_Adiantamento_Devolucao.Size = New System.Drawing.Size(149, 21)
        Me.cmb_Metodo_Gerar_Adiantamento_Devolucao.TabIndex = 34
        Me.cmb_Metodo_Gerar_Adiantamento_Devolucao.Tag = "tag_Metodo_Gerar_Adiantamento_Devolucao"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(131, 96)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(212, 13)
        Me.Label22.TabIndex = 233
        Me.Label22.Tag = "tag_Transferencia_Financeira_Devolucao_NF"
        Me.Label22.Text = "Método Gerar Adiantamento NF Devolução"
        '
        'cmb_Controlar_Vendedor_Agrupamento_Fatura
        '
        Me.cmb_Controlar_Vendedor_Agrupamento_Fatura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Controlar_Vendedor_Agrupamento_Fatura.FormattingEnabled = True
        Me.cmb_Controlar_Vendedor_Agrupamento_Fatura.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Controlar_Vendedor_Agrupamento_Fatura.Location = New System.Drawing.Point(361, 116)
        Me.cmb_Controlar_Vendedor_Agrupamento_Fatura.Name = "cmb_Controlar_Vendedor_Agrupamento_Fatura"
        Me.cmb_Controlar_Vendedor_Agrupamento_Fatura.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Controlar_Vendedor_Agrupamento_Fatura.TabIndex = 35
        Me.cmb_Controlar_Vendedor_Agrupamento_Fatura.Tag = "tag_Controlar_Vendedor_Agrupamento_Fatura"
        '
        'cmbPermiteSelecaoDeContaCorrenteAdiantamento
        '
        Me.cmbPermiteSelecaoDeContaCorrenteAdiantamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermiteSelecaoDeContaCorrenteAdiantamento.FormattingEnabled = True
        Me.cmbPermiteSelecaoDeContaCorrenteAdiantamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbPermiteSelecaoDeContaCorrenteAdiantamento.Location = New System.Drawing.Point(361, 948)
        Me.cmbPermiteSelecaoDeContaCorrenteAdiantamento.Name = "cmbPermiteSelecaoDeContaCorrenteAdiantamento"
        Me.cmbPermiteSelecaoDeContaCorrenteAdiantamento.Size = New System.Drawing.Size(60, 21)
        Me.cmbPermiteSelecaoDeContaCorrenteAdiantamento.TabIndex = 368
        Me.cmbPermiteSelecaoDeContaCorrenteAdiantamento.Tag = "tag_Gerar_Desdobramento_Automatico_Lcto_Diario"
        '
        'cmbPermiteTrocoNfVenda
        '
        Me.cmbPermiteTrocoNfVenda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermiteTrocoNfVenda.FormattingEnabled = True
        Me.cmbPermiteTrocoNfVenda.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbPermiteTrocoNfVenda.Location = New System.Drawing.Point(361, 924)
        Me.cmbPermiteTrocoNfVenda.Name = "cmbPermiteTrocoNfVenda"
        Me.cmbPermiteTrocoNfVenda.Size = New System.Drawing.Size(60, 21)
        Me.cmbPermiteTrocoNfVenda.TabIndex = 368
        Me.cmbPermiteTrocoNfVenda.Tag = "tag_Gerar_Desdobramento_Automatico_Lcto_Diario"
        '
        'cmb_Diferenca_Conciliacao
        '
        Me.cmb_Diferenca_Conciliacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Diferenca_Conciliacao.FormattingEnabled = True
        Me.cmb_Diferenca_Conciliacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Diferenca_Conciliacao.Location = New System.Drawing.Point(361, 900)
        Me.cmb_Diferenca_Conciliacao.Name = "cmb_Diferenca_Conciliacao"
        Me.cmb_Diferenca_Conciliacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Diferenca_Conciliacao.TabIndex = 368
        Me.cmb_Diferenca_Conciliacao.Tag = "tag_Gerar_Desdobramento_Automatico_Lcto_Diario"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(45, 951)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(297, 13)
        Me.Label106.TabIndex = 369
        Me.Label106.Tag = ""
        Me.Label106.Text = "Permitir seleção de C.C. do adiantamento na baixa de títulos"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(203, 927)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(137, 13)
        Me.Label103.TabIndex = 369
        Me.Label103.Tag = ""
        Me.Label103.Text = "Permite Troco na NF Venda"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(118, 120)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(224, 13)
        Me.Label26.TabIndex = 235
        Me.Label26.Tag = "tag_Controlar_Vendedor_Agrupamento_Fatura"
        Me.Label26.Text = "Controlar Vendedor Agrupamento de Faturas"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(109, 904)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(234, 13)
        Me.Label98.TabIndex = 369
        Me.Label98.Tag = ""
        Me.Label98.Text = "Validar Diferença de Valores Conciliação Padrão"
        '
        'cmb_Alerta_CR_Pendente_Baixa_CP
        '
        Me.cmb_Alerta_CR_Pendente_Baixa_CP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Alerta_CR_Pendente_Baixa_CP.FormattingEnabled = True
        Me.cmb_Alerta_CR_Pendente_Baixa_CP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Alerta_CR_Pendente_Baixa_CP.Location = New System.Drawing.Point(361, 140)
        Me.cmb_Alerta_CR_Pendente_Baixa_CP.Name = "cmb_Alerta_CR_Pendente_Baixa_CP"
        Me.cmb_Alerta_CR_Pendente_Baixa_CP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Alerta_CR_Pendente_Baixa_CP.TabIndex = 36
        Me.cmb_Alerta_CR_Pendente_Baixa_CP.Tag = "tag_Alerta_CR_Pendente_Baixa_CP"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(9, 144)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(334, 13)
        Me.Label27.TabIndex = 237
        Me.Label27.Tag = "tag_Alerta_CR_Pendente_Baixa_CP"
        Me.Label27.Text = "Exibir Alerta de Contas Receber Pendente ao Baixar Contas a Pagar"
        '
        'cmb_Alerta_CP_Pendente_Baixa_CR
        '
        Me.cmb_Alerta_CP_Pendente_Baixa_CR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Alerta_CP_Pendente_Baixa_CR.FormattingEnabled = True
        Me.cmb_Alerta_CP_Pendente_Baixa_CR.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Alerta_CP_Pendente_Baixa_CR.Location = New System.Drawing.Point(361, 164)
        Me.cmb_Alerta_CP_Pendente_Baixa_CR.Name = "cmb_Alerta_CP_Pendente_Baixa_CR"
        Me.cmb_Alerta_CP_Pendente_Baixa_CR.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Alerta_CP_Pendente_Baixa_CR.TabIndex = 37
        Me.cmb_Alerta_CP_Pendente_Baixa_CR.Tag = "tag_Alerta_CP_Pendente_Baixa_CR"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.Location = New System.Drawing.Point(160, 551)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(182, 13)
        Me.Label96.TabIndex = 365
        Me.Label96.Tag = "tag_NrFatura_Agrupada"
        Me.Label96.Text = "Último Documento Contas a Receber"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(9, 168)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(334, 13)
        Me.Label28.TabIndex = 239
        Me.Label28.Tag = "tag_Alerta_CP_Pendente_Baixa_CR"
        Me.Label28.Text = "Exibir Alerta de Contas Pagar Pendente ao Baixar Contas a Receber"
        '
        'txt_Ultimo_Documento_CR
        '
        Me.txt_Ultimo_Documento_CR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ultimo_Documento_CR.Location = New System.Drawing.Point(361, 547)
        Me.txt_Ultimo_Documento_CR.Name = "txt_Ultimo_Documento_CR"
        Me.txt_Ultimo_Documento_CR.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ultimo_Documento_CR.TabIndex = 364
        Me.txt_Ultimo_Documento_CR.Tag = "tag_Ultimo_Documento_CR"
        Me.txt_Ultimo_Documento_CR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Pesquisa_Historico_Cliente_Automatico
        '
        Me.cmb_Pesquisa_Historico_Cliente_Automatico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pesquisa_Historico_Cliente_Automatico.FormattingEnabled = True
        Me.cmb_Pesquisa_Historico_Cliente_Automatico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Pesquisa_Historico_Cliente_Automatico.Location = New System.Drawing.Point(361, 188)
        Me.cmb_Pesquisa_Historico_Cliente_Automatico.Name = "cmb_Pesquisa_Historico_Cliente_Automatico"
        Me.cmb_Pesquisa_Historico_Cliente_Automatico.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Pesquisa_Historico_Cliente_Automatico.TabIndex = 38
        Me.cmb_Pesquisa_Historico_Cliente_Automatico.Tag = "tag_Pesquisa_Historico_Cliente_Automatico"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(75, 215)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(268, 13)
        Me.Label29.TabIndex = 241
        Me.Label29.Tag = "tag_Pesquisa_Historico_Fornecedor_Automatico"
        Me.Label29.Text = "Pesquisar Histórico de Fornecedores Automaticamente"
        '
        'cmb_Pesquisa_Historico_Fornecedor_Automatico
        '
        Me.cmb_Pesquisa_Historico_Fornecedor_Automatico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pesquisa_Historico_Fornecedor_Automatico.FormattingEnabled = True
        Me.cmb_Pesquisa_Historico_Fornecedor_Automatico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Pesquisa_Historico_Fornecedor_Automatico.Location = New System.Drawing.Point(361, 212)
        Me.cmb_Pesquisa_Historico_Fornecedor_Automatico.Name = "cmb_Pesquisa_Historico_Fornecedor_Automatico"
        Me.cmb_Pesquisa_Historico_Fornecedor_Automatico.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Pesquisa_Historico_Fornecedor_Automatico.TabIndex = 39
        Me.cmb_Pesquisa_Historico_Fornecedor_Automatico.Tag = "tag_Pesquisa_Historico_Fornecedor_Automatico"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(103, 195)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(240, 13)
        Me.Label31.TabIndex = 243
        Me.Label31.Tag = "tag_Pesquisa_Historico_Cliente_Automatico"
        Me.Label31.Text = "Pesquisar Histórico de Clientes Automaticamente"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(169, 239)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(174, 13)
        Me.Label32.TabIndex = 245
        Me.Label32.Tag = "tag_Exibir_Adiantamento_Relatorios"
        Me.Label32.Text = "Exibir Adiantamento nos Relatórios"
        '
        'cmb_Exibir_Adiantamento_Relatorios
        '
        Me.cmb_Exibir_Adiantamento_Relatorios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Adiantamento_Relatorios.FormattingEnabled = True
        Me.cmb_Exibir_Adiantamento_Relatorios.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Adiantamento_Relatorios.Location = New System.Drawing.Point(361, 236)
        Me.cmb_Exibir_Adiantamento_Relatorios.Name = "cmb_Exibir_Adiantamento_Relatorios"
        Me.cmb_Exibir_Adiantamento_Relatorios.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Adiantamento_Relatorios.TabIndex = 40
        Me.cmb_Exibir_Adiantamento_Relatorios.Tag = "tag_Exibir_Adiantamento_Relatorios"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(116, 263)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(227, 13)
        Me.Label33.TabIndex = 247
        Me.Label33.Tag = "tag_Obrigatorio_Informar_Historico_CP"
        Me.Label33.Text = "Obrigatório Informar Histórico Contas a Pagar"
        '
        'cmb_Email_Cobranca_Automatica
        '
        Me.cmb_Email_Cobranca_Automatica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Email_Cobranca_Automatica.FormattingEnabled = True
        Me.cmb_Email_Cobranca_Automatica.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Email_Cobranca_Automatica.Location = New System.Drawing.Point(361, 876)
        Me.cmb_Email_Cobranca_Automatica.Name = "cmb_Email_Cobranca_Automatica"
        Me.cmb_Email_Cobranca_Automatica.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Email_Cobranca_Automatica.TabIndex = 68
        Me.cmb_Email_Cobranca_Automatica.Tag = "tag_Gerar_Desdobramento_Automatico_Lcto_Diario"
        '
        'cmb_Obrigatorio_Informar_Historico_CP
        '
        Me.cmb_Obrigatorio_Informar_Historico_CP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigatorio_Informar_Historico_CP.FormattingEnabled = True
        Me.cmb_Obrigatorio_Informar_Historico_CP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigatorio_Informar_Historico_CP.Location = New System.Drawing.Point(361, 260)
        Me.cmb_Obrigatorio_Informar_Historico_CP.Name = "cmb_Obrigatorio_Informar_Historico_CP"
        Me.cmb_Obrigatorio_Informar_Historico_CP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigatorio_Informar_Historico_CP.TabIndex = 41
        Me.cmb_Obrigatorio_Informar_Historico_CP.Tag = "tag_Obrigatorio_Informar_Historico_CP"
        '
        'lab_Email_Cobranca_Automatica
        '
        Me.lab_Email_Cobranca_Automatica.AutoSize = True
        Me.lab_Email_Cobranca_Automatica.Location = New System.Drawing.Point(128, 880)
        Me.lab_Email_Cobranca_Automatica.Name = "lab_Email_Cobranca_Automatica"
        Me.lab_Email_Cobranca_Automatica.Size = New System.Drawing.Size(215, 13)
        Me.lab_Email_Cobranca_Automatica.TabIndex = 358
        Me.lab_Email_Cobranca_Automatica.Tag = ""
        Me.lab_Email_Cobranca_Automatica.Text = "Enviar Automaticamente Email de Cobrança"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(104, 287)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(239, 13)
        Me.Label34.TabIndex = 249
        Me.Label34.Tag = "tag_Obrigatorio_Informar_Historico_CR"
        Me.Label34.Text = "Obrigatório Informar Histórico Contas a Receber"
        '
        'cmb_Obrigatorio_Informar_Historico_CR
        '
        Me.cmb_Obrigatorio_Informar_Historico_CR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigatorio_Informar_Historico_CR.FormattingEnabled = True
        Me.cmb_Obrigatorio_Informar_Historico_CR.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigatorio_Informar_Historico_CR.Location = New System.Drawing.Point(361, 284)
        Me.cmb_Obrigatorio_Informar_Historico_CR.Name = "cmb_Obrigatorio_Informar_Historico_CR"
        Me.cmb_Obrigatorio_Informar_Historico_CR.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigatorio_Informar_Historico_CR.TabIndex = 42
        Me.cmb_Obrigatorio_Informar_Historico_CR.Tag = "tag_Obrigatorio_Informar_Historico_CR"
        '
        'cmb_Gerar_Desdobramento_Automatico_Lcto_Diario
        '
        Me.cmb_Gerar_Desdobramento_Automatico_Lcto_Diario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Desdobramento_Automatico_Lcto_Diario.FormattingEnabled = True
        Me.cmb_Gerar_Desdobramento_Automatico_Lcto_Diario.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Desdobramento_Automatico_Lcto_Diario.Location = New System.Drawing.Point(361, 852)
        Me.cmb_Gerar_Desdobramento_Automatico_Lcto_Diario.Name = "cmb_Gerar_Desdobramento_Automatico_Lcto_Diario"
        Me.cmb_Gerar_Desdobramento_Automatico_Lcto_Diario.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Desdobramento_Automatico_Lcto_Diario.TabIndex = 67
        Me.cmb_Gerar_Desdobramento_Automatico_Lcto_Diario.Tag = "tag_Gerar_Desdobramento_Automatico_Lcto_Diario"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(65, 311)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(278, 13)
        Me.Label40.TabIndex = 269
        Me.Label40.Tag = "tag_Permitir_Agrupar_Titulos_Meses_Diferentes"
        Me.Label40.Text = "Permitir Agrupar Titulos Meses de Vencimento Diferentes"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(51, 856)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(292, 13)
        Me.Label84.TabIndex = 354
        Me.Label84.Tag = "tag_Gerar_Desdobramento_Automatico_Lcto_Diario"
        Me.Label84.Text = "Gerar Desdobramento de Acordo com Origem no Lcto Diário"
        '
        'cmb_Permitir_Agrupar_Titulos_Meses_Diferentes
        '
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Diferentes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Diferentes.FormattingEnabled = True
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Diferentes.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Diferentes.Location = New System.Drawing.Point(361, 308)
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Diferentes.Name = "cmb_Permitir_Agrupar_Titulos_Meses_Diferentes"
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Diferentes.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Diferentes.TabIndex = 43
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Diferentes.Tag = "tag_Permitir_Agrupar_Titulos_Meses_Diferentes"
        '
        'cmb_Solicitar_Impressao_Recibo
        '
        Me.cmb_Solicitar_Impressao_Recibo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Solicitar_Impressao_Recibo.FormattingEnabled = True
        Me.cmb_Solicitar_Impressao_Recibo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Solicitar_Impressao_Recibo.Location = New System.Drawing.Point(361, 829)
        Me.cmb_Solicitar_Impressao_Recibo.Name = "cmb_Solicitar_Impressao_Recibo"
        Me.cmb_Solicitar_Impressao_Recibo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Solicitar_Impressao_Recibo.TabIndex = 66
        Me.cmb_Solicitar_Impressao_Recibo.Tag = "tag_Solicitar_Impressao_Recibo"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(69, 360)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(274, 13)
        Me.Label42.TabIndex = 285
        Me.Label42.Tag = "tag_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR"
        Me.Label42.Text = "Exibir Devoluções Relatório Razão Duplicatas a Receber"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(211, 833)
        Me.Label83.Name = "Label83"
    End Sub

End Class
