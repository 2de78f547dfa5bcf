Partial Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 6
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(231, 7)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 89
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_Filial)
        Me.Panel9.Controls.Add(Me.lbl_Filial)
        Me.Panel9.Controls.Add(Me.btn_Filial)
        Me.Panel9.Controls.Add(Me.Label4)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 37)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1444, 24)
        Me.Panel9.TabIndex = 1
        Me.Panel9.Tag = "tag_HrChegada"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(143, 3)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 3
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(231, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(160, 13)
        Me.lbl_Filial.TabIndex = 226
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(203, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 4
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(97, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 225
        Me.Label4.Text = "Filial"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txt_DtFinal)
        Me.Panel23.Controls.Add(Me.Label14)
        Me.Panel23.Controls.Add(Me.Label15)
        Me.Panel23.Controls.Add(Me.txt_DtInicial)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 13)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1444, 24)
        Me.Panel23.TabIndex = 0
        Me.Panel23.Tag = "tag_HrChegada"
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(300, 3)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 2
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(53, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 13)
        Me.Label14.TabIndex = 94
        Me.Label14.Text = "Data Emissão"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(261, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "à"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(143, 3)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Filtro
        '
        Me.lab_Filtro.AutoSize = True
        Me.lab_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.lab_Filtro.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_Filtro.Location = New System.Drawing.Point(0, 0)
        Me.lab_Filtro.Name = "lab_Filtro"
        Me.lab_Filtro.Size = New System.Drawing.Size(42, 13)
        Me.lab_Filtro.TabIndex = 237
        Me.lab_Filtro.Text = " Filtros "
        '
        'CD_EMPRESA
        '
        Me.CD_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_EMPRESA.FillWeight = 10.15228!
        Me.CD_EMPRESA.HeaderText = "Emp."
        Me.CD_EMPRESA.Name = "CD_EMPRESA"
        Me.CD_EMPRESA.Width = 40
        '
        'X_CHEQUE
        '
        Me.X_CHEQUE.DataPropertyName = "X_CHEQUE"
        Me.X_CHEQUE.HeaderText = "X_CHEQUE"
        Me.X_CHEQUE.Name = "X_CHEQUE"
        Me.X_CHEQUE.Visible = False
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 40
        '
        'DS_ORIGEM
        '
        Me.DS_ORIGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ORIGEM.DataPropertyName = "DS_ORIGEM"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ORIGEM.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_ORIGEM.HeaderText = "OR"
        Me.DS_ORIGEM.Name = "DS_ORIGEM"
        Me.DS_ORIGEM.Width = 35
        '
        'Dev
        '
        Me.Dev.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Dev.DataPropertyName = "X_DEVOLVIDO"
        Me.Dev.HeaderText = "Dev"
        Me.Dev.Name = "Dev"
        Me.Dev.Width = 35
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_LANCAMENTO.HeaderText = "Lanc."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Width = 66
        '
        'DS_CARTEIRA
        '
        Me.DS_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA.HeaderText = "Carteira"
        Me.DS_CARTEIRA.Name = "DS_CARTEIRA"
        '
        'DS_CARTEIRA_PARCELA
        '
        Me.DS_CARTEIRA_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_PARCELA.DataPropertyName = "DS_CARTEIRA_PARCELA"
        Me.DS_CARTEIRA_PARCELA.HeaderText = "Carteira Parc."
        Me.DS_CARTEIRA_PARCELA.Name = "DS_CARTEIRA_PARCELA"
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.Width = 90
        '
        'CONTASRECEBER_NR_NUMERO_NFSE
        '
        Me.CONTASRECEBER_NR_NUMERO_NFSE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CONTASRECEBER_NR_NUMERO_NFSE.DataPropertyName = "NR_NUMERO_NFSE"
        Me.CONTASRECEBER_NR_NUMERO_NFSE.HeaderText = "Nº NFs-e"
        Me.CONTASRECEBER_NR_NUMERO_NFSE.Name = "CONTASRECEBER_NR_NUMERO_NFSE"
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Format = "d"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle7
        Me.DT_EMISSAO.HeaderText = "Dt. Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.Width = 90
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle8
        Me.DT_VENCIMENTO.HeaderText = "Dt. Vencto."
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.Width = 90
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_PARCELA.HeaderText = "Vl. Parcela"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.Width = 90
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle10
        Me.NR_PARCELA.HeaderText = "PR."
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.Width = 30
        '
        'NR_ATRASO
        '
        Me.NR_ATRASO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ATRASO.DataPropertyName = "NR_ATRASO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_ATRASO.DefaultCellStyle = DataGridViewCellStyle11
        Me.NR_ATRASO.HeaderText = "AT"
        Me.NR_ATRASO.Name = "NR_ATRASO"
        Me.NR_ATRASO.Width = 30
        '
        'DT_PAGAMENTO
        '
        Me.DT_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_PAGAMENTO.DataPropertyName = "DT_PAGAMENTO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle12
        Me.DT_PAGAMENTO.HeaderText = "Dt. Receb."
        Me.DT_PAGAMENTO.Name = "DT_PAGAMENTO"
        Me.DT_PAGAMENTO.Width = 90
        '
        'VL_RECEBIDO
        '
        Me.VL_RECEBIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_RECEBIDO.DataPropertyName = "VL_RECEBIDO"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.VL_RECEBIDO.DefaultCellStyle = DataGridViewCellStyle13
        Me.VL_RECEBIDO.HeaderText = "Vl. Receb."
        Me.VL_RECEBIDO.Name = "VL_RECEBIDO"
        Me.VL_RECEBIDO.Width = 90
        '
        'DS_CONTA_CORRENTE
        '
        Me.DS_CONTA_CORRENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_CORRENTE.DataPropertyName = "DS_CONTA_CORRENTE"
        Me.DS_CONTA_CORRENTE.HeaderText = "Banco / Conta "
        Me.DS_CONTA_CORRENTE.Name = "DS_CONTA_CORRENTE"
        Me.DS_CONTA_CORRENTE.Width = 115
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.Width = 80
        '
        'VL_JURO
        '
        Me.VL_JURO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO.DataPropertyName = "VL_JURO"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        DataGridViewCellStyle15.NullValue = Nothing
        Me.VL_JURO.DefaultCellStyle = DataGridViewCellStyle15
        Me.VL_JURO.HeaderText = "Vl. Juros"
        Me.VL_JURO.Name = "VL_JURO"
        Me.VL_JURO.Width = 70
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle16
        Me.VL_DESCONTO.HeaderText = "Vl. Desc."
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Width = 80
        '
        'VL_JUROS_MENSAL
        '
        Me.VL_JUROS_MENSAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JUROS_MENSAL.DataPropertyName = "VL_JUROS_MENSAL"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "N2"
        DataGridViewCellStyle17.NullValue = "0"
        Me.VL_JUROS_MENSAL.DefaultCellStyle = DataGridViewCellStyle17
        Me.VL_JUROS_MENSAL.HeaderText = "Vl. Juros Mensal"
        Me.VL_JUROS_MENSAL.Name = "VL_JUROS_MENSAL"
        Me.VL_JUROS_MENSAL.ToolTipText = "Vl. Juros Mensal"
        Me.VL_JUROS_MENSAL.Width = 70
        '
        'VL_MULTA_MENSAL
        '
        Me.VL_MULTA_MENSAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA_MENSAL.DataPropertyName = "VL_MULTA_MENSAL"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "N2"
        DataGridViewCellStyle18.NullValue = "0"
        Me.VL_MULTA_MENSAL.DefaultCellStyle = DataGridViewCellStyle18
        Me.VL_MULTA_MENSAL.HeaderText = "Vl. Multa"
        Me.VL_MULTA_MENSAL.Name = "VL_MULTA_MENSAL"
        Me.VL_MULTA_MENSAL.Width = 70
        '
        'VL_SALDO_JUROS
        '
        Me.VL_SALDO_JUROS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO_JUROS.DataPropertyName = "VL_SALDO_JUROS"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "N2"
        DataGridViewCellStyle19.NullValue = "0"
        Me.VL_SALDO_JUROS.DefaultCellStyle = DataGridViewCellStyle19
        Me.VL_SALDO_JUROS.HeaderText = "Saldo Geral"
        Me.VL_SALDO_JUROS.Name = "VL_SALDO_JUROS"
        '
        'DS_GEROU_REMESSA
        '
        Me.DS_GEROU_REMESSA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_GEROU_REMESSA.DataPropertyName = "DS_GEROU_REMESSA"
        Me.DS_GEROU_REMESSA.HeaderText = "Rem."
        Me.DS_GEROU_REMESSA.Name = "DS_GEROU_REMESSA"
        Me.DS_GEROU_REMESSA.ReadOnly = True
        Me.DS_GEROU_REMESSA.ToolTipText = "Gerou Remessa"
        Me.DS_GEROU_REMESSA.Width = 35
        '
        'DS_CONVENIO
        '
        Me.DS_CONVENIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONVENIO.DataPropertyName = "DS_CONVENIO"
        Me.DS_CONVENIO.HeaderText = "Convênio"
        Me.DS_CONVENIO.Name = "DS_CONVENIO"
        Me.DS_CONVENIO.ReadOnly = True
        Me.DS_CONVENIO.ToolTipText = "Convênio"
        Me.DS_CONVENIO.Width = 115
        '
        'NR_NOSSO_NUMERO
        '
        Me.NR_NOSSO_NUMERO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NOSSO_NUMERO.DataPropertyName = "NR_NOSSO_NUMERO"
        Me.NR_NOSSO_NUMERO.HeaderText = "Nosso Número"
        Me.NR_NOSSO_NUMERO.Name = "NR_NOSSO_NUMERO"
        Me.NR_NOSSO_NUMERO.ReadOnly = True
        Me.NR_NOSSO_NUMERO.ToolTipText = "Nosso Número"
        '
        'DS_USUARIO_GEROU_REMESSA
        '
        Me.DS_USUARIO_GEROU_REMESSA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_USUARIO_GEROU_REMESSA.DataPropertyName = "DS_USUARIO_GEROU_REMESSA"
        Me.DS_USUARIO_GEROU_REMESSA.HeaderText = "Usuário Rem."
        Me.DS_USUARIO_GEROU_REMESSA.Name = "DS_USUARIO_GEROU_REMESSA"
        '
        'DS_USUARIO_GEROU_BOLETO
        '
        Me.DS_USUARIO_GEROU_BOLETO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_USUARIO_GEROU_BOLETO.DataPropertyName = "DS_USUARIO_GEROU_BOLETO"
        Me.DS_USUARIO_GEROU_BOLETO.HeaderText = "Usuário. Boleto"
        Me.DS_USUARIO_GEROU_BOLETO.Name = "DS_USUARIO_GEROU_BOLETO"
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "Observações"
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.Width = 200
        '
        'DS_OBS_BAIXA
        '
        Me.DS_OBS_BAIXA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_BAIXA.DataPropertyName = "DS_OBS_BAIXA"
        Me.DS_OBS_BAIXA.HeaderText = "Obs. Baixa"
        Me.DS_OBS_BAIXA.Name = "DS_OBS_BAIXA"
        Me.DS_OBS_BAIXA.Width = 150
        '
        'frm_Historico_Clientes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1444, 722)
        Me.Controls.Add(Me.pnl_Titulos)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Historico_Clientes"
        Me.Tag = "2"
        Me.Text = "Histórico dos Clientes"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.pnl_Titulos.ResumeLayout(False)
        Me.pnl_Titulos.PerformLayout()
        Me.tab_Historicos.ResumeLayout(False)
        Me.tab_Contas_AReceber.ResumeLayout(False)
        CType(Me.dgv_Contas_AReceber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Contas_APagar.ResumeLayout(False)
        CType(Me.dgv_Contas_APagar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Transferencia.ResumeLayout(False)
        CType(Me.dgv_Tranferencias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgv_Total_Tranferencias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Faturamento.ResumeLayout(False)
        CType(Me.dgv_Faturamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Faturamento_Principal.ResumeLayout(False)
        Me.tab_Faturamento_Principal_Produtos.ResumeLayout(False)
        CType(Me.dgv_Faturamento_Principal_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Faturamento_Principal_Servicos.ResumeLayout(False)
        CType(Me.dgv_Faturamento_Principal_Servico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Faturamento_Principal_Parcelas.ResumeLayout(False)
        CType(Me.dgv_Faturamento_Principal_Parcela, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.dgv_Total_Faturamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgv_NotasEmitidas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.dgv_Total_NotasEmitidas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.pnl_Orcamentos.ResumeLayout(False)
        CType(Me.dgv_Orcamentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Orcamentos_Detalhes.ResumeLayout(False)
        Me.tab_Orcamentos_Detalhes_Produtos.ResumeLayout(False)
        CType(Me.dgv_Orcamentos_Detalhamento_Produtos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Orcamentos_Detalhes_Servicos.ResumeLayout(False)
        CType(Me.dgv_Orcamentos_Detalhamento_Servicos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Orcamentos_Detalhes_Parcelas.ResumeLayout(False)
        CType(Me.dgv_Orcamentos_Detalhamento_Parcelas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.dgv_Total_Orcamentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.tab_Produtos.ResumeLayout(False)
        Me.tab_Produtos_UltimaVenda.ResumeLayout(False)
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Produtos_Faturamento.ResumeLayout(False)
        CType(Me.dgv_Faturamento_Produtos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Produtos_PDV.ResumeLayout(False)
        CType(Me.dgv_PDV_Produtos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Produtos_Outras_NF.ResumeLayout(False)
        CType(Me.dgv_NotasEmitidas_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.tab_Servicos.ResumeLayout(False)
        Me.tab_Faturamento_Servicos.ResumeLayout(False)
        CType(Me.dgv_Faturamento_Servicos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Notas_Emitidas_Servicos.ResumeLayout(False)
        CType(Me.dgv_NotasEmitidas_Servicos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Requisicao_Servicos.ResumeLayout(False)
        CType(Me.dgv_Requisicao_Servicos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Orcamentos_Servicos.ResumeLayout(False)
        CType(Me.dgv_Orcamentos_Servicos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordem_Servico_Servicos.ResumeLayout(False)
        CType(Me.dgv_Ordem_Servico_Servicos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        CType(Me.dgv_Pedidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Pedidos_Principal.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dgv_Pedidos_Principal_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        CType(Me.dgv_Pedidos_Principal_Servicos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        CType(Me.dgv_Pedidos_Principal_Parcelas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        CType(Me.dgv_Total_Pedidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        CType(Me.dgv_Total_Requisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Requisicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordem_Servico.ResumeLayout(False)
        CType(Me.dgv_Ordem_Servico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        CType(Me.dgv_Total_Ordem_Servico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_PDV.ResumeLayout(False)
        CType(Me.dgv_PDV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_PDV_Cupom.ResumeLayout(False)
        Me.Produtos.ResumeLayout(False)
        CType(Me.dgv_PDV_Cupom_Produtos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pagamentos.ResumeLayout(False)
        CType(Me.dgv_PDV_Cupom_Parcelas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordem_Producao.ResumeLayout(False)
        CType(Me.dgv_Ordem_Producao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Contratos.ResumeLayout(False)
        CType(Me.dgv_Contratos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Adiantamentos.ResumeLayout(False)
        CType(Me.dgv_Adiantamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Contatos.ResumeLayout(False)
        CType(Me.dgv_Contatos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage10.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Compromissos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Comentarios.ResumeLayout(False)
        CType(Me.dgv_Comentarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Serasa_PEFIN.ResumeLayout(False)
        CType(Me.dgv_Serasa_Pefin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Eventos.ResumeLayout(False)
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Status_Titulos.ResumeLayout(False)
        Me.pnl_Status_Titulos.PerformLayout()
        Me.pnl_Valores.ResumeLayout(False)
        Me.pnl_Valores.PerformLayout()
        Me.grb_Visualizar.ResumeLayout(False)
        Me.grb_Visualizar.PerformLayout()
        Me.pnl_Tipo_Documento.ResumeLayout(False)
        Me.pnl_Tipo_Documento.PerformLayout()
        Me.pnlTipoOrcamento.ResumeLayout(False)
        Me.pnlTipoOrcamento.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
