Partial Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()

        Me.cmb_Titulos_Exibir.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Titulos_Exibir.Name = "cmb_Titulos_Exibir"
        Me.cmb_Titulos_Exibir.Size = New System.Drawing.Size(237, 21)
        Me.cmb_Titulos_Exibir.TabIndex = 63
        Me.cmb_Titulos_Exibir.Tag = "tag_Exibir_Cheques"
        '
        'lab_Titulos_Exibir
        '
        Me.lab_Titulos_Exibir.AutoSize = True
        Me.lab_Titulos_Exibir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Titulos_Exibir.Location = New System.Drawing.Point(184, 6)
        Me.lab_Titulos_Exibir.Name = "lab_Titulos_Exibir"
        Me.lab_Titulos_Exibir.Size = New System.Drawing.Size(76, 13)
        Me.lab_Titulos_Exibir.TabIndex = 381
        Me.lab_Titulos_Exibir.Tag = "tag_Exibir_Cheques"
        Me.lab_Titulos_Exibir.Text = "Títulos à Exibir"
        '
        'pnl_Exibir_Cheques
        '
        Me.pnl_Exibir_Cheques.Controls.Add(Me.cmb_Exibir_Cheques)
        Me.pnl_Exibir_Cheques.Controls.Add(Me.lab_Exibir_Cheques)
        Me.pnl_Exibir_Cheques.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Cheques.Location = New System.Drawing.Point(0, 1557)
        Me.pnl_Exibir_Cheques.Name = "pnl_Exibir_Cheques"
        Me.pnl_Exibir_Cheques.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Exibir_Cheques.TabIndex = 328
        '
        'cmb_Exibir_Cheques
        '
        Me.cmb_Exibir_Cheques.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Cheques.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Exibir_Cheques.FormattingEnabled = True
        Me.cmb_Exibir_Cheques.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Cheques.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Cheques.Name = "cmb_Exibir_Cheques"
        Me.cmb_Exibir_Cheques.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Cheques.TabIndex = 63
        Me.cmb_Exibir_Cheques.Tag = "tag_Exibir_Cheques"
        '
        'lab_Exibir_Cheques
        '
        Me.lab_Exibir_Cheques.AutoSize = True
        Me.lab_Exibir_Cheques.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Cheques.Location = New System.Drawing.Point(182, 6)
        Me.lab_Exibir_Cheques.Name = "lab_Exibir_Cheques"
        Me.lab_Exibir_Cheques.Size = New System.Drawing.Size(78, 13)
        Me.lab_Exibir_Cheques.TabIndex = 381
        Me.lab_Exibir_Cheques.Tag = "tag_Exibir_Cheques"
        Me.lab_Exibir_Cheques.Text = "Exibir Cheques"
        '
        'pnl_NrBoletim
        '
        Me.pnl_NrBoletim.Controls.Add(Me.txt_NrBoletim)
        Me.pnl_NrBoletim.Controls.Add(Me.lab_NrBoletim)
        Me.pnl_NrBoletim.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NrBoletim.Location = New System.Drawing.Point(0, 1533)
        Me.pnl_NrBoletim.Name = "pnl_NrBoletim"
        Me.pnl_NrBoletim.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_NrBoletim.TabIndex = 327
        '
        'txt_NrBoletim
        '
        Me.txt_NrBoletim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrBoletim.Location = New System.Drawing.Point(272, 3)
        Me.txt_NrBoletim.MaxLength = 10
        Me.txt_NrBoletim.Name = "txt_NrBoletim"
        Me.txt_NrBoletim.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrBoletim.TabIndex = 62
        Me.txt_NrBoletim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrBoletim
        '
        Me.lab_NrBoletim.AutoSize = True
        Me.lab_NrBoletim.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_NrBoletim.Location = New System.Drawing.Point(179, 7)
        Me.lab_NrBoletim.Name = "lab_NrBoletim"
        Me.lab_NrBoletim.Size = New System.Drawing.Size(81, 13)
        Me.lab_NrBoletim.TabIndex = 379
        Me.lab_NrBoletim.Text = "Número Boletim"
        '
        'pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente
        '
        Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Controls.Add(Me.cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente)
        Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Controls.Add(Me.lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente)
        Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Location = New System.Drawing.Point(0, 1509)
        Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Name = "pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente"
        Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.TabIndex = 326
        '
        'cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente
        '
        Me.cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.FormattingEnabled = True
        Me.cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Name = "cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente"
        Me.cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.TabIndex = 64
        '
        'lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente
        '
        Me.lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.AutoSize = True
        Me.lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Location = New System.Drawing.Point(53, 6)
        Me.lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Name = "lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente"
        Me.lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Size = New System.Drawing.Size(207, 13)
        Me.lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.TabIndex = 350
        Me.lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.Text = "Exibir Movimentação de Cheques Emitidos"
        '
        'pnl_Exibir_Cheque_Extrato_Conta_Corrente
        '
        Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente.Controls.Add(Me.cmb_Exibir_Cheque_Extrato_Conta_Corrente)
        Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente.Controls.Add(Me.lab_Exibir_Cheque_Extrato_Conta_Corrente)
        Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente.Location = New System.Drawing.Point(0, 1485)
        Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente.Name = "pnl_Exibir_Cheque_Extrato_Conta_Corrente"
        Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente.TabIndex = 325
        '
        'cmb_Exibir_Cheque_Extrato_Conta_Corrente
        '
        Me.cmb_Exibir_Cheque_Extrato_Conta_Corrente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Cheque_Extrato_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Exibir_Cheque_Extrato_Conta_Corrente.FormattingEnabled = True
        Me.cmb_Exibir_Cheque_Extrato_Conta_Corrente.Items.AddRange(New Object() {"Não Exibir", "Exibir Movimentação dos Cheques", "Exibir Somente Movimentação dos Cheques"})
        Me.cmb_Exibir_Cheque_Extrato_Conta_Corrente.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Cheque_Extrato_Conta_Corrente.Name = "cmb_Exibir_Cheque_Extrato_Conta_Corrente"
        Me.cmb_Exibir_Cheque_Extrato_Conta_Corrente.Size = New System.Drawing.Size(236, 21)
        Me.cmb_Exibir_Cheque_Extrato_Conta_Corrente.TabIndex = 61
        '
        'lab_Exibir_Cheque_Extrato_Conta_Corrente
        '
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.AutoSize = True
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.Location = New System.Drawing.Point(72, 7)
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.Name = "lab_Exibir_Cheque_Extrato_Conta_Corrente"
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.Size = New System.Drawing.Size(188, 13)
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.TabIndex = 367
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente.Text = "Movimentação de Cheques Recebidos"
        '
        'pnl_Boletos
        '
        Me.pnl_Boletos.Controls.Add(Me.cmb_Boletos)
        Me.pnl_Boletos.Controls.Add(Me.lab_Boletos)
        Me.pnl_Boletos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Boletos.Location = New System.Drawing.Point(0, 1461)
        Me.pnl_Boletos.Name = "pnl_Boletos"
        Me.pnl_Boletos.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Boletos.TabIndex = 324
        '
        'cmb_Boletos
        '
        Me.cmb_Boletos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Boletos.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Boletos.FormattingEnabled = True
        Me.cmb_Boletos.Items.AddRange(New Object() {"Todos", "Boleto Emitido [Remessa Pendente]", "Boleto e Remessa Emitida", "Boleto não Gerado"})
        Me.cmb_Boletos.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Boletos.Name = "cmb_Boletos"
        Me.cmb_Boletos.Size = New System.Drawing.Size(237, 21)
        Me.cmb_Boletos.TabIndex = 60
        '
        'lab_Boletos
        '
        Me.lab_Boletos.AutoSize = True
        Me.lab_Boletos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Boletos.Location = New System.Drawing.Point(157, 7)
        Me.lab_Boletos.Name = "lab_Boletos"
        Me.lab_Boletos.Size = New System.Drawing.Size(103, 13)
        Me.lab_Boletos.TabIndex = 355
        Me.lab_Boletos.Text = "Conferência Boletos"
        '
        'pnl_Exibir_Adiantamentos
        '
        Me.pnl_Exibir_Adiantamentos.Controls.Add(Me.cmb_Exibir_Adiantamentos)
        Me.pnl_Exibir_Adiantamentos.Controls.Add(Me.lab_Exibir_Adiantamentos)
        Me.pnl_Exibir_Adiantamentos.Controls.Add(Me.X_Agrupar_Adiantamentos)
        Me.pnl_Exibir_Adiantamentos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Adiantamentos.Location = New System.Drawing.Point(0, 1437)
        Me.pnl_Exibir_Adiantamentos.Name = "pnl_Exibir_Adiantamentos"
        Me.pnl_Exibir_Adiantamentos.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Exibir_Adiantamentos.TabIndex = 323
        '
        'cmb_Exibir_Adiantamentos
        '
        Me.cmb_Exibir_Adiantamentos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Adiantamentos.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Exibir_Adiantamentos.FormattingEnabled = True
        Me.cmb_Exibir_Adiantamentos.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Exibir_Adiantamentos.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Adiantamentos.Name = "cmb_Exibir_Adiantamentos"
        Me.cmb_Exibir_Adiantamentos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Adiantamentos.TabIndex = 58
        '
        'lab_Exibir_Adiantamentos
        '
        Me.lab_Exibir_Adiantamentos.AutoSize = True
        Me.lab_Exibir_Adiantamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Adiantamentos.Location = New System.Drawing.Point(152, 7)
        Me.lab_Exibir_Adiantamentos.Name = "lab_Exibir_Adiantamentos"
        Me.lab_Exibir_Adiantamentos.Size = New System.Drawing.Size(108, 13)
        Me.lab_Exibir_Adiantamentos.TabIndex = 253
        Me.lab_Exibir_Adiantamentos.Text = "Exibir Adiantamentos"
        '
        'X_Agrupar_Adiantamentos
        '
        Me.X_Agrupar_Adiantamentos.AutoSize = True
        Me.X_Agrupar_Adiantamentos.Checked = True
        Me.X_Agrupar_Adiantamentos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.X_Agrupar_Adiantamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.X_Agrupar_Adiantamentos.Location = New System.Drawing.Point(335, 5)
        Me.X_Agrupar_Adiantamentos.Name = "X_Agrupar_Adiantamentos"
        Me.X_Agrupar_Adiantamentos.Size = New System.Drawing.Size(140, 17)
        Me.X_Agrupar_Adiantamentos.TabIndex = 59
        Me.X_Agrupar_Adiantamentos.Text = "Agrupar Adiantamentos"
        Me.X_Agrupar_Adiantamentos.UseVisualStyleBackColor = True
        '
        'pnl_Filtra_Empresa_Conta_Corrente
        '
        Me.pnl_Filtra_Empresa_Conta_Corrente.Controls.Add(Me.cmb_Filtra_Empresa_Conta_Corrente)
        Me.pnl_Filtra_Empresa_Conta_Corrente.Controls.Add(Me.lab_Filtra_Empresa_Conta_Corrente)
        Me.pnl_Filtra_Empresa_Conta_Corrente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtra_Empresa_Conta_Corrente.Location = New System.Drawing.Point(0, 1413)
        Me.pnl_Filtra_Empresa_Conta_Corrente.Name = "pnl_Filtra_Empresa_Conta_Corrente"
        Me.pnl_Filtra_Empresa_Conta_Corrente.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Filtra_Empresa_Conta_Corrente.TabIndex = 322
        '
        'cmb_Filtra_Empresa_Conta_Corrente
        '
        Me.cmb_Filtra_Empresa_Conta_Corrente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Filtra_Empresa_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Filtra_Empresa_Conta_Corrente.FormattingEnabled = True
        Me.cmb_Filtra_Empresa_Conta_Corrente.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Filtra_Empresa_Conta_Corrente.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Filtra_Empresa_Conta_Corrente.Name = "cmb_Filtra_Empresa_Conta_Corrente"
        Me.cmb_Filtra_Empresa_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Filtra_Empresa_Conta_Corrente.TabIndex = 57
        '
        'lab_Filtra_Empresa_Conta_Corrente
        '
        Me.lab_Filtra_Empresa_Conta_Corrente.AutoSize = True
        Me.lab_Filtra_Empresa_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filtra_Empresa_Conta_Corrente.Location = New System.Drawing.Point(32, 7)
        Me.lab_Filtra_Empresa_Conta_Corrente.Name = "lab_Filtra_Empresa_Conta_Corrente"
        Me.lab_Filtra_Empresa_Conta_Corrente.Size = New System.Drawing.Size(228, 13)
        Me.lab_Filtra_Empresa_Conta_Corrente.TabIndex = 251
        Me.lab_Filtra_Empresa_Conta_Corrente.Text = "Filtrar Filial/Empresa Cadastro Conta Corrente"
        '
        'pnl_Adiantamento_Superior_Zero
        '
        Me.pnl_Adiantamento_Superior_Zero.Controls.Add(Me.cmb_Adiantamento_Superior_Zero)
        Me.pnl_Adiantamento_Superior_Zero.Controls.Add(Me.lab_Adiantamento_Superior_Zero)
        Me.pnl_Adiantamento_Superior_Zero.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Adiantamento_Superior_Zero.Location = New System.Drawing.Point(0, 1389)
        Me.pnl_Adiantamento_Superior_Zero.Name = "pnl_Adiantamento_Superior_Zero"
        Me.pnl_Adiantamento_Superior_Zero.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Adiantamento_Superior_Zero.TabIndex = 321
        '
        'cmb_Adiantamento_Superior_Zero
        '
        Me.cmb_Adiantamento_Superior_Zero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Adiantamento_Superior_Zero.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Adiantamento_Superior_Zero.FormattingEnabled = True
        Me.cmb_Adiantamento_Superior_Zero.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Adiantamento_Superior_Zero.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Adiantamento_Superior_Zero.Name = "cmb_Adiantamento_Superior_Zero"
        Me.cmb_Adiantamento_Superior_Zero.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Adiantamento_Superior_Zero.TabIndex = 56
        '
        'lab_Adiantamento_Superior_Zero
        '
        Me.lab_Adiantamento_Superior_Zero.AutoSize = True
        Me.lab_Adiantamento_Superior_Zero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Adiantamento_Superior_Zero.Location = New System.Drawing.Point(42, 7)
        Me.lab_Adiantamento_Superior_Zero.Name = "lab_Adiantamento_Superior_Zero"
        Me.lab_Adiantamento_Superior_Zero.Size = New System.Drawing.Size(218, 13)
        Me.lab_Adiantamento_Superior_Zero.TabIndex = 241
        Me.lab_Adiantamento_Superior_Zero.Text = "Somente Adiantamentos Superior a 0 (Zero)"
        '
        'pnl_Somente_Baixa_Retorno_Boleto
        '
        Me.pnl_Somente_Baixa_Retorno_Boleto.Controls.Add(Me.cmb_Somente_Baixa_Retorno_Boleto)
        Me.pnl_Somente_Baixa_Retorno_Boleto.Controls.Add(Me.lab_Somente_Baixa_Retorno_Boleto)
        Me.pnl_Somente_Baixa_Retorno_Boleto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Somente_Baixa_Retorno_Boleto.Location = New System.Drawing.Point(0, 1365)
        Me.pnl_Somente_Baixa_Retorno_Boleto.Name = "pnl_Somente_Baixa_Retorno_Boleto"
        Me.pnl_Somente_Baixa_Retorno_Boleto.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Somente_Baixa_Retorno_Boleto.TabIndex = 320
        '
        'cmb_Somente_Baixa_Retorno_Boleto
        '
        Me.cmb_Somente_Baixa_Retorno_Boleto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Somente_Baixa_Retorno_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Somente_Baixa_Retorno_Boleto.FormattingEnabled = True
        Me.cmb_Somente_Baixa_Retorno_Boleto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Somente_Baixa_Retorno_Boleto.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Somente_Baixa_Retorno_Boleto.Name = "cmb_Somente_Baixa_Retorno_Boleto"
        Me.cmb_Somente_Baixa_Retorno_Boleto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Somente_Baixa_Retorno_Boleto.TabIndex = 55
        '
        'lab_Somente_Baixa_Retorno_Boleto
        '
        Me.lab_Somente_Baixa_Retorno_Boleto.AutoSize = True
        Me.lab_Somente_Baixa_Retorno_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Somente_Baixa_Retorno_Boleto.Location = New System.Drawing.Point(89, 7)
        Me.lab_Somente_Baixa_Retorno_Boleto.Name = "lab_Somente_Baixa_Retorno_Boleto"
        Me.lab_Somente_Baixa_Retorno_Boleto.Size = New System.Drawing.Size(171, 13)
        Me.lab_Somente_Baixa_Retorno_Boleto.TabIndex = 231
        Me.lab_Somente_Baixa_Retorno_Boleto.Text = "Somente Receb. por Arq. Retorno"
        '
        'pnl_Vencimento_Cobranca
        '
        Me.pnl_Vencimento_Cobranca.Controls.Add(Me.cmb_Vencimento_Cobranca)
        Me.pnl_Vencimento_Cobranca.Controls.Add(Me.lab_Vencimento_Cobranca)
        Me.pnl_Vencimento_Cobranca.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Vencimento_Cobranca.Location = New System.Drawing.Point(0, 1341)
        Me.pnl_Vencimento_Cobranca.Name = "pnl_Vencimento_Cobranca"
        Me.pnl_Vencimento_Cobranca.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Vencimento_Cobranca.TabIndex = 319
        '
        'cmb_Vencimento_Cobranca
        '
        Me.cmb_Vencimento_Cobranca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Vencimento_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Vencimento_Cobranca.FormattingEnabled = True
        Me.cmb_Vencimento_Cobranca.Items.AddRange(New Object() {"Nenhum", "Vencimento + 1", "Vencimento + 2", "Vencimento + 3", "Vencimento + 4"})
        Me.cmb_Vencimento_Cobranca.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Vencimento_Cobranca.Name = "cmb_Vencimento_Cobranca"
        Me.cmb_Vencimento_Cobranca.Size = New System.Drawing.Size(155, 21)
        Me.cmb_Vencimento_Cobranca.TabIndex = 54
        '
        'lab_Vencimento_Cobranca
        '
        Me.lab_Vencimento_Cobranca.AutoSize = True
        Me.lab_Vencimento_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vencimento_Cobranca.Location = New System.Drawing.Point(149, 7)
        Me.lab_Vencimento_Cobranca.Name = "lab_Vencimento_Cobranca"
        Me.lab_Vencimento_Cobranca.Size = New System.Drawing.Size(111, 13)
        Me.lab_Vencimento_Cobranca.TabIndex = 225
        Me.lab_Vencimento_Cobranca.Text = "Vencimento Cobrança"
        '
        'pnl_Fornecedor_Despesa
        '
        Me.pnl_Fornecedor_Despesa.Controls.Add(Me.cmb_Fornecedor_Despesas)
        Me.pnl_Fornecedor_Despesa.Controls.Add(Me.lab_Fornecedor_Despesa)
        Me.pnl_Fornecedor_Despesa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Fornecedor_Despesa.Location = New System.Drawing.Point(0, 1317)
        Me.pnl_Fornecedor_Despesa.Name = "pnl_Fornecedor_Despesa"
        Me.pnl_Fornecedor_Despesa.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Fornecedor_Despesa.TabIndex = 318
        '
        'cmb_Fornecedor_Despesas
        '
        Me.cmb_Fornecedor_Despesas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Fornecedor_Despesas.FormattingEnabled = True
        Me.cmb_Fornecedor_Despesas.Items.AddRange(New Object() {"-", "Não", "Sim"})
        Me.cmb_Fornecedor_Despesas.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Fornecedor_Despesas.Name = "cmb_Fornecedor_Despesas"
        Me.cmb_Fornecedor_Despesas.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Fornecedor_Despesas.TabIndex = 210
        Me.cmb_Fornecedor_Despesas.Tag = "tag_Fornecedor_Despesas"
        '
        'lab_Fornecedor_Despesa
        '
        Me.lab_Fornecedor_Despesa.AutoSize = True
        Me.lab_Fornecedor_Despesa.Location = New System.Drawing.Point(149, 8)
        Me.lab_Fornecedor_Despesa.Name = "lab_Fornecedor_Despesa"
        Me.lab_Fornecedor_Despesa.Size = New System.Drawing.Size(111, 13)
        Me.lab_Fornecedor_Despesa.TabIndex = 211
        Me.lab_Fornecedor_Despesa.Text = "Fornecedor Despesas"
        '
        'pnl_Buscar_Ordem_Compra
        '
        Me.pnl_Buscar_Ordem_Compra.Controls.Add(Me.cmb_Buscar_Ordem_Compra)
        Me.pnl_Buscar_Ordem_Compra.Controls.Add(Me.lab_Buscar_Ordem_Compra)
        Me.pnl_Buscar_Ordem_Compra.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Buscar_Ordem_Compra.Location = New System.Drawing.Point(0, 1293)
        Me.pnl_Buscar_Ordem_Compra.Name = "pnl_Buscar_Ordem_Compra"
        Me.pnl_Buscar_Ordem_Compra.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Buscar_Ordem_Compra.TabIndex = 317
        '
        'cmb_Buscar_Ordem_Compra
        '
        Me.cmb_Buscar_Ordem_Compra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Buscar_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Buscar_Ordem_Compra.FormattingEnabled = True
        Me.cmb_Buscar_Ordem_Compra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Buscar_Ordem_Compra.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Buscar_Ordem_Compra.Name = "cmb_Buscar_Ordem_Compra"
        Me.cmb_Buscar_Ordem_Compra.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Buscar_Ordem_Compra.TabIndex = 53
        '
        'lab_Buscar_Ordem_Compra
        '
        Me.lab_Buscar_Ordem_Compra.AutoSize = True
        Me.lab_Buscar_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Buscar_Ordem_Compra.Location = New System.Drawing.Point(128, 7)
        Me.lab_Buscar_Ordem_Compra.Name = "lab_Buscar_Ordem_Compra"
        Me.lab_Buscar_Ordem_Compra.Size = New System.Drawing.Size(132, 13)
        Me.lab_Buscar_Ordem_Compra.TabIndex = 215
        Me.lab_Buscar_Ordem_Compra.Text = "Buscar Ordens de Compra"
        '
        'pnl_Cheques_Emitidos_Previsao_Fluxo
        '
        Me.pnl_Cheques_Emitidos_Previsao_Fluxo.Controls.Add(Me.cmb_Cheques_Emitidos_Previsao_Fluxo)
        Me.pnl_Cheques_Emitidos_Previsao_Fluxo.Controls.Add(Me.lab_Cheques_Emitidos_Previsao_Fluxo)
        Me.pnl_Cheques_Emitidos_Previsao_Fluxo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cheques_Emitidos_Previsao_Fluxo.Location = New System.Drawing.Point(0, 1269)
        Me.pnl_Cheques_Emitidos_Previsao_Fluxo.Name = "pnl_Cheques_Emitidos_Previsao_Fluxo"
        Me.pnl_Cheques_Emitidos_Previsao_Fluxo.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Cheques_Emitidos_Previsao_Fluxo.TabIndex = 316
        '
        'cmb_Cheques_Emitidos_Previsao_Fluxo
        '
        Me.cmb_Cheques_Emitidos_Previsao_Fluxo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Cheques_Emitidos_Previsao_Fluxo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Cheques_Emitidos_Previsao_Fluxo.FormattingEnabled = True
        Me.cmb_Cheques_Emitidos_Previsao_Fluxo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Cheques_Emitidos_Previsao_Fluxo.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Cheques_Emitidos_Previsao_Fluxo.Name = "cmb_Cheques_Emitidos_Previsao_Fluxo"
        Me.cmb_Cheques_Emitidos_Previsao_Fluxo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Cheques_Emitidos_Previsao_Fluxo.TabIndex = 52
        '
        'lab_Cheques_Emitidos_Previsao_Fluxo
        '
        Me.lab_Cheques_Emitidos_Previsao_Fluxo.AutoSize = True
        Me.lab_Cheques_Emitidos_Previsao_Fluxo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Cheques_Emitidos_Previsao_Fluxo.Location = New System.Drawing.Point(40, 7)
        Me.lab_Cheques_Emitidos_Previsao_Fluxo.Name = "lab_Cheques_Emitidos_Previsao_Fluxo"
        Me.lab_Cheques_Emitidos_Previsao_Fluxo.Size = New System.Drawing.Size(220, 13)
        Me.lab_Cheques_Emitidos_Previsao_Fluxo.TabIndex = 219
        Me.lab_Cheques_Emitidos_Previsao_Fluxo.Text = "Mostrar Cheques Emitidos no Fluxo de Caixa"
        '
        'pnl_Cheques_AReceber_Previsao_Fluxo
        '
        Me.pnl_Cheques_AReceber_Previsao_Fluxo.Controls.Add(Me.cmb_Cheques_AReceber_Previsao_Fluxo)
        Me.pnl_Cheques_AReceber_Previsao_Fluxo.Controls.Add(Me.lab_Cheques_AReceber_Previsao_Fluxo)
        Me.pnl_Cheques_AReceber_Previsao_Fluxo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cheques_AReceber_Previsao_Fluxo.Location = New System.Drawing.Point(0, 1245)
        Me.pnl_Cheques_AReceber_Previsao_Fluxo.Name = "pnl_Cheques_AReceber_Previsao_Fluxo"
        Me.pnl_Cheques_AReceber_Previsao_Fluxo.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Cheques_AReceber_Previsao_Fluxo.TabIndex = 315
        '
        'cmb_Cheques_AReceber_Previsao_Fluxo
        '
        Me.cmb_Cheques_AReceber_Previsao_Fluxo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Cheques_AReceber_Previsao_Fluxo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Cheques_AReceber_Previsao_Fluxo.FormattingEnabled = True
        Me.cmb_Cheques_AReceber_Previsao_Fluxo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Cheques_AReceber_Previsao_Fluxo.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Cheques_AReceber_Previsao_Fluxo.Name = "cmb_Cheques_AReceber_Previsao_Fluxo"
        Me.cmb_Cheques_AReceber_Previsao_Fluxo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Cheques_AReceber_Previsao_Fluxo.TabIndex = 51
        '
        'lab_Cheques_AReceber_Previsao_Fluxo
        '
        Me.lab_Cheques_AReceber_Previsao_Fluxo.AutoSize = True
        Me.lab_Cheques_AReceber_Previsao_Fluxo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Cheques_AReceber_Previsao_Fluxo.Location = New System.Drawing.Point(30, 7)
        Me.lab_Cheques_AReceber_Previsao_Fluxo.Name = "lab_Cheques_AReceber_Previsao_Fluxo"
        Me.lab_Cheques_AReceber_Previsao_Fluxo.Size = New System.Drawing.Size(230, 13)
        Me.lab_Cheques_AReceber_Previsao_Fluxo.TabIndex = 217
        Me.lab_Cheques_AReceber_Previsao_Fluxo.Text = "Mostrar Cheques a Receber no Fluxo de Caixa"
        '
        'pnl_Pedidos_Previsao_Fluxo
        '
        Me.pnl_Pedidos_Previsao_Fluxo.Controls.Add(Me.cmb_Pedidos_Previsao_Fluxo)
        Me.pnl_Pedidos_Previsao_Fluxo.Controls.Add(Me.lab_Pedidos_Previsao_Fluxo)
        Me.pnl_Pedidos_Previsao_Fluxo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Pedidos_Previsao_Fluxo.Location = New System.Drawing.Point(0, 1221)
        Me.pnl_Pedidos_Previsao_Fluxo.Name = "pnl_Pedidos_Previsao_Fluxo"
        Me.pnl_Pedidos_Previsao_Fluxo.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Pedidos_Previsao_Fluxo.TabIndex = 314
        '
        'cmb_Pedidos_Previsao_Fluxo
        '
        Me.cmb_Pedidos_Previsao_Fluxo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pedidos_Previsao_Fluxo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Pedidos_Previsao_Fluxo.FormattingEnabled = True
        Me.cmb_Pedidos_Previsao_Fluxo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Pedidos_Previsao_Fluxo.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Pedidos_Previsao_Fluxo.Name = "cmb_Pedidos_Previsao_Fluxo"
        Me.cmb_Pedidos_Previsao_Fluxo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Pedidos_Previsao_Fluxo.TabIndex = 50
        '
        'lab_Pedidos_Previsao_Fluxo
        '
        Me.lab_Pedidos_Previsao_Fluxo.AutoSize = True
        Me.lab_Pedidos_Previsao_Fluxo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Pedidos_Previsao_Fluxo.Location = New System.Drawing.Point(87, 7)
        Me.lab_Pedidos_Previsao_Fluxo.Name = "lab_Pedidos_Previsao_Fluxo"
        Me.lab_Pedidos_Previsao_Fluxo.Size = New System.Drawing.Size(173, 13)
        Me.lab_Pedidos_Previsao_Fluxo.TabIndex = 213
        Me.lab_Pedidos_Previsao_Fluxo.Text = "Mostrar Pedidos no Fluxo de Caixa"
        '
        'pnl_Filtro_Fluxo_Caixa_Previsto
        '
        Me.pnl_Filtro_Fluxo_Caixa_Previsto.Controls.Add(Me.cmb_Filtro_Fluxo_Caixa_Previsto)
        Me.pnl_Filtro_Fluxo_Caixa_Previsto.Controls.Add(Me.lab_Filtro_Fluxo_Caixa_Previsto)
        Me.pnl_Filtro_Fluxo_Caixa_Previsto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtro_Fluxo_Caixa_Previsto.Location = New System.Drawing.Point(0, 1197)
        Me.pnl_Filtro_Fluxo_Caixa_Previsto.Name = "pnl_Filtro_Fluxo_Caixa_Previsto"
        Me.pnl_Filtro_Fluxo_Caixa_Previsto.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Filtro_Fluxo_Caixa_Previsto.TabIndex = 313
        '
        'cmb_Filtro_Fluxo_Caixa_Previsto
        '
        Me.cmb_Filtro_Fluxo_Caixa_Previsto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Filtro_Fluxo_Caixa_Previsto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Filtro_Fluxo_Caixa_Previsto.FormattingEnabled = True
        Me.cmb_Filtro_Fluxo_Caixa_Previsto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Filtro_Fluxo_Caixa_Previsto.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Filtro_Fluxo_Caixa_Previsto.Name = "cmb_Filtro_Fluxo_Caixa_Previsto"
        Me.cmb_Filtro_Fluxo_Caixa_Previsto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Filtro_Fluxo_Caixa_Previsto.TabIndex = 49
        '
        'lab_Filtro_Fluxo_Caixa_Previsto
        '
        Me.lab_Filtro_Fluxo_Caixa_Previsto.AutoSize = True
        Me.lab_Filtro_Fluxo_Caixa_Previsto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filtro_Fluxo_Caixa_Previsto.Location = New System.Drawing.Point(76, 7)
        Me.lab_Filtro_Fluxo_Caixa_Previsto.Name = "lab_Filtro_Fluxo_Caixa_Previsto"
        Me.lab_Filtro_Fluxo_Caixa_Previsto.Size = New System.Drawing.Size(184, 13)
        Me.lab_Filtro_Fluxo_Caixa_Previsto.TabIndex = 211
        Me.lab_Filtro_Fluxo_Caixa_Previsto.Text = "Filtrar Dados Fluxo de Caixa Previsto"
        '
        'pnl_Somente_Titulos_Faturas_Agrupadas
        '
        Me.pnl_Somente_Titulos_Faturas_Agrupadas.Controls.Add(Me.cmb_Somente_Titulos_Faturas_Agrupadas)
        Me.pnl_Somente_Titulos_Faturas_Agrupadas.Controls.Add(Me.lab_Somente_Titulos_Faturas_Agrupadas)
        Me.pnl_Somente_Titulos_Faturas_Agrupadas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Somente_Titulos_Faturas_Agrupadas.Location = New System.Drawing.Point(0, 1173)
        Me.pnl_Somente_Titulos_Faturas_Agrupadas.Name = "pnl_Somente_Titulos_Faturas_Agrupadas"
        Me.pnl_Somente_Titulos_Faturas_Agrupadas.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Somente_Titulos_Faturas_Agrupadas.TabIndex = 312
        '
        'cmb_Somente_Titulos_Faturas_Agrupadas
        '
        Me.cmb_Somente_Titulos_Faturas_Agrupadas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Somente_Titulos_Faturas_Agrupadas.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Somente_Titulos_Faturas_Agrupadas.FormattingEnabled = True
        Me.cmb_Somente_Titulos_Faturas_Agrupadas.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Somente_Titulos_Faturas_Agrupadas.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Somente_Titulos_Faturas_Agrupadas.Name = "cmb_Somente_Titulos_Faturas_Agrupadas"
        Me.cmb_Somente_Titulos_Faturas_Agrupadas.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Somente_Titulos_Faturas_Agrupadas.TabIndex = 48
        '
        'lab_Somente_Titulos_Faturas_Agrupadas
        '
        Me.lab_Somente_Titulos_Faturas_Agrupadas.AutoSize = True
        Me.lab_Somente_Titulos_Faturas_Agrupadas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Somente_Titulos_Faturas_Agrupadas.Location = New System.Drawing.Point(76, 7)
        Me.lab_Somente_Titulos_Faturas_Agrupadas.Name = "lab_Somente_Titulos_Faturas_Agrupadas"
        Me.lab_Somente_Titulos_Faturas_Agrupadas.Size = New System.Drawing.Size(184, 13)
        Me.lab_Somente_Titulos_Faturas_Agrupadas.TabIndex = 209
        Me.lab_Somente_Titulos_Faturas_Agrupadas.Text = "Mostrar Somente Faturas Agrupadas"
        '
        'pnl_Situacao
        '
        Me.pnl_Situacao.Controls.Add(Me.Label28)
        Me.pnl_Situacao.Controls.Add(Me.cmb_Situacao)
        Me.pnl_Situacao.Controls.Add(Me.lab_Situacao)
        Me.pnl_Situacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Situacao.Location = New System.Drawing.Point(0, 1149)
        Me.pnl_Situacao.Name = "pnl_Situacao"
        Me.pnl_Situacao.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Situacao.TabIndex = 311
        '
        'cmb_Situacao
        '
        Me.cmb_Situacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Situacao.FormattingEnabled = True
        Me.cmb_Situacao.Items.AddRange(New Object() {"TODOS", "DESCONTADO", "ENDOSSADO", "LUCROS E PERDAS", "CARTÓRIO", "PROTESTADO", "SPC", "SERASA", "SUSTADO", "BAIXADO", "CANCELADO", "CHEQUE DEVOLVIDO", "PROCED. COBRANÇA EFETUADO", "PRIMEIRA CARTA", "LIQUIDAÇÃO DESCONTO", "SEGUNDA CARTA", "NENHUM", "EM EXECUÇÃO", "LIQUIDAÇÃO DESCONTO"})
        Me.cmb_Situacao.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Situacao.Name = "cmb_Situacao"
        Me.cmb_Situacao.Size = New System.Drawing.Size(190, 21)
        Me.cmb_Situacao.TabIndex = 47
        '
        'lab_Situacao
        '
        Me.lab_Situacao.AutoSize = True
        Me.lab_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Situacao.Location = New System.Drawing.Point(212, 7)
        Me.lab_Situacao.Name = "lab_Situacao"
        Me.lab_Situacao.Size = New System.Drawing.Size(48, 13)
        Me.lab_Situacao.TabIndex = 185
        Me.lab_Situacao.Text = "Situação"
        '
        'pnl_NrDocumento
        '
        Me.pnl_NrDocumento.Controls.Add(Me.txt_NrDocumento_Final)
        Me.pnl_NrDocumento.Controls.Add(Me.txt_NrDocumento_Inicial)
        Me.pnl_NrDocumento.Controls.Add(Me.Label6)
        Me.pnl_NrDocumento.Controls.Add(Me.lab_NrDocumento_Inicial_Final)
        Me.pnl_NrDocumento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NrDocumento.Location = New System.Drawing.Point(0, 1125)
        Me.pnl_NrDocumento.Name = "pnl_NrDocumento"
        Me.pnl_NrDocumento.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_NrDocumento.TabIndex = 310
        '
        'txt_NrDocumento_Final
        '
        Me.txt_NrDocumento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Final.Location = New System.Drawing.Point(377, 3)
        Me.txt_NrDocumento_Final.Name = "txt_NrDocumento_Final"
        Me.txt_NrDocumento_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Final.TabIndex = 46
        Me.txt_NrDocumento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Inicial
        '
        Me.txt_NrDocumento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Inicial.Location = New System.Drawing.Point(272, 3)
        Me.txt_NrDocumento_Inicial.Name = "txt_NrDocumento_Inicial"
        Me.txt_NrDocumento_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Inicial.TabIndex = 45
        Me.txt_NrDocumento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(362, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 373
        Me.Label6.Text = "à"
        '
        'lab_NrDocumento_Inicial_Final
        '
        Me.lab_NrDocumento_Inicial_Final.AutoSize = True
        Me.lab_NrDocumento_Inicial_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrDocumento_Inicial_Final.Location = New System.Drawing.Point(159, 7)
        Me.lab_NrDocumento_Inicial_Final.Name = "lab_NrDocumento_Inicial_Final"
        Me.lab_NrDocumento_Inicial_Final.Size = New System.Drawing.Size(101, 13)
        Me.lab_NrDocumento_Inicial_Final.TabIndex = 372
        Me.lab_NrDocumento_Inicial_Final.Text = "Número Documento"
        '
        'pnl_NrCheque
        '
        Me.pnl_NrCheque.Controls.Add(Me.txt_NrCheque)
        Me.pnl_NrCheque.Controls.Add(Me.lab_NrCheque)
        Me.pnl_NrCheque.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NrCheque.Location = New System.Drawing.Point(0, 1101)
        Me.pnl_NrCheque.Name = "pnl_NrCheque"
        Me.pnl_NrCheque.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_NrCheque.TabIndex = 309
        '
        'txt_NrCheque
        '
        Me.txt_NrCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCheque.Location = New System.Drawing.Point(272, 3)
        Me.txt_NrCheque.MaxLength = 10
        Me.txt_NrCheque.Name = "txt_NrCheque"
        Me.txt_NrCheque.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrCheque.TabIndex = 44
        Me.txt_NrCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrCheque
        '
        Me.lab_NrCheque.AutoSize = True
        Me.lab_NrCheque.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_NrCheque.Location = New System.Drawing.Point(176, 7)
        Me.lab_NrCheque.Name = "lab_NrCheque"
        Me.lab_NrCheque.Size = New System.Drawing.Size(84, 13)
        Me.lab_NrCheque.TabIndex = 369
        Me.lab_NrCheque.Text = "Número Cheque"
        '
        'pnl_NrGrau_Inadimplencia
        '
        Me.pnl_NrGrau_Inadimplencia.Controls.Add(Me.txt_NrGrau_Inadimplencia)
        Me.pnl_NrGrau_Inadimplencia.Controls.Add(Me.lab_NrGrau_Inadimplencia)
        Me.pnl_NrGrau_Inadimplencia.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NrGrau_Inadimplencia.Location = New System.Drawing.Point(0, 1077)
        Me.pnl_NrGrau_Inadimplencia.Name = "pnl_NrGrau_Inadimplencia"
        Me.pnl_NrGrau_Inadimplencia.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_NrGrau_Inadimplencia.TabIndex = 308
        '
        'txt_NrGrau_Inadimplencia
        '
        Me.txt_NrGrau_Inadimplencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrGrau_Inadimplencia.Location = New System.Drawing.Point(272, 3)
        Me.txt_NrGrau_Inadimplencia.Name = "txt_NrGrau_Inadimplencia"
        Me.txt_NrGrau_Inadimplencia.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrGrau_Inadimplencia.TabIndex = 43
        Me.txt_NrGrau_Inadimplencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrGrau_Inadimplencia
        '
        Me.lab_NrGrau_Inadimplencia.AutoSize = True
        Me.lab_NrGrau_Inadimplencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrGrau_Inadimplencia.Location = New System.Drawing.Point(119, 7)
        Me.lab_NrGrau_Inadimplencia.Name = "lab_NrGrau_Inadimplencia"
        Me.lab_NrGrau_Inadimplencia.Size = New System.Drawing.Size(141, 13)
        Me.lab_NrGrau_Inadimplencia.TabIndex = 255
        Me.lab_NrGrau_Inadimplencia.Text = "Percentual de Inadimplência"
        '
        'pnl_Cotacao_Moeda
        '
        Me.pnl_Cotacao_Moeda.Controls.Add(Me.txt_Cotacao_Moeda)
        Me.pnl_Cotacao_Moeda.Controls.Add(Me.lab_Cotacao_Moeda)
        Me.pnl_Cotacao_Moeda.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cotacao_Moeda.Location = New System.Drawing.Point(0, 1053)
        Me.pnl_Cotacao_Moeda.Name = "pnl_Cotacao_Moeda"
        Me.pnl_Cotacao_Moeda.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Cotacao_Moeda.TabIndex = 307
        '
        'txt_Cotacao_Moeda
        '
        Me.txt_Cotacao_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cotacao_Moeda.Location = New System.Drawing.Point(272, 3)
        Me.txt_Cotacao_Moeda.Name = "txt_Cotacao_Moeda"
        Me.txt_Cotacao_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.txt_Cotacao_Moeda.TabIndex = 42
        Me.txt_Cotacao_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_Cotacao_Moeda
        '
        Me.lab_Cotacao_Moeda.AutoSize = True
        Me.lab_Cotacao_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Cotacao_Moeda.Location = New System.Drawing.Point(175, 7)
        Me.lab_Cotacao_Moeda.Name = "lab_Cotacao_Moeda"
        Me.lab_Cotacao_Moeda.Size = New System.Drawing.Size(85, 13)
        Me.lab_Cotacao_Moeda.TabIndex = 352
        Me.lab_Cotacao_Moeda.Text = "Cotação Moeda "
        '
        'pnl_Pr_Multa
        '
        Me.pnl_Pr_Multa.Controls.Add(Me.txt_Pr_Multa)
        Me.pnl_Pr_Multa.Controls.Add(Me.lab_Pr_Multa)
        Me.pnl_Pr_Multa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Pr_Multa.Location = New System.Drawing.Point(0, 1029)
        Me.pnl_Pr_Multa.Name = "pnl_Pr_Multa"
        Me.pnl_Pr_Multa.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Pr_Multa.TabIndex = 306
        '
        'txt_Pr_Multa
        '
        Me.txt_Pr_Multa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pr_Multa.Location = New System.Drawing.Point(272, 3)
        Me.txt_Pr_Multa.Name = "txt_Pr_Multa"
        Me.txt_Pr_Multa.Size = New System.Drawing.Size(86, 21)
        Me.txt_Pr_Multa.TabIndex = 41
        Me.txt_Pr_Multa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_Pr_Multa
        '
        Me.lab_Pr_Multa.AutoSize = True
        Me.lab_Pr_Multa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Pr_Multa.Location = New System.Drawing.Point(173, 6)
        Me.lab_Pr_Multa.Name = "lab_Pr_Multa"
        Me.lab_Pr_Multa.Size = New System.Drawing.Size(87, 13)
        Me.lab_Pr_Multa.TabIndex = 365
        Me.lab_Pr_Multa.Text = "Percentual Multa"
        '
        'pnl_Pr_Juros
        '
        Me.pnl_Pr_Juros.Controls.Add(Me.txt_Pr_Juros)
        Me.pnl_Pr_Juros.Controls.Add(Me.lab_Pr_Juros)
        Me.pnl_Pr_Juros.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Pr_Juros.Location = New System.Drawing.Point(0, 1005)
        Me.pnl_Pr_Juros.Name = "pnl_Pr_Juros"
        Me.pnl_Pr_Juros.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Pr_Juros.TabIndex = 305
        '
        'txt_Pr_Juros
        '
        Me.txt_Pr_Juros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pr_Juros.Location = New System.Drawing.Point(272, 3)
        Me.txt_Pr_Juros.Name = "txt_Pr_Juros"
        Me.txt_Pr_Juros.Size = New System.Drawing.Size(86, 21)
        Me.txt_Pr_Juros.TabIndex = 40
        Me.txt_Pr_Juros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_Pr_Juros
        '
        Me.lab_Pr_Juros.AutoSize = True
        Me.lab_Pr_Juros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Pr_Juros.Location = New System.Drawing.Point(173, 6)
        Me.lab_Pr_Juros.Name = "lab_Pr_Juros"
        Me.lab_Pr_Juros.Size = New System.Drawing.Size(87, 13)
        Me.lab_Pr_Juros.TabIndex = 131
        Me.lab_Pr_Juros.Text = "Percentual Juros"
        '
        'pnl_Convenio_Empresa
        '
        Me.pnl_Convenio_Empresa.Controls.Add(Me.lbl_Convenio_Empresa)
        Me.pnl_Convenio_Empresa.Controls.Add(Me.btn_Convenio_Empresa)
        Me.pnl_Convenio_Empresa.Controls.Add(Me.lab_Convenio_Empresa)
        Me.pnl_Convenio_Empresa.Controls.Add(Me.txt_Convenio_Empresa)
        Me.pnl_Convenio_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Convenio_Empresa.Location = New System.Drawing.Point(0, 981)
        Me.pnl_Convenio_Empresa.Name = "pnl_Convenio_Empresa"
        Me.pnl_Convenio_Empresa.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Convenio_Empresa.TabIndex = 304
        Me.pnl_Convenio_Empresa.Tag = ""
        '
        'lbl_Convenio_Empresa
        '
        Me.lbl_Convenio_Empresa.AutoSize = True
        Me.lbl_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio_Empresa.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Convenio_Empresa.Name = "lbl_Convenio_Empresa"
        Me.lbl_Convenio_Empresa.Size = New System.Drawing.Size(117, 13)
        Me.lbl_Convenio_Empresa.TabIndex = 285
        Me.lbl_Convenio_Empresa.Tag = ""
        Me.lbl_Convenio_Empresa.Text = "CONVENIO EMPRESA"
        '
        'btn_Convenio_Empresa
        '
        Me.btn_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio_Empresa.Location = New System.Drawing.Point(332, 2)
        Me.btn_Convenio_Empresa.Name = "btn_Convenio_Empresa"
        Me.btn_Convenio_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio_Empresa.TabIndex = 283
        Me.btn_Convenio_Empresa.TabStop = False
        Me.btn_Convenio_Empresa.Tag = ""
        Me.btn_Convenio_Empresa.Text = "..."
        Me.btn_Convenio_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio_Empresa.UseVisualStyleBackColor = True
        '
        'lab_Convenio_Empresa
        '
        Me.lab_Convenio_Empresa.AutoSize = True
        Me.lab_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Convenio_Empresa.Location = New System.Drawing.Point(164, 7)
        Me.lab_Convenio_Empresa.Name = "lab_Convenio_Empresa"
        Me.lab_Convenio_Empresa.Size = New System.Drawing.Size(96, 13)
        Me.lab_Convenio_Empresa.TabIndex = 284
        Me.lab_Convenio_Empresa.Tag = ""
        Me.lab_Convenio_Empresa.Text = "Convênio Empresa"
        '
        'txt_Convenio_Empresa
        '
        Me.txt_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio_Empresa.Location = New System.Drawing.Point(272, 3)
        Me.txt_Convenio_Empresa.Name = "txt_Convenio_Empresa"
        Me.txt_Convenio_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio_Empresa.TabIndex = 282
        Me.txt_Convenio_Empresa.Tag = ""
        Me.txt_Convenio_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Conta_Gerencial
        '
        Me.pnl_Conta_Gerencial.Controls.Add(Me.txt_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.lab_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.btn_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Gerencial.Location = New System.Drawing.Point(0, 957)
        Me.pnl_Conta_Gerencial.Name = "pnl_Conta_Gerencial"
        Me.pnl_Conta_Gerencial.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Conta_Gerencial.TabIndex = 303
        '
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(272, 3)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 38
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Conta_Gerencial
        '
        Me.lab_Conta_Gerencial.AutoSize = True
        Me.lab_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Gerencial.Location = New System.Drawing.Point(177, 7)
        Me.lab_Conta_Gerencial.Name = "lab_Conta_Gerencial"
        Me.lab_Conta_Gerencial.Size = New System.Drawing.Size(83, 13)
        Me.lab_Conta_Gerencial.TabIndex = 362
        Me.lab_Conta_Gerencial.Text = "Conta Gerencial"
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(332, 2)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 39
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 363
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Centro_Custo
        '
        Me.pnl_Centro_Custo.Controls.Add(Me.txt_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.lab_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.btn_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.lbl_Centro_Custo)
        Me.pnl_Centro_Custo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Centro_Custo.Location = New System.Drawing.Point(0, 933)
        Me.pnl_Centro_Custo.Name = "pnl_Centro_Custo"
        Me.pnl_Centro_Custo.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Centro_Custo.TabIndex = 302
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 36
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Centro_Custo
        '
        Me.lab_Centro_Custo.AutoSize = True
        Me.lab_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Centro_Custo.Location = New System.Drawing.Point(174, 7)
        Me.lab_Centro_Custo.Name = "lab_Centro_Custo"
        Me.lab_Centro_Custo.Size = New System.Drawing.Size(86, 13)
        Me.lab_Centro_Custo.TabIndex = 360
        Me.lab_Centro_Custo.Text = "Centro de Custo"
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 37
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 361
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        '
        'pnl_Portador
        '
        Me.pnl_Portador.Controls.Add(Me.txt_Portador)
        Me.pnl_Portador.Controls.Add(Me.lbl_Portador)
        Me.pnl_Portador.Controls.Add(Me.btn_Portador)
        Me.pnl_Portador.Controls.Add(Me.lab_Portador)
        Me.pnl_Portador.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Portador.Location = New System.Drawing.Point(0, 909)
        Me.pnl_Portador.Name = "pnl_Portador"
        Me.pnl_Portador.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Portador.TabIndex = 301
        '
        'txt_Portador
        '
        Me.txt_Portador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Portador.Location = New System.Drawing.Point(272, 3)
        Me.txt_Portador.Name = "txt_Portador"
        Me.txt_Portador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Portador.TabIndex = 34
        Me.txt_Portador.Tag = "tag_portador"
        Me.txt_Portador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Portador
        '
        Me.lbl_Portador.AutoSize = True
        Me.lbl_Portador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Portador.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Portador.Name = "lbl_Portador"
        Me.lbl_Portador.Size = New System.Drawing.Size(69, 13)
        Me.lbl_Portador.TabIndex = 249
        Me.lbl_Portador.Text = "PORTADOR"
        '
        'btn_Portador
        '
        Me.btn_Portador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Portador.Location = New System.Drawing.Point(332, 2)
        Me.btn_Portador.Name = "btn_Portador"
        Me.btn_Portador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Portador.TabIndex = 35
        Me.btn_Portador.TabStop = False
        Me.btn_Portador.Tag = "tag_portador"
        Me.btn_Portador.Text = "..."
        Me.btn_Portador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Portador.UseVisualStyleBackColor = True
        '
        'lab_Portador
        '
        Me.lab_Portador.AutoSize = True
        Me.lab_Portador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Portador.Location = New System.Drawing.Point(211, 7)
        Me.lab_Portador.Name = "lab_Portador"
        Me.lab_Portador.Size = New System.Drawing.Size(49, 13)
        Me.lab_Portador.TabIndex = 248
    End Sub

End Class
