Partial Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        '
        'btn_Carteira_Padrao_Cheques_Recebidos
        '
        Me.btn_Carteira_Padrao_Cheques_Recebidos.Tag = "tag_Carteira_Padrao_Cheques_Recebidos"
        Me.btn_Carteira_Padrao_Cheques_Recebidos.Text = "..."
        Me.btn_Carteira_Padrao_Cheques_Recebidos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira_Padrao_Cheques_Recebidos.UseVisualStyleBackColor = True
        '
        'txt_Carteira_Padrao_Cheques_Recebidos
        '
        Me.txt_Carteira_Padrao_Cheques_Recebidos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira_Padrao_Cheques_Recebidos.Location = New System.Drawing.Point(362, 332)
        Me.txt_Carteira_Padrao_Cheques_Recebidos.Name = "txt_Carteira_Padrao_Cheques_Recebidos"
        Me.txt_Carteira_Padrao_Cheques_Recebidos.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira_Padrao_Cheques_Recebidos.TabIndex = 17
        Me.txt_Carteira_Padrao_Cheques_Recebidos.Tag = "tag_Carteira_Padrao_Cheques_Recebidos"
        Me.txt_Carteira_Padrao_Cheques_Recebidos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.Location = New System.Drawing.Point(164, 336)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(180, 13)
        Me.Label82.TabIndex = 374
        Me.Label82.Tag = "tag_Carteira_Padrao_Cheques_Recebidos"
        Me.Label82.Text = "Carteira Padrão Cheques Recebidos"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(428, 312)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(272, 13)
        Me.Label81.TabIndex = 353
        Me.Label81.Tag = "tag_Permite_Baixar_Titulo_Cheque_Valor_Diferente"
        Me.Label81.Text = "[ Apenas Baixa Simples do CONTAS À RECEBER ]"
        '
        'cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido
        '
        Me.cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido.FormattingEnabled = True
        Me.cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido.Location = New System.Drawing.Point(362, 284)
        Me.cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido.Name = "cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido"
        Me.cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido.TabIndex = 15
        Me.cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido.Tag = "tag_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(69, 288)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(275, 13)
        Me.Label76.TabIndex = 371
        Me.Label76.Tag = "tag_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido"
        Me.Label76.Text = "Exportar Observações Movimentação ao Baixar Cheque"
        '
        'cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente
        '
        Me.cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente.FormattingEnabled = True
        Me.cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente.Location = New System.Drawing.Point(362, 308)
        Me.cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente.Name = "cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente"
        Me.cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente.TabIndex = 16
        Me.cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente.Tag = "tag_Permite_Baixar_Titulo_Cheque_Valor_Diferente"
        '
        'cmb_Metodo_Gerar_Transferencia_Cheque
        '
        Me.cmb_Metodo_Gerar_Transferencia_Cheque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_Gerar_Transferencia_Cheque.FormattingEnabled = True
        Me.cmb_Metodo_Gerar_Transferencia_Cheque.Items.AddRange(New Object() {"Solicitar Gerar Transferência", "Nunca Gerar Transferência", "Sempre Gerar Transferência"})
        Me.cmb_Metodo_Gerar_Transferencia_Cheque.Location = New System.Drawing.Point(362, 260)
        Me.cmb_Metodo_Gerar_Transferencia_Cheque.Name = "cmb_Metodo_Gerar_Transferencia_Cheque"
        Me.cmb_Metodo_Gerar_Transferencia_Cheque.Size = New System.Drawing.Size(236, 21)
        Me.cmb_Metodo_Gerar_Transferencia_Cheque.TabIndex = 14
        Me.cmb_Metodo_Gerar_Transferencia_Cheque.Tag = "tag_Metodo_Gerar_Transferencia_Cheque"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(87, 312)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(257, 13)
        Me.Label80.TabIndex = 352
        Me.Label80.Tag = "tag_Permite_Baixar_Titulo_Cheque_Valor_Diferente"
        Me.Label80.Text = "Permite Baixar Título com Cheque de Valor Diferente"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(92, 264)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(252, 13)
        Me.Label68.TabIndex = 337
        Me.Label68.Tag = "tag_Metodo_Gerar_Transferencia_Cheque"
        Me.Label68.Text = "Método Soliciar Transferência na Baixa de Cheques"
        '
        'cmb_Padrao_Exibir_Cheques
        '
        Me.cmb_Padrao_Exibir_Cheques.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Padrao_Exibir_Cheques.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Padrao_Exibir_Cheques.FormattingEnabled = True
        Me.cmb_Padrao_Exibir_Cheques.Items.AddRange(New Object() {"Não Exibir", "Exibir Movimentação dos Cheques", "Exibir Somente Movimentação dos Cheques"})
        Me.cmb_Padrao_Exibir_Cheques.Location = New System.Drawing.Point(362, 236)
        Me.cmb_Padrao_Exibir_Cheques.Name = "cmb_Padrao_Exibir_Cheques"
        Me.cmb_Padrao_Exibir_Cheques.Size = New System.Drawing.Size(236, 21)
        Me.cmb_Padrao_Exibir_Cheques.TabIndex = 13
        Me.cmb_Padrao_Exibir_Cheques.Tag = "tag_Padrao_Exibir_Cheques"
        '
        'lab_Exibir_Cheque_Extrato_Conta_Corrente
        '
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.AutoSize = True
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.Location = New System.Drawing.Point(65, 240)
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.Name = "lab_Exibir_Cheque_Extrato_Conta_Corrente"
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.Size = New System.Drawing.Size(279, 13)
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.TabIndex = 369
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.Tag = "tag_Padrao_Exibir_Cheques"
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.Text = "Padrão para Exibir Movimentação de Cheques Recebidos"
        '
        'cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido
        '
        Me.cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido.FormattingEnabled = True
        Me.cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido.Location = New System.Drawing.Point(362, 212)
        Me.cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido.Name = "cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido"
        Me.cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido.TabIndex = 12
        Me.cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido.Tag = "tag_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(3, 216)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(341, 13)
        Me.Label62.TabIndex = 330
        Me.Label62.Tag = "tag_Obrigar_ Informar_Conta_Corrente_Entrada_na_Baixa_do_Cheque_Recebido"
        Me.Label62.Text = "Obrigatório Informar Conta Corrente Entrada Baixa Cheque Recebido"
        '
        'txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido
        '
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Location = New System.Drawing.Point(362, 92)
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Name = "txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido"
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.TabIndex = 6
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques
        '
        Me.cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques.FormattingEnabled = True
        Me.cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques.Location = New System.Drawing.Point(362, 164)
        Me.cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques.Name = "cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques"
        Me.cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques.TabIndex = 10
        Me.cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques.Tag = "tag_Obrigatorio_Conta_Corrente_Transferencia_Cheques"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(39, 168)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(305, 13)
        Me.Label53.TabIndex = 328
        Me.Label53.Tag = "tag_Obrigatorio_Conta_Corrente_Transferencia_Cheques"
        Me.Label53.Text = "Obrigatório Informar Conta Corrente Transferência - Cheques"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(68, 96)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(275, 13)
        Me.Label60.TabIndex = 230
        Me.Label60.Text = "Conta Corrente Transferência Padrão Cheque Recebido"
        '
        'btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido
        '
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Location = New System.Drawing.Point(422, 91)
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Name = "btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido"
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido.TabIndex = 7
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido.TabStop = False
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text = "..."
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido
        '
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido.AutoSize = True
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Location = New System.Drawing.Point(449, 96)
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Name = "lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido"
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Size = New System.Drawing.Size(282, 13)
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido.TabIndex = 231
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text = "CONTA CORRENTE PADRAO TRF CHEQUE RECEBIDO"
        '
        'txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido
        '
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Location = New System.Drawing.Point(362, 44)
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Name = "txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido"
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.TabIndex = 2
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(78, 48)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(265, 13)
        Me.Label58.TabIndex = 226
        Me.Label58.Text = "Conta Corrente Transferência Padrão Cheque Emitido"
        '
        'btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido
        '
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Location = New System.Drawing.Point(422, 43)
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Name = "btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido"
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido.TabIndex = 3
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido.TabStop = False
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text = "..."
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido
        '
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido.AutoSize = True
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Location = New System.Drawing.Point(449, 48)
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Name = "lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido"
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Size = New System.Drawing.Size(276, 13)
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido.TabIndex = 227
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text = "CONTA CORRENTE PADRAO TRF CHEQUE EMITIDO"
        '
        'txt_Conta_Corrente_Padrao_CHQ_Emitido
        '
        Me.txt_Conta_Corrente_Padrao_CHQ_Emitido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Padrao_CHQ_Emitido.Location = New System.Drawing.Point(362, 20)
        Me.txt_Conta_Corrente_Padrao_CHQ_Emitido.Name = "txt_Conta_Corrente_Padrao_CHQ_Emitido"
        Me.txt_Conta_Corrente_Padrao_CHQ_Emitido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Padrao_CHQ_Emitido.TabIndex = 0
        Me.txt_Conta_Corrente_Padrao_CHQ_Emitido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Exibir_Cheques_Conciliacao
        '
        Me.cmb_Exibir_Cheques_Conciliacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Cheques_Conciliacao.FormattingEnabled = True
        Me.cmb_Exibir_Cheques_Conciliacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Cheques_Conciliacao.Location = New System.Drawing.Point(362, 188)
        Me.cmb_Exibir_Cheques_Conciliacao.Name = "cmb_Exibir_Cheques_Conciliacao"
        Me.cmb_Exibir_Cheques_Conciliacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Cheques_Conciliacao.TabIndex = 11
        Me.cmb_Exibir_Cheques_Conciliacao.Tag = "tag_Exibir_Cheques_Conciliacao"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(106, 192)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(238, 13)
        Me.Label47.TabIndex = 316
        Me.Label47.Tag = "tag_Exibir_Cheques_Conciliacao"
        Me.Label47.Text = "Exibir Cheques Recebidos Conciliação Financeira"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(147, 24)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(196, 13)
        Me.Label54.TabIndex = 220
        Me.Label54.Text = "Conta Corrente Padrão Cheque Emitido"
        '
        'btn_Conta_Corrente_Padrao_CHQ_Emitido
        '
        Me.btn_Conta_Corrente_Padrao_CHQ_Emitido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Padrao_CHQ_Emitido.Location = New System.Drawing.Point(422, 19)
        Me.btn_Conta_Corrente_Padrao_CHQ_Emitido.Name = "btn_Conta_Corrente_Padrao_CHQ_Emitido"
        Me.btn_Conta_Corrente_Padrao_CHQ_Emitido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Padrao_CHQ_Emitido.TabIndex = 1
        Me.btn_Conta_Corrente_Padrao_CHQ_Emitido.TabStop = False
        Me.btn_Conta_Corrente_Padrao_CHQ_Emitido.Text = "..."
        Me.btn_Conta_Corrente_Padrao_CHQ_Emitido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Padrao_CHQ_Emitido.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Corrente_Padrao_CHQ_Emitido
        '
        Me.lbl_Conta_Corrente_Padrao_CHQ_Emitido.AutoSize = True
        Me.lbl_Conta_Corrente_Padrao_CHQ_Emitido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Padrao_CHQ_Emitido.Location = New System.Drawing.Point(449, 24)
        Me.lbl_Conta_Corrente_Padrao_CHQ_Emitido.Name = "lbl_Conta_Corrente_Padrao_CHQ_Emitido"
        Me.lbl_Conta_Corrente_Padrao_CHQ_Emitido.Size = New System.Drawing.Size(252, 13)
        Me.lbl_Conta_Corrente_Padrao_CHQ_Emitido.TabIndex = 221
        Me.lbl_Conta_Corrente_Padrao_CHQ_Emitido.Text = "CONTA CORRENTE PADRAO CHEQUE EMITIDO"
        '
        'txt_Historico_CTB_Padrao_CHQ_Emitido
        '
        Me.txt_Historico_CTB_Padrao_CHQ_Emitido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_CTB_Padrao_CHQ_Emitido.Location = New System.Drawing.Point(362, 68)
        Me.txt_Historico_CTB_Padrao_CHQ_Emitido.Name = "txt_Historico_CTB_Padrao_CHQ_Emitido"
        Me.txt_Historico_CTB_Padrao_CHQ_Emitido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_CTB_Padrao_CHQ_Emitido.TabIndex = 4
        Me.txt_Historico_CTB_Padrao_CHQ_Emitido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(139, 72)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(204, 13)
        Me.Label56.TabIndex = 222
        Me.Label56.Text = "Histórico Contábil Padrão Cheque Emitido"
        '
        'btn_Historico_CTB_Padrao_CHQ_Emitido
        '
        Me.btn_Historico_CTB_Padrao_CHQ_Emitido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_CTB_Padrao_CHQ_Emitido.Location = New System.Drawing.Point(422, 67)
        Me.btn_Historico_CTB_Padrao_CHQ_Emitido.Name = "btn_Historico_CTB_Padrao_CHQ_Emitido"
        Me.btn_Historico_CTB_Padrao_CHQ_Emitido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_CTB_Padrao_CHQ_Emitido.TabIndex = 5
        Me.btn_Historico_CTB_Padrao_CHQ_Emitido.TabStop = False
        Me.btn_Historico_CTB_Padrao_CHQ_Emitido.Text = "..."
        Me.btn_Historico_CTB_Padrao_CHQ_Emitido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_CTB_Padrao_CHQ_Emitido.UseVisualStyleBackColor = True
        '
        'lbl_Historico_CTB_Padrao_CHQ_Emitido
        '
        Me.lbl_Historico_CTB_Padrao_CHQ_Emitido.AutoSize = True
        Me.lbl_Historico_CTB_Padrao_CHQ_Emitido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_CTB_Padrao_CHQ_Emitido.Location = New System.Drawing.Point(449, 72)
        Me.lbl_Historico_CTB_Padrao_CHQ_Emitido.Name = "lbl_Historico_CTB_Padrao_CHQ_Emitido"
        Me.lbl_Historico_CTB_Padrao_CHQ_Emitido.Size = New System.Drawing.Size(218, 13)
        Me.lbl_Historico_CTB_Padrao_CHQ_Emitido.TabIndex = 223
        Me.lbl_Historico_CTB_Padrao_CHQ_Emitido.Text = "HISTORICO PADRAO CHEQUE EMITIDO"
        '
        'cmb_Impressora_Danfe
        '
        Me.cmb_Impressora_Danfe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Impressora_Danfe.FormattingEnabled = True
        Me.cmb_Impressora_Danfe.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Impressora_Danfe.Location = New System.Drawing.Point(362, 116)
        Me.cmb_Impressora_Danfe.Name = "cmb_Impressora_Danfe"
        Me.cmb_Impressora_Danfe.Size = New System.Drawing.Size(287, 21)
        Me.cmb_Impressora_Danfe.TabIndex = 8
        '
        'lab_Impressora_Danfe
        '
        Me.lab_Impressora_Danfe.AutoSize = True
        Me.lab_Impressora_Danfe.Location = New System.Drawing.Point(196, 120)
        Me.lab_Impressora_Danfe.Name = "lab_Impressora_Danfe"
        Me.lab_Impressora_Danfe.Size = New System.Drawing.Size(148, 13)
        Me.lab_Impressora_Danfe.TabIndex = 283
        Me.lab_Impressora_Danfe.Text = "Impressora Padrão CHEQUES"
        '
        'cmb_Exibir_Cheques_Relatorios
        '
        Me.cmb_Exibir_Cheques_Relatorios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Cheques_Relatorios.FormattingEnabled = True
        Me.cmb_Exibir_Cheques_Relatorios.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Cheques_Relatorios.Location = New System.Drawing.Point(362, 140)
        Me.cmb_Exibir_Cheques_Relatorios.Name = "cmb_Exibir_Cheques_Relatorios"
        Me.cmb_Exibir_Cheques_Relatorios.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Cheques_Relatorios.TabIndex = 9
        Me.cmb_Exibir_Cheques_Relatorios.Tag = "tag_Exibir_Cheques_Relatorios"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(195, 143)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(149, 13)
        Me.Label35.TabIndex = 251
        Me.Label35.Tag = "tag_Exibir_Cheques_Relatorios"
        Me.Label35.Text = "Exibir Cheques nos Relatórios"
        '
        'pnl_DadosDiasMedioAtrasoCalculoRiscoVendas
        '
        Me.pnl_DadosDiasMedioAtrasoCalculoRiscoVendas.Controls.Add(Me.gb_Risco)
        Me.pnl_DadosDiasMedioAtrasoCalculoRiscoVendas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DadosDiasMedioAtrasoCalculoRiscoVendas.Location = New System.Drawing.Point(0, 842)
        Me.pnl_DadosDiasMedioAtrasoCalculoRiscoVendas.Name = "pnl_DadosDiasMedioAtrasoCalculoRiscoVendas"
        Me.pnl_DadosDiasMedioAtrasoCalculoRiscoVendas.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_DadosDiasMedioAtrasoCalculoRiscoVendas.Size = New System.Drawing.Size(1412, 110)
        Me.pnl_DadosDiasMedioAtrasoCalculoRiscoVendas.TabIndex = 383
        '
        'pnl_DadosBaixaTitulosPagar
        '
        Me.pnl_DadosBaixaTitulosPagar.Controls.Add(Me.gb_Dados_Padrao_Baixa_CP)
        Me.pnl_DadosBaixaTitulosPagar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DadosBaixaTitulosPagar.Location = New System.Drawing.Point(0, 687)
        Me.pnl_DadosBaixaTitulosPagar.Name = "pnl_DadosBaixaTitulosPagar"
        Me.pnl_DadosBaixaTitulosPagar.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_DadosBaixaTitulosPagar.Size = New System.Drawing.Size(1412, 155)
        Me.pnl_DadosBaixaTitulosPagar.TabIndex = 382
        '
        'pnl_DadosBaixaTitulosReceber
        '
        Me.pnl_DadosBaixaTitulosReceber.Controls.Add(Me.gb_Dados_Padrao_Baixa_CR)
        Me.pnl_DadosBaixaTitulosReceber.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DadosBaixaTitulosReceber.Location = New System.Drawing.Point(0, 560)
        Me.pnl_DadosBaixaTitulosReceber.Name = "pnl_DadosBaixaTitulosReceber"
        Me.pnl_DadosBaixaTitulosReceber.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_DadosBaixaTitulosReceber.Size = New System.Drawing.Size(1412, 127)
        Me.pnl_DadosBaixaTitulosReceber.TabIndex = 381
        '
        'pnl_DadosGerais
        '
        Me.pnl_DadosGerais.Controls.Add(Me.GroupBox2)
        Me.pnl_DadosGerais.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DadosGerais.Location = New System.Drawing.Point(0, 0)
        Me.pnl_DadosGerais.Name = "pnl_DadosGerais"
        Me.pnl_DadosGerais.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_DadosGerais.Size = New System.Drawing.Size(1412, 560)
        Me.pnl_DadosGerais.TabIndex = 380
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lb_ObservacaoGravarBancoPdfBoletoPendente)
        Me.GroupBox2.Controls.Add(Me.cmbGravarBancoPdfBoletoPendente)
        Me.GroupBox2.Controls.Add(Me.lb_GravarBancoPdfBoletoPendente)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.cmbConferenciaCaixaCega)
        Me.GroupBox2.Controls.Add(Me.txt_Carteira)
        Me.GroupBox2.Controls.Add(Me.Label102)
        Me.GroupBox2.Controls.Add(Me.btn_Carteira)
        Me.GroupBox2.Controls.Add(Me.Label101)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cmbExibirVencimentoTelaPagamento)
        Me.GroupBox2.Controls.Add(Me.lbl_FrPagto)
        Me.GroupBox2.Controls.Add(Me.Label100)
        Me.GroupBox2.Controls.Add(Me.btn_Convenio)
        Me.GroupBox2.Controls.Add(Me.cmbGerarParcelasAutomaticamente)
        Me.GroupBox2.Controls.Add(Me.lbl_Carteira)
        Me.GroupBox2.Controls.Add(Me.Label99)
        Me.GroupBox2.Controls.Add(Me.btn_FrPagto)
        Me.GroupBox2.Controls.Add(Me.txtFormaPagamentoAVista)
        Me.GroupBox2.Controls.Add(Me.lbl_Convenio)
        Me.GroupBox2.Controls.Add(Me.lblFormaPagamentoAVista)
        Me.GroupBox2.Controls.Add(Me.txt_FrPagto)
        Me.GroupBox2.Controls.Add(Me.btnFormaPagamentoAVista)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmb_Visualiza_Boleto_Apos_Emissao_NF)
        Me.GroupBox2.Controls.Add(Me.txt_Convenio)
        Me.GroupBox2.Controls.Add(Me.Label97)
        Me.GroupBox2.Controls.Add(Me.cmb_Recalcular_Parcelas)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txt_FormasdePagamento_Autorizadas)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label148)
        Me.GroupBox2.Controls.Add(Me.cmb_Bloquear_Nosso_Numero)
        Me.GroupBox2.Controls.Add(Me.Label149)
        Me.GroupBox2.Controls.Add(Me.cmb_Exibir_Produtos_Duplicata)
        Me.GroupBox2.Controls.Add(Me.txt_Dias_Data_Base_Juros_Multa)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label89)
        Me.GroupBox2.Controls.Add(Me.txt_PrJuros_Mensal)
        Me.GroupBox2.Controls.Add(Me.Label85)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.txt_PrMulta_Mensal)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.cmb_Controle_Pagamento_Autorizacao)
        Me.GroupBox2.Controls.Add(Me.txt_Conta_CTB_Exterior)
        Me.GroupBox2.Controls.Add(Me.lbl_Historico_CR_Automatico)
        Me.GroupBox2.Controls.Add(Me.Label41)
        Me.GroupBox2.Controls.Add(Me.btn_Historico_CR_Automatico)
        Me.GroupBox2.Controls.Add(Me.btn_Conta_CTB_Exterior_Diversos)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.lbl_Conta_CTB_Exterior)
        Me.GroupBox2.Controls.Add(Me.txt_Historico_CR_Automatico)
        Me.GroupBox2.Controls.Add(Me.txt_Conta_CTB_Adiantamento_Fornecedor)
        Me.GroupBox2.Controls.Add(Me.lbl_Historico_CP_Automatico)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Controls.Add(Me.btn_Historico_CP_Automatico)
        Me.GroupBox2.Controls.Add(Me.btn_Conta_CTB_Adiantamento_Fornecedor)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.lbl_Conta_CTB_Adiantamento_Fornecedor)
        Me.GroupBox2.Controls.Add(Me.txt_Historico_CP_Automatico)
        Me.GroupBox2.Controls.Add(Me.txt_Conta_CTB_Adiantamento)
        Me.GroupBox2.Controls.Add(Me.lbl_Conta_CTB_Adiantamento)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.btn_Conta_CTB_Adiantamento)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1402, 550)
        Me.GroupBox2.TabIndex = 379
        Me.GroupBox2.TabStop = False
        '
        'cmbConferenciaCaixaCega
        '
        Me.cmbConferenciaCaixaCega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConferenciaCaixaCega.FormattingEnabled = True
        Me.cmbConferenciaCaixaCega.Items.AddRange(New Object() {"Não", "Padrao", "Cega"})
        Me.cmbConferenciaCaixaCega.Location = New System.Drawing.Point(361, 494)
        Me.cmbConferenciaCaixaCega.Name = "cmbConferenciaCaixaCega"
        Me.cmbConferenciaCaixaCega.Size = New System.Drawing.Size(60, 21)
        Me.cmbConferenciaCaixaCega.TabIndex = 377
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.Location = New System.Drawing.Point(197, 497)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(145, 13)
        Me.Label102.TabIndex = 376
        Me.Label102.Tag = "tag_Almoxarifado"
        Me.Label102.Text = "Utilizar Conferência de Caixa"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(66, 234)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(276, 13)
        Me.Label101.TabIndex = 375
        Me.Label101.Text = "Exibir Intervalos de Vencimentos na tela de Pagamentos"
        '
        'cmbExibirVencimentoTelaPagamento
        '
        Me.cmbExibirVencimentoTelaPagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExibirVencimentoTelaPagamento.FormattingEnabled = True
        Me.cmbExibirVencimentoTelaPagamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbExibirVencimentoTelaPagamento.Location = New System.Drawing.Point(360, 230)
        Me.cmbExibirVencimentoTelaPagamento.Name = "cmbExibirVencimentoTelaPagamento"
        Me.cmbExibirVencimentoTelaPagamento.Size = New System.Drawing.Size(60, 21)
        Me.cmbExibirVencimentoTelaPagamento.TabIndex = 374
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.Location = New System.Drawing.Point(177, 281)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(164, 13)
        Me.Label100.TabIndex = 375
        Me.Label100.Text = "Gerar Parcelas Automaticamente"
        '
        'cmbGerarParcelasAutomaticamente
        '
        Me.cmbGerarParcelasAutomaticamente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGerarParcelasAutomaticamente.FormattingEnabled = True
        Me.cmbGerarParcelasAutomaticamente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGerarParcelasAutomaticamente.Location = New System.Drawing.Point(360, 278)
        Me.cmbGerarParcelasAutomaticamente.Name = "cmbGerarParcelasAutomaticamente"
        Me.cmbGerarParcelasAutomaticamente.Size = New System.Drawing.Size(60, 21)
        Me.cmbGerarParcelasAutomaticamente.TabIndex = 374
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.Location = New System.Drawing.Point(104, 474)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(237, 13)
        Me.Label99.TabIndex = 373
        Me.Label99.Text = "Forma Pagamento Padrão À Vista - Multi Formas"
        '
        'txtFormaPagamentoAVista
        '
        Me.txtFormaPagamentoAVista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamentoAVista.Location = New System.Drawing.Point(360, 470)
        Me.txtFormaPagamentoAVista.Name = "txtFormaPagamentoAVista"
        Me.txtFormaPagamentoAVista.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamentoAVista.TabIndex = 370
        Me.txtFormaPagamentoAVista.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFormaPagamentoAVista
        '
        Me.lblFormaPagamentoAVista.AutoSize = True
        Me.lblFormaPagamentoAVista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamentoAVista.Location = New System.Drawing.Point(451, 473)
        Me.lblFormaPagamentoAVista.Name = "lblFormaPagamentoAVista"
        Me.lblFormaPagamentoAVista.Size = New System.Drawing.Size(174, 13)
        Me.lblFormaPagamentoAVista.TabIndex = 371
        Me.lblFormaPagamentoAVista.Text = "PAGAMENTO PADRÃO À VISTA"
        '
        'btnFormaPagamentoAVista
        '
        Me.btnFormaPagamentoAVista.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamentoAVista.Location = New System.Drawing.Point(420, 469)
        Me.btnFormaPagamentoAVista.Name = "btnFormaPagamentoAVista"
        Me.btnFormaPagamentoAVista.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamentoAVista.TabIndex = 372
        Me.btnFormaPagamentoAVista.TabStop = False
        Me.btnFormaPagamentoAVista.Text = "..."
        Me.btnFormaPagamentoAVista.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamentoAVista.UseVisualStyleBackColor = True
        '
        'cmb_Visualiza_Boleto_Apos_Emissao_NF
        '
        Me.cmb_Visualiza_Boleto_Apos_Emissao_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Visualiza_Boleto_Apos_Emissao_NF.FormattingEnabled = True
        Me.cmb_Visualiza_Boleto_Apos_Emissao_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Visualiza_Boleto_Apos_Emissao_NF.Location = New System.Drawing.Point(360, 326)
        Me.cmb_Visualiza_Boleto_Apos_Emissao_NF.Name = "cmb_Visualiza_Boleto_Apos_Emissao_NF"
        Me.cmb_Visualiza_Boleto_Apos_Emissao_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Visualiza_Boleto_Apos_Emissao_NF.TabIndex = 366
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.Location = New System.Drawing.Point(134, 330)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(206, 13)
        Me.Label97.TabIndex = 367
        Me.Label97.Text = "Visualizar Boletos após Visualização da NF"
        '
        'txt_FormasdePagamento_Autorizadas
        '
        Me.txt_FormasdePagamento_Autorizadas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FormasdePagamento_Autorizadas.Location = New System.Drawing.Point(360, 446)
        Me.txt_FormasdePagamento_Autorizadas.Name = "txt_FormasdePagamento_Autorizadas"
        Me.txt_FormasdePagamento_Autorizadas.Size = New System.Drawing.Size(135, 21)
        Me.txt_FormasdePagamento_Autorizadas.TabIndex = 361
        Me.txt_FormasdePagamento_Autorizadas.Tag = "tag_FormasAutorizadas"
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label148.Location = New System.Drawing.Point(138, 450)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(203, 13)
        Me.Label148.TabIndex = 363
        Me.Label148.Tag = "tag_FormasAutorizadas"
        Me.Label148.Text = "Formas Pagamento Autorizadas - Padrão"
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label149.Location = New System.Drawing.Point(500, 450)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(682, 13)
        Me.Label149.TabIndex = 362
        Me.Label149.Tag = "tag_FormasAutorizadas"
        Me.Label149.Text = "Exemplo: Informar o Código da Forma de Pagamento Autorizada. Para Permitir mais d" &
    "e uma, utilizar (Código separado por ;). Exemplo: 1;2;3"
        '
        'txt_Dias_Data_Base_Juros_Multa
        '
        Me.txt_Dias_Data_Base_Juros_Multa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dias_Data_Base_Juros_Multa.Location = New System.Drawing.Point(360, 422)
        Me.txt_Dias_Data_Base_Juros_Multa.Name = "txt_Dias_Data_Base_Juros_Multa"
        Me.txt_Dias_Data_Base_Juros_Multa.Size = New System.Drawing.Size(59, 21)
        Me.txt_Dias_Data_Base_Juros_Multa.TabIndex = 22
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(221, 378)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 13)
        Me.Label18.TabIndex = 212
        Me.Label18.Text = "% Juros Mensal Padrão"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.Location = New System.Drawing.Point(197, 425)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(144, 13)
        Me.Label89.TabIndex = 360
        Me.Label89.Text = "Dias Data Base Juros / Multa"
        '
        'txt_PrJuros_Mensal
        '
        Me.txt_PrJuros_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrJuros_Mensal.Location = New System.Drawing.Point(360, 374)
        Me.txt_PrJuros_Mensal.Name = "txt_PrJuros_Mensal"
        Me.txt_PrJuros_Mensal.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrJuros_Mensal.TabIndex = 20
        Me.txt_PrJuros_Mensal.Text = "0,00"
        Me.txt_PrJuros_Mensal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.Location = New System.Drawing.Point(602, 258)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(766, 13)
        Me.Label85.TabIndex = 356
        Me.Label85.Tag = ""
        Me.Label85.Text = "[ 2 - Forma de Pagamento:  Apenas Será Recalculado Quando a Configuração da Forma" &
    " de Pagamento Estiver Verificar Parcelas = Sim ]"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(257, 402)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(84, 13)
        Me.Label25.TabIndex = 213
        Me.Label25.Text = "% Multa Padrão"
        '
        'txt_PrMulta_Mensal
        '
        Me.txt_PrMulta_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMulta_Mensal.Location = New System.Drawing.Point(360, 398)
        Me.txt_PrMulta_Mensal.Name = "txt_PrMulta_Mensal"
        Me.txt_PrMulta_Mensal.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMulta_Mensal.TabIndex = 21
        Me.txt_PrMulta_Mensal.Text = "0,00"
        Me.txt_PrMulta_Mensal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(54, 354)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(287, 13)
        Me.Label8.TabIndex = 215
        Me.Label8.Text = "Utilizar Controle de Pagamentos Somente com Autorização"
        '
        'cmb_Controle_Pagamento_Autorizacao
        '
        Me.cmb_Controle_Pagamento_Autorizacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Controle_Pagamento_Autorizacao.FormattingEnabled = True
        Me.cmb_Controle_Pagamento_Autorizacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Controle_Pagamento_Autorizacao.Location = New System.Drawing.Point(360, 350)
        Me.cmb_Controle_Pagamento_Autorizacao.Name = "cmb_Controle_Pagamento_Autorizacao"
        Me.cmb_Controle_Pagamento_Autorizacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Controle_Pagamento_Autorizacao.TabIndex = 19
        '
        'txt_Conta_CTB_Exterior
        '
        Me.txt_Conta_CTB_Exterior.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Exterior.Location = New System.Drawing.Point(360, 206)
        Me.txt_Conta_CTB_Exterior.Name = "txt_Conta_CTB_Exterior"
        Me.txt_Conta_CTB_Exterior.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Exterior.TabIndex = 15
        Me.txt_Conta_CTB_Exterior.Tag = "tag_Conta_CTB_Exterior_Diversos"
        Me.txt_Conta_CTB_Exterior.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_CR_Automatico
        '
        Me.lbl_Historico_CR_Automatico.AutoSize = True
        Me.lbl_Historico_CR_Automatico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_CR_Automatico.Location = New System.Drawing.Point(451, 113)
        Me.lbl_Historico_CR_Automatico.Name = "lbl_Historico_CR_Automatico"
        Me.lbl_Historico_CR_Automatico.Size = New System.Drawing.Size(167, 13)
        Me.lbl_Historico_CR_Automatico.TabIndex = 255
        Me.lbl_Historico_CR_Automatico.Text = "HISTÓRICO CR AUTOMATICO"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label41.Location = New System.Drawing.Point(180, 210)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(163, 13)
        Me.Label41.TabIndex = 272
        Me.Label41.Tag = "tag_Conta_CTB_Exterior_Diversos"
        Me.Label41.Text = "Conta Contábil Exterior Diversos"
        '
        'btn_Historico_CR_Automatico
        '
        Me.btn_Historico_CR_Automatico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_CR_Automatico.Location = New System.Drawing.Point(420, 109)
        Me.btn_Historico_CR_Automatico.Name = "btn_Historico_CR_Automatico"
        Me.btn_Historico_CR_Automatico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_CR_Automatico.TabIndex = 8
        Me.btn_Historico_CR_Automatico.TabStop = False
        Me.btn_Historico_CR_Automatico.Tag = "tag_Historico_CR_Automatico"
        Me.btn_Historico_CR_Automatico.Text = "..."
        Me.btn_Historico_CR_Automatico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_CR_Automatico.UseVisualStyleBackColor = True
        '
        'btn_Conta_CTB_Exterior_Diversos
        '
        Me.btn_Conta_CTB_Exterior_Diversos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Exterior_Diversos.Location = New System.Drawing.Point(420, 205)
        Me.btn_Conta_CTB_Exterior_Diversos.Name = "btn_Conta_CTB_Exterior_Diversos"
        Me.btn_Conta_CTB_Exterior_Diversos.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Exterior_Diversos.TabIndex = 16
        Me.btn_Conta_CTB_Exterior_Diversos.TabStop = False
        Me.btn_Conta_CTB_Exterior_Diversos.Tag = "tag_Conta_CTB_Exterior_Diversos"
        Me.btn_Conta_CTB_Exterior_Diversos.Text = "..."
        Me.btn_Conta_CTB_Exterior_Diversos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Exterior_Diversos.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True


    End Sub
End Class
