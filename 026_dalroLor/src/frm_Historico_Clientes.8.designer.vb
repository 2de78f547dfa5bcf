Partial Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim DataGridViewCellStyle83 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle84 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle85 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle86 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle87 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle88 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle89 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle90 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle91 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle92 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle93 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle94 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle95 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle96 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle97 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle98 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle99 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle100 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle101 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle102 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle103 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle104 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'DS_ENTIDADE_CONTRATO
        '
        Me.DS_ENTIDADE_CONTRATO.Name = "DS_ENTIDADE_CONTRATO"
        Me.DS_ENTIDADE_CONTRATO.Width = 250
        '
        'DT_INICIO_CONTRATO
        '
        Me.DT_INICIO_CONTRATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_INICIO_CONTRATO.DataPropertyName = "DT_INICIO"
        Me.DT_INICIO_CONTRATO.HeaderText = "Dt. Início"
        Me.DT_INICIO_CONTRATO.Name = "DT_INICIO_CONTRATO"
        Me.DT_INICIO_CONTRATO.Width = 80
        '
        'DT_FIM_CONTRATO
        '
        Me.DT_FIM_CONTRATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_FIM_CONTRATO.DataPropertyName = "DT_FIM"
        Me.DT_FIM_CONTRATO.HeaderText = "Dt. Fim"
        Me.DT_FIM_CONTRATO.Name = "DT_FIM_CONTRATO"
        Me.DT_FIM_CONTRATO.Width = 80
        '
        'DS_SERVICO_CONTRATO
        '
        Me.DS_SERVICO_CONTRATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_SERVICO_CONTRATO.DataPropertyName = "DS_SERVICO"
        Me.DS_SERVICO_CONTRATO.HeaderText = "Serviço"
        Me.DS_SERVICO_CONTRATO.Name = "DS_SERVICO_CONTRATO"
        Me.DS_SERVICO_CONTRATO.Width = 150
        '
        'DS_INDICE_CONTRATO
        '
        Me.DS_INDICE_CONTRATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_INDICE_CONTRATO.DataPropertyName = "DS_INDICE"
        Me.DS_INDICE_CONTRATO.HeaderText = "Indíce"
        Me.DS_INDICE_CONTRATO.Name = "DS_INDICE_CONTRATO"
        Me.DS_INDICE_CONTRATO.Width = 70
        '
        'DS_OBS_CONTRATO
        '
        Me.DS_OBS_CONTRATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBS_CONTRATO.DataPropertyName = "DS_OBS"
        Me.DS_OBS_CONTRATO.HeaderText = "Observações"
        Me.DS_OBS_CONTRATO.Name = "DS_OBS_CONTRATO"
        '
        'tab_Adiantamentos
        '
        Me.tab_Adiantamentos.Controls.Add(Me.dgv_Adiantamento)
        Me.tab_Adiantamentos.Controls.Add(Me.lbl_VlSaldo)
        Me.tab_Adiantamentos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Adiantamentos.Name = "tab_Adiantamentos"
        Me.tab_Adiantamentos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Adiantamentos.Size = New System.Drawing.Size(1436, 449)
        Me.tab_Adiantamentos.TabIndex = 15
        Me.tab_Adiantamentos.Text = "Adiantamentos"
        Me.tab_Adiantamentos.UseVisualStyleBackColor = True
        '
        'dgv_Adiantamento
        '
        Me.dgv_Adiantamento.AllowUserToAddRows = False
        Me.dgv_Adiantamento.AllowUserToDeleteRows = False
        Me.dgv_Adiantamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Adiantamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Adiantamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Adiantamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_ADIANTAMENTO, Me.CD_FILIAL_ADIANTAMENTO, Me.CD_LCTO_TRANSFERENCIA_ADIANTAMENTO, Me.DT_LANCAMENTO_ADIANTAMENTO, Me.DS_CONTA_CORRENTE_ENTRADA_ADIANTAMENTO, Me.VL_ENTRADA_ADIANTAMENTO, Me.DS_CONTA_CORRENTE_SAIDA_ADIANTAMENTO, Me.VL_SAIDA_ADIANTAMENTO, Me.DS_REFERENTE_ADIANTAMENTO})
        Me.dgv_Adiantamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Adiantamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Adiantamento.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Adiantamento.Name = "dgv_Adiantamento"
        DataGridViewCellStyle83.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Adiantamento.RowsDefaultCellStyle = DataGridViewCellStyle83
        Me.dgv_Adiantamento.RowTemplate.Height = 16
        Me.dgv_Adiantamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Adiantamento.Size = New System.Drawing.Size(1430, 423)
        Me.dgv_Adiantamento.TabIndex = 27
        '
        'CD_EMPRESA_ADIANTAMENTO
        '
        Me.CD_EMPRESA_ADIANTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_ADIANTAMENTO.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle84.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA_ADIANTAMENTO.DefaultCellStyle = DataGridViewCellStyle84
        Me.CD_EMPRESA_ADIANTAMENTO.FillWeight = 10.15228!
        Me.CD_EMPRESA_ADIANTAMENTO.HeaderText = "Cód."
        Me.CD_EMPRESA_ADIANTAMENTO.Name = "CD_EMPRESA_ADIANTAMENTO"
        Me.CD_EMPRESA_ADIANTAMENTO.Width = 40
        '
        'CD_FILIAL_ADIANTAMENTO
        '
        Me.CD_FILIAL_ADIANTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_ADIANTAMENTO.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle85.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_ADIANTAMENTO.DefaultCellStyle = DataGridViewCellStyle85
        Me.CD_FILIAL_ADIANTAMENTO.HeaderText = "Filial"
        Me.CD_FILIAL_ADIANTAMENTO.Name = "CD_FILIAL_ADIANTAMENTO"
        Me.CD_FILIAL_ADIANTAMENTO.ReadOnly = True
        Me.CD_FILIAL_ADIANTAMENTO.Width = 40
        '
        'CD_LCTO_TRANSFERENCIA_ADIANTAMENTO
        '
        Me.CD_LCTO_TRANSFERENCIA_ADIANTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LCTO_TRANSFERENCIA_ADIANTAMENTO.DataPropertyName = "CD_LCTO_TRANSFERENCIA"
        Me.CD_LCTO_TRANSFERENCIA_ADIANTAMENTO.HeaderText = "Cód. Transf."
        Me.CD_LCTO_TRANSFERENCIA_ADIANTAMENTO.Name = "CD_LCTO_TRANSFERENCIA_ADIANTAMENTO"
        '
        'DT_LANCAMENTO_ADIANTAMENTO
        '
        Me.DT_LANCAMENTO_ADIANTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_LANCAMENTO_ADIANTAMENTO.DataPropertyName = "DT_LANCAMENTO"
        DataGridViewCellStyle86.Format = "d"
        DataGridViewCellStyle86.NullValue = Nothing
        Me.DT_LANCAMENTO_ADIANTAMENTO.DefaultCellStyle = DataGridViewCellStyle86
        Me.DT_LANCAMENTO_ADIANTAMENTO.HeaderText = "Dt. Lancamento"
        Me.DT_LANCAMENTO_ADIANTAMENTO.Name = "DT_LANCAMENTO_ADIANTAMENTO"
        Me.DT_LANCAMENTO_ADIANTAMENTO.Width = 128
        '
        'DS_CONTA_CORRENTE_ENTRADA_ADIANTAMENTO
        '
        Me.DS_CONTA_CORRENTE_ENTRADA_ADIANTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_CORRENTE_ENTRADA_ADIANTAMENTO.DataPropertyName = "DS_CONTA_CORRENTE_ENTRADA"
        Me.DS_CONTA_CORRENTE_ENTRADA_ADIANTAMENTO.HeaderText = "Conta Entrada"
        Me.DS_CONTA_CORRENTE_ENTRADA_ADIANTAMENTO.Name = "DS_CONTA_CORRENTE_ENTRADA_ADIANTAMENTO"
        Me.DS_CONTA_CORRENTE_ENTRADA_ADIANTAMENTO.Width = 150
        '
        'VL_ENTRADA_ADIANTAMENTO
        '
        Me.VL_ENTRADA_ADIANTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ENTRADA_ADIANTAMENTO.DataPropertyName = "VL_ENTRADA"
        DataGridViewCellStyle87.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle87.Format = "N2"
        DataGridViewCellStyle87.NullValue = Nothing
        Me.VL_ENTRADA_ADIANTAMENTO.DefaultCellStyle = DataGridViewCellStyle87
        Me.VL_ENTRADA_ADIANTAMENTO.HeaderText = "Vl. Entrada"
        Me.VL_ENTRADA_ADIANTAMENTO.Name = "VL_ENTRADA_ADIANTAMENTO"
        Me.VL_ENTRADA_ADIANTAMENTO.Width = 115
        '
        'DS_CONTA_CORRENTE_SAIDA_ADIANTAMENTO
        '
        Me.DS_CONTA_CORRENTE_SAIDA_ADIANTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_CORRENTE_SAIDA_ADIANTAMENTO.DataPropertyName = "DS_CONTA_CORRENTE_SAIDA"
        Me.DS_CONTA_CORRENTE_SAIDA_ADIANTAMENTO.HeaderText = "Conta Saída"
        Me.DS_CONTA_CORRENTE_SAIDA_ADIANTAMENTO.Name = "DS_CONTA_CORRENTE_SAIDA_ADIANTAMENTO"
        Me.DS_CONTA_CORRENTE_SAIDA_ADIANTAMENTO.Width = 150
        '
        'VL_SAIDA_ADIANTAMENTO
        '
        Me.VL_SAIDA_ADIANTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SAIDA_ADIANTAMENTO.DataPropertyName = "VL_SAIDA"
        DataGridViewCellStyle88.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle88.Format = "N2"
        DataGridViewCellStyle88.NullValue = Nothing
        Me.VL_SAIDA_ADIANTAMENTO.DefaultCellStyle = DataGridViewCellStyle88
        Me.VL_SAIDA_ADIANTAMENTO.HeaderText = "Vl. Saída"
        Me.VL_SAIDA_ADIANTAMENTO.Name = "VL_SAIDA_ADIANTAMENTO"
        Me.VL_SAIDA_ADIANTAMENTO.Width = 115
        '
        'DS_REFERENTE_ADIANTAMENTO
        '
        Me.DS_REFERENTE_ADIANTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_REFERENTE_ADIANTAMENTO.DataPropertyName = "DS_REFERENTE"
        Me.DS_REFERENTE_ADIANTAMENTO.HeaderText = "Referente"
        Me.DS_REFERENTE_ADIANTAMENTO.Name = "DS_REFERENTE_ADIANTAMENTO"
        '
        'lbl_VlSaldo
        '
        Me.lbl_VlSaldo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbl_VlSaldo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlSaldo.Location = New System.Drawing.Point(3, 426)
        Me.lbl_VlSaldo.Name = "lbl_VlSaldo"
        Me.lbl_VlSaldo.Size = New System.Drawing.Size(1430, 20)
        Me.lbl_VlSaldo.TabIndex = 26
        Me.lbl_VlSaldo.Text = "Saldo: 0,00"
        Me.lbl_VlSaldo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tab_Contatos
        '
        Me.tab_Contatos.Controls.Add(Me.dgv_Contatos)
        Me.tab_Contatos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contatos.Name = "tab_Contatos"
        Me.tab_Contatos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contatos.Size = New System.Drawing.Size(1436, 449)
        Me.tab_Contatos.TabIndex = 16
        Me.tab_Contatos.Text = "Contatos"
        Me.tab_Contatos.UseVisualStyleBackColor = True
        '
        'dgv_Contatos
        '
        Me.dgv_Contatos.AllowUserToAddRows = False
        Me.dgv_Contatos.AllowUserToDeleteRows = False
        Me.dgv_Contatos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Contatos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Contatos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Contatos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_CONTATO, Me.DS_CONTATO, Me.NR_DDD_CONTATO, Me.NR_TELEFONE_CONTATO, Me.NR_CELULAR_CONTATO, Me.DS_EMAIL_CONTATO, Me.DS_OBS_CONTATO})
        Me.dgv_Contatos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Contatos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Contatos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Contatos.Name = "dgv_Contatos"
        DataGridViewCellStyle89.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Contatos.RowsDefaultCellStyle = DataGridViewCellStyle89
        Me.dgv_Contatos.RowTemplate.Height = 16
        Me.dgv_Contatos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Contatos.Size = New System.Drawing.Size(1430, 443)
        Me.dgv_Contatos.TabIndex = 30
        '
        'CD_CONTATO
        '
        Me.CD_CONTATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTATO.DataPropertyName = "CD_CONTATO"
        DataGridViewCellStyle90.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONTATO.DefaultCellStyle = DataGridViewCellStyle90
        Me.CD_CONTATO.HeaderText = "Cód."
        Me.CD_CONTATO.Name = "CD_CONTATO"
        Me.CD_CONTATO.Width = 66
        '
        'DS_CONTATO
        '
        Me.DS_CONTATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTATO.DataPropertyName = "DS_CONTATO"
        Me.DS_CONTATO.HeaderText = "Contato"
        Me.DS_CONTATO.Name = "DS_CONTATO"
        Me.DS_CONTATO.Width = 250
        '
        'NR_DDD_CONTATO
        '
        Me.NR_DDD_CONTATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DDD_CONTATO.DataPropertyName = "NR_DDD"
        Me.NR_DDD_CONTATO.HeaderText = "DDD"
        Me.NR_DDD_CONTATO.Name = "NR_DDD_CONTATO"
        Me.NR_DDD_CONTATO.Width = 35
        '
        'NR_TELEFONE_CONTATO
        '
        Me.NR_TELEFONE_CONTATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_TELEFONE_CONTATO.DataPropertyName = "NR_TELEFONE"
        Me.NR_TELEFONE_CONTATO.HeaderText = "Telefone"
        Me.NR_TELEFONE_CONTATO.Name = "NR_TELEFONE_CONTATO"
        Me.NR_TELEFONE_CONTATO.Width = 120
        '
        'NR_CELULAR_CONTATO
        '
        Me.NR_CELULAR_CONTATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CELULAR_CONTATO.DataPropertyName = "NR_CELULAR"
        Me.NR_CELULAR_CONTATO.HeaderText = "Celular"
        Me.NR_CELULAR_CONTATO.Name = "NR_CELULAR_CONTATO"
        Me.NR_CELULAR_CONTATO.Width = 120
        '
        'DS_EMAIL_CONTATO
        '
        Me.DS_EMAIL_CONTATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_EMAIL_CONTATO.DataPropertyName = "DS_EMAIL"
        Me.DS_EMAIL_CONTATO.HeaderText = "E-Mail"
        Me.DS_EMAIL_CONTATO.Name = "DS_EMAIL_CONTATO"
        '
        'DS_OBS_CONTATO
        '
        Me.DS_OBS_CONTATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBS_CONTATO.DataPropertyName = "DS_OBS"
        Me.DS_OBS_CONTATO.HeaderText = "Observações"
        Me.DS_OBS_CONTATO.Name = "DS_OBS_CONTATO"
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.dgv_Pesquisa_Compromissos)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(1436, 449)
        Me.TabPage10.TabIndex = 17
        Me.TabPage10.Text = "Compromissos"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa_Compromissos
        '
        Me.dgv_Pesquisa_Compromissos.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Compromissos.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Compromissos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa_Compromissos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Compromissos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa_Compromissos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_COMPROMISSO, Me.DS_ENTIDADE, Me.DS_ASSUNTO, Me.DS_OBS_COMPROMISSO, Me.DT_COMPROMISSO})
        Me.dgv_Pesquisa_Compromissos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Compromissos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Compromissos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Compromissos.Name = "dgv_Pesquisa_Compromissos"
        DataGridViewCellStyle91.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Compromissos.RowsDefaultCellStyle = DataGridViewCellStyle91
        Me.dgv_Pesquisa_Compromissos.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Compromissos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Compromissos.Size = New System.Drawing.Size(1430, 443)
        Me.dgv_Pesquisa_Compromissos.TabIndex = 21
        '
        'CD_COMPROMISSO
        '
        Me.CD_COMPROMISSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_COMPROMISSO.DataPropertyName = "CD_COMPROMISSO"
        DataGridViewCellStyle92.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_COMPROMISSO.DefaultCellStyle = DataGridViewCellStyle92
        Me.CD_COMPROMISSO.FillWeight = 10.15228!
        Me.CD_COMPROMISSO.HeaderText = "Cód."
        Me.CD_COMPROMISSO.Name = "CD_COMPROMISSO"
        Me.CD_COMPROMISSO.Width = 75
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.HeaderText = "Cliente"
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.Width = 350
        '
        'DS_ASSUNTO
        '
        Me.DS_ASSUNTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ASSUNTO.DataPropertyName = "DS_ASSUNTO"
        Me.DS_ASSUNTO.FillWeight = 189.8477!
        Me.DS_ASSUNTO.HeaderText = "Assunto"
        Me.DS_ASSUNTO.Name = "DS_ASSUNTO"
        Me.DS_ASSUNTO.Width = 350
        '
        'DS_OBS_COMPROMISSO
        '
        Me.DS_OBS_COMPROMISSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBS_COMPROMISSO.DataPropertyName = "DS_OBS_COMPROMISSO"
        Me.DS_OBS_COMPROMISSO.HeaderText = "Observações"
        Me.DS_OBS_COMPROMISSO.Name = "DS_OBS_COMPROMISSO"
        Me.DS_OBS_COMPROMISSO.ReadOnly = True
        '
        'DT_COMPROMISSO
        '
        Me.DT_COMPROMISSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_COMPROMISSO.DataPropertyName = "DT_COMPROMISSO"
        Me.DT_COMPROMISSO.HeaderText = "Dt. Compromisso"
        Me.DT_COMPROMISSO.Name = "DT_COMPROMISSO"
        Me.DT_COMPROMISSO.Width = 150
        '
        'tab_Comentarios
        '
        Me.tab_Comentarios.Controls.Add(Me.dgv_Comentarios)
        Me.tab_Comentarios.Location = New System.Drawing.Point(4, 22)
        Me.tab_Comentarios.Name = "tab_Comentarios"
        Me.tab_Comentarios.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Comentarios.Size = New System.Drawing.Size(1436, 449)
        Me.tab_Comentarios.TabIndex = 18
        Me.tab_Comentarios.Text = "Comentários"
        Me.tab_Comentarios.UseVisualStyleBackColor = True
        '
        'dgv_Comentarios
        '
        Me.dgv_Comentarios.AllowUserToAddRows = False
        Me.dgv_Comentarios.AllowUserToDeleteRows = False
        Me.dgv_Comentarios.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Comentarios.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Comentarios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Comentarios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn3})
        Me.dgv_Comentarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Comentarios.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Comentarios.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Comentarios.Name = "dgv_Comentarios"
        DataGridViewCellStyle93.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Comentarios.RowsDefaultCellStyle = DataGridViewCellStyle93
        Me.dgv_Comentarios.RowTemplate.Height = 16
        Me.dgv_Comentarios.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Comentarios.Size = New System.Drawing.Size(1430, 443)
        Me.dgv_Comentarios.TabIndex = 22
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle94.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle94
        Me.DataGridViewTextBoxColumn1.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 75
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "DS_COMENTARIO"
        Me.DataGridViewTextBoxColumn3.FillWeight = 189.8477!
        Me.DataGridViewTextBoxColumn3.HeaderText = "Comentários"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'tab_Serasa_PEFIN
        '
        Me.tab_Serasa_PEFIN.Controls.Add(Me.dgv_Serasa_Pefin)
        Me.tab_Serasa_PEFIN.Location = New System.Drawing.Point(4, 22)
        Me.tab_Serasa_PEFIN.Name = "tab_Serasa_PEFIN"
        Me.tab_Serasa_PEFIN.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Serasa_PEFIN.Size = New System.Drawing.Size(1436, 449)
        Me.tab_Serasa_PEFIN.TabIndex = 19
        Me.tab_Serasa_PEFIN.Text = "Serasa - PEFIN"
        Me.tab_Serasa_PEFIN.UseVisualStyleBackColor = True
        '
        'dgv_Serasa_Pefin
        '
        Me.dgv_Serasa_Pefin.AllowUserToAddRows = False
        Me.dgv_Serasa_Pefin.AllowUserToDeleteRows = False
        Me.dgv_Serasa_Pefin.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Serasa_Pefin.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Serasa_Pefin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Serasa_Pefin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PEFIN, Me.CD_FILIAL_PEFIN, Me.DS_OPERACAO_PEFIN, Me.NR_CONTRATO_PEFIN, Me.DT_OCORRENCIA_PEFIN, Me.DS_ENTIDADE_PEFIN, Me.VL_OCORRENCIA_PEFIN, Me.DS_ERROS_RETORNO_PEFIN})
        Me.dgv_Serasa_Pefin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Serasa_Pefin.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Serasa_Pefin.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Serasa_Pefin.Name = "dgv_Serasa_Pefin"
        DataGridViewCellStyle100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Serasa_Pefin.RowsDefaultCellStyle = DataGridViewCellStyle100
        Me.dgv_Serasa_Pefin.RowTemplate.Height = 16
        Me.dgv_Serasa_Pefin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Serasa_Pefin.Size = New System.Drawing.Size(1430, 443)
        Me.dgv_Serasa_Pefin.TabIndex = 27
        '
        'CD_PEFIN
        '
        Me.CD_PEFIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PEFIN.DataPropertyName = "CD_PEFIN"
        DataGridViewCellStyle95.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_PEFIN.DefaultCellStyle = DataGridViewCellStyle95
        Me.CD_PEFIN.FillWeight = 10.15228!
        Me.CD_PEFIN.HeaderText = "Lanc."
        Me.CD_PEFIN.Name = "CD_PEFIN"
        Me.CD_PEFIN.Width = 75
        '
        'CD_FILIAL_PEFIN
        '
        Me.CD_FILIAL_PEFIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_PEFIN.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle96.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_PEFIN.DefaultCellStyle = DataGridViewCellStyle96
        Me.CD_FILIAL_PEFIN.HeaderText = "Filial"
        Me.CD_FILIAL_PEFIN.Name = "CD_FILIAL_PEFIN"
        Me.CD_FILIAL_PEFIN.Width = 50
        '
        'DS_OPERACAO_PEFIN
        '
        Me.DS_OPERACAO_PEFIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OPERACAO_PEFIN.DataPropertyName = "DS_OPERACAO"
        Me.DS_OPERACAO_PEFIN.HeaderText = "Operação"
        Me.DS_OPERACAO_PEFIN.Name = "DS_OPERACAO_PEFIN"
        Me.DS_OPERACAO_PEFIN.ReadOnly = True
        '
        'NR_CONTRATO_PEFIN
        '
        Me.NR_CONTRATO_PEFIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CONTRATO_PEFIN.DataPropertyName = "NR_CONTRATO"
        DataGridViewCellStyle97.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_CONTRATO_PEFIN.DefaultCellStyle = DataGridViewCellStyle97
        Me.NR_CONTRATO_PEFIN.HeaderText = "Contrato"
        Me.NR_CONTRATO_PEFIN.Name = "NR_CONTRATO_PEFIN"
        '
        'DT_OCORRENCIA_PEFIN
        '
        Me.DT_OCORRENCIA_PEFIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_OCORRENCIA_PEFIN.DataPropertyName = "DT_OCORRENCIA"
        DataGridViewCellStyle98.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle98.Format = "d"
        DataGridViewCellStyle98.NullValue = Nothing
        Me.DT_OCORRENCIA_PEFIN.DefaultCellStyle = DataGridViewCellStyle98
        Me.DT_OCORRENCIA_PEFIN.HeaderText = "Dt Ocorrência"
        Me.DT_OCORRENCIA_PEFIN.Name = "DT_OCORRENCIA_PEFIN"
        Me.DT_OCORRENCIA_PEFIN.Width = 110
        '
        'DS_ENTIDADE_PEFIN
        '
        Me.DS_ENTIDADE_PEFIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE_PEFIN.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE_PEFIN.HeaderText = "Entidade"
        Me.DS_ENTIDADE_PEFIN.Name = "DS_ENTIDADE_PEFIN"
        '
        'VL_OCORRENCIA_PEFIN
        '
        Me.VL_OCORRENCIA_PEFIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OCORRENCIA_PEFIN.DataPropertyName = "VL_OCORRENCIA"
        DataGridViewCellStyle99.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle99.Format = "N2"
        DataGridViewCellStyle99.NullValue = Nothing
        Me.VL_OCORRENCIA_PEFIN.DefaultCellStyle = DataGridViewCellStyle99
        Me.VL_OCORRENCIA_PEFIN.HeaderText = "Vl. Ocorrência"
        Me.VL_OCORRENCIA_PEFIN.Name = "VL_OCORRENCIA_PEFIN"
        Me.VL_OCORRENCIA_PEFIN.Width = 110
        '
        'DS_ERROS_RETORNO_PEFIN
        '
        Me.DS_ERROS_RETORNO_PEFIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ERROS_RETORNO_PEFIN.DataPropertyName = "DS_ERROS_RETORNO"
        Me.DS_ERROS_RETORNO_PEFIN.HeaderText = "Ocorrência"
        Me.DS_ERROS_RETORNO_PEFIN.Name = "DS_ERROS_RETORNO_PEFIN"
        Me.DS_ERROS_RETORNO_PEFIN.ReadOnly = True
        Me.DS_ERROS_RETORNO_PEFIN.Width = 150
        '
        'Tab_Eventos
        '
        Me.Tab_Eventos.Controls.Add(Me.dgv_Detalhamento)
        Me.Tab_Eventos.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Eventos.Name = "Tab_Eventos"
        Me.Tab_Eventos.Size = New System.Drawing.Size(1436, 449)
        Me.Tab_Eventos.TabIndex = 20
        Me.Tab_Eventos.Text = "Eventos"
        Me.Tab_Eventos.UseVisualStyleBackColor = True
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DT_EVENTO, Me.CD_EVENTO, Me.DS_LOGIN_USUARIO_EVENTO, Me.DS_OBJETIVO, Me.NR_PRIORIDADE, Me.DS_TIPO_EVENTOS})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle101.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle101
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1436, 449)
        Me.dgv_Detalhamento.TabIndex = 308
        '
        'DT_EVENTO
        '
        Me.DT_EVENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EVENTO.DataPropertyName = "DT_EVENTO"
        DataGridViewCellStyle102.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EVENTO.DefaultCellStyle = DataGridViewCellStyle102
        Me.DT_EVENTO.FillWeight = 47.70442!
        Me.DT_EVENTO.HeaderText = "Dt. Evento"
        Me.DT_EVENTO.Name = "DT_EVENTO"
        '
        'CD_EVENTO
        '
        Me.CD_EVENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EVENTO.DataPropertyName = "CD_EVENTO"
        DataGridViewCellStyle103.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EVENTO.DefaultCellStyle = DataGridViewCellStyle103
        Me.CD_EVENTO.HeaderText = "Cód."
        Me.CD_EVENTO.Name = "CD_EVENTO"
        '
        'DS_LOGIN_USUARIO_EVENTO
        '
        Me.DS_LOGIN_USUARIO_EVENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOGIN_USUARIO_EVENTO.DataPropertyName = "DS_LOGIN_USUARIO_EVENTO"
        DataGridViewCellStyle104.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle104.Format = "d"
        DataGridViewCellStyle104.NullValue = Nothing
        Me.DS_LOGIN_USUARIO_EVENTO.DefaultCellStyle = DataGridViewCellStyle104
        Me.DS_LOGIN_USUARIO_EVENTO.FillWeight = 129.813!
        Me.DS_LOGIN_USUARIO_EVENTO.HeaderText = "Usuário"
        Me.DS_LOGIN_USUARIO_EVENTO.Name = "DS_LOGIN_USUARIO_EVENTO"
        Me.DS_LOGIN_USUARIO_EVENTO.Width = 200
        '
        'DS_OBJETIVO
        '
        Me.DS_OBJETIVO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBJETIVO.DataPropertyName = "DS_OBJETIVO"
        Me.DS_OBJETIVO.HeaderText = "Motivo"
        Me.DS_OBJETIVO.Name = "DS_OBJETIVO"
        Me.DS_OBJETIVO.Width = 600
        '
        'NR_PRIORIDADE
        '
        Me.NR_PRIORIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PRIORIDADE.DataPropertyName = "NR_PRIORIDADE"
        Me.NR_PRIORIDADE.HeaderText = "Prioridade"
        Me.NR_PRIORIDADE.Name = "NR_PRIORIDADE"
        Me.NR_PRIORIDADE.Width = 200
        '
        'DS_TIPO_EVENTOS
        '
        Me.DS_TIPO_EVENTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_TIPO_EVENTOS.DataPropertyName = "DS_TIPO_EVENTOS"
        Me.DS_TIPO_EVENTOS.HeaderText = "Tipo Evento"
        Me.DS_TIPO_EVENTOS.Name = "DS_TIPO_EVENTOS"
        '
        'pnl_Status_Titulos
        '
        Me.pnl_Status_Titulos.Controls.Add(Me.pnl_Valores)
        Me.pnl_Status_Titulos.Controls.Add(Me.grb_Visualizar)
        Me.pnl_Status_Titulos.Controls.Add(Me.lab_Visualizar)
        Me.pnl_Status_Titulos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Status_Titulos.Location = New System.Drawing.Point(0, 181)
        Me.pnl_Status_Titulos.Name = "pnl_Status_Titulos"
        Me.pnl_Status_Titulos.Size = New System.Drawing.Size(1444, 41)
        Me.pnl_Status_Titulos.TabIndex = 6
        Me.pnl_Status_Titulos.Tag = "tag_HrChegada"
        '
        'pnl_Valores
        '
        Me.pnl_Valores.Controls.Add(Me.Label1)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlBaixado)
        Me.pnl_Valores.Controls.Add(Me.Label26)
        Me.pnl_Valores.Controls.Add(Me.Label23)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlSaldo_Total_Selecionado)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlJuros_Selecionado)
        Me.pnl_Valores.Controls.Add(Me.Label27)
        Me.pnl_Valores.Controls.Add(Me.Label22)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlSaldo_Selecionado)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlMulta_Selecionado)
        Me.pnl_Valores.Location = New System.Drawing.Point(610, 15)
        Me.pnl_Valores.Name = "pnl_Valores"
        Me.pnl_Valores.Size = New System.Drawing.Size(933, 22)
        Me.pnl_Valores.TabIndex = 107
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(759, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 213
        Me.Label1.Text = "Vl. Baixado"
        '
        'lbl_VlBaixado
        '
        Me.lbl_VlBaixado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlBaixado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlBaixado.Location = New System.Drawing.Point(822, 5)
        Me.lbl_VlBaixado.Name = "lbl_VlBaixado"
        Me.lbl_VlBaixado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlBaixado.TabIndex = 212
        Me.lbl_VlBaixado.Text = "0,00"
        Me.lbl_VlBaixado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(507, 5)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(86, 13)
        Me.Label26.TabIndex = 206
        Me.Label26.Text = "Vl. Saldo Total"
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(176, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(54, 13)
        Me.Label23.TabIndex = 204
        Me.Label23.Text = "Vl. Juros"
        '
        'lbl_VlSaldo_Total_Selecionado
        '
        Me.lbl_VlSaldo_Total_Selecionado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlSaldo_Total_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlSaldo_Total_Selecionado.Location = New System.Drawing.Point(596, 5)
        Me.lbl_VlSaldo_Total_Selecionado.Name = "lbl_VlSaldo_Total_Selecionado"
        Me.lbl_VlSaldo_Total_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlSaldo_Total_Selecionado.TabIndex = 205
        Me.lbl_VlSaldo_Total_Selecionado.Text = "0,00"
        Me.lbl_VlSaldo_Total_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_VlJuros_Selecionado
        '
        Me.lbl_VlJuros_Selecionado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlJuros_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlJuros_Selecionado.Location = New System.Drawing.Point(231, 5)
        Me.lbl_VlJuros_Selecionado.Name = "lbl_VlJuros_Selecionado"
        Me.lbl_VlJuros_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlJuros_Selecionado.TabIndex = 203
        Me.lbl_VlJuros_Selecionado.Text = "0,00"
        Me.lbl_VlJuros_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(339, 5)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(55, 13)
        Me.Label27.TabIndex = 211
        Me.Label27.Text = "Vl. Multa"
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(5, 5)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 13)
        Me.Label22.TabIndex = 107
        Me.Label22.Text = "Vl. Saldo"
        '
        'lbl_VlSaldo_Selecionado
        '
        Me.lbl_VlSaldo_Selecionado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlSaldo_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlSaldo_Selecionado.Location = New System.Drawing.Point(64, 5)
        Me.lbl_VlSaldo_Selecionado.Name = "lbl_VlSaldo_Selecionado"
        Me.lbl_VlSaldo_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlSaldo_Selecionado.TabIndex = 106
        Me.lbl_VlSaldo_Selecionado.Text = "0,00"
        Me.lbl_VlSaldo_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_VlMulta_Selecionado
        '
        Me.lbl_VlMulta_Selecionado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlMulta_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlMulta_Selecionado.Location = New System.Drawing.Point(393, 5)
        Me.lbl_VlMulta_Selecionado.Name = "lbl_VlMulta_Selecionado"
        Me.lbl_VlMulta_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlMulta_Selecionado.TabIndex = 210
        Me.lbl_VlMulta_Selecionado.Text = "0,00"
        Me.lbl_VlMulta_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grb_Visualizar
        '
        Me.grb_Visualizar.Controls.Add(Me.X_EmAberto)
        Me.grb_Visualizar.Controls.Add(Me.X_Todos)
        Me.grb_Visualizar.Controls.Add(Me.X_Baixados)
        Me.grb_Visualizar.Controls.Add(Me.X_Vencidos)
        Me.grb_Visualizar.Controls.Add(Me.X_AVencer)
        Me.grb_Visualizar.Location = New System.Drawing.Point(143, -3)
        Me.grb_Visualizar.Name = "grb_Visualizar"
        Me.grb_Visualizar.Size = New System.Drawing.Size(486, 39)
        Me.grb_Visualizar.TabIndex = 9
        Me.grb_Visualizar.TabStop = False
        '
        'X_EmAberto
        '
        Me.X_EmAberto.AutoSize = True
        Me.X_EmAberto.Checked = True
        Me.X_EmAberto.Location = New System.Drawing.Point(25, 15)
        Me.X_EmAberto.Name = "X_EmAberto"
        Me.X_EmAberto.Size = New System.Drawing.Size(75, 17)
        Me.X_EmAberto.TabIndex = 5
        Me.X_EmAberto.TabStop = True
        Me.X_EmAberto.Text = "Em Aberto"
        Me.X_EmAberto.UseVisualStyleBackColor = True
        '
        'X_Todos
        '
        Me.X_Todos.AutoSize = True
        Me.X_Todos.Location = New System.Drawing.Point(403, 15)
        Me.X_Todos.Name = "X_Todos"
        Me.X_Todos.Size = New System.Drawing.Size(54, 17)
        Me.X_Todos.TabIndex = 3
        Me.X_Todos.Text = "Todos"
        Me.X_Todos.UseVisualStyleBackColor = True
        '
        'X_Baixados
        '
        Me.X_Baixados.AutoSize = True
        Me.X_Baixados.Location = New System.Drawing.Point(310, 15)
        Me.X_Baixados.Name = "X_Baixados"
        Me.X_Baixados.Size = New System.Drawing.Size(68, 17)
        Me.X_Baixados.TabIndex = 2
        Me.X_Baixados.Text = "Baixados"
        Me.X_Baixados.UseVisualStyleBackColor = True
        '
        'X_Vencidos
        '
        Me.X_Vencidos.AutoSize = True
        Me.X_Vencidos.Location = New System.Drawing.Point(218, 15)
        Me.X_Vencidos.Name = "X_Vencidos"
        Me.X_Vencidos.Size = New System.Drawing.Size(67, 17)
        Me.X_Vencidos.TabIndex = 1
        Me.X_Vencidos.Text = "Vencidos"
        Me.X_Vencidos.UseVisualStyleBackColor = True
        '
        'X_AVencer
        '
        Me.X_AVencer.AutoSize = True
        Me.X_AVencer.Location = New System.Drawing.Point(125, 15)
        Me.X_AVencer.Name = "X_AVencer"
        Me.X_AVencer.Size = New System.Drawing.Size(68, 17)
        Me.X_AVencer.TabIndex = 0
        Me.X_AVencer.Text = "A Vencer"
        Me.X_AVencer.UseVisualStyleBackColor = True
        '
        'lab_Visualizar
        '
        Me.lab_Visualizar.AutoSize = True
        Me.lab_Visualizar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Visualizar.Location = New System.Drawing.Point(73, 10)
        Me.lab_Visualizar.Name = "lab_Visualizar"
        Me.lab_Visualizar.Size = New System.Drawing.Size(51, 13)
        Me.lab_Visualizar.TabIndex = 91
        Me.lab_Visualizar.Text = "Visualizar"
        '
        'pnl_Tipo_Documento
        '
        Me.pnl_Tipo_Documento.Controls.Add(Me.txt_TipoDoc)
        Me.pnl_Tipo_Documento.Controls.Add(Me.lab_TipoDoc)
        Me.pnl_Tipo_Documento.Controls.Add(Me.btn_TipoDoc)
        Me.pnl_Tipo_Documento.Controls.Add(Me.lbl_TipoDoc)
        Me.pnl_Tipo_Documento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Documento.Location = New System.Drawing.Point(0, 157)
        Me.pnl_Tipo_Documento.Name = "pnl_Tipo_Documento"
        Me.pnl_Tipo_Documento.Size = New System.Drawing.Size(1444, 24)
        Me.pnl_Tipo_Documento.TabIndex = 5
        Me.pnl_Tipo_Documento.Tag = "tag_HrChegada"
        Me.pnl_Tipo_Documento.Visible = False
        '
        'txt_TipoDoc
        '
        Me.txt_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc.Location = New System.Drawing.Point(143, 3)
        Me.txt_TipoDoc.Name = "txt_TipoDoc"
        Me.txt_TipoDoc.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoDoc.TabIndex = 233
        Me.txt_TipoDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_TipoDoc
        '
        Me.lab_TipoDoc.AutoSize = True
        Me.lab_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_TipoDoc.Location = New System.Drawing.Point(40, 7)
        Me.lab_TipoDoc.Name = "lab_TipoDoc"
        Me.lab_TipoDoc.Size = New System.Drawing.Size(84, 13)
        Me.lab_TipoDoc.TabIndex = 236
        Me.lab_TipoDoc.Text = "Tipo Documento"
        '
        'btn_TipoDoc
        '
        Me.btn_TipoDoc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoDoc.Location = New System.Drawing.Point(203, 2)
        Me.btn_TipoDoc.Name = "btn_TipoDoc"
        Me.btn_TipoDoc.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoDoc.TabIndex = 234
        Me.btn_TipoDoc.TabStop = False
        Me.btn_TipoDoc.Text = "..."
        Me.btn_TipoDoc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoDoc.UseVisualStyleBackColor = True
        '
        'lbl_TipoDoc
        '
        Me.lbl_TipoDoc.AutoSize = True
        Me.lbl_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoDoc.Location = New System.Drawing.Point(230, 7)
        Me.lbl_TipoDoc.Name = "lbl_TipoDoc"
        Me.lbl_TipoDoc.Size = New System.Drawing.Size(123, 13)
        Me.lbl_TipoDoc.TabIndex = 235
        Me.lbl_TipoDoc.Text = "TIPO DE DOCUMENTO"
        '
        'pnlTipoOrcamento
        '
        Me.pnlTipoOrcamento.Controls.Add(Me.txtTipoOrcamento)
        Me.pnlTipoOrcamento.Controls.Add(Me.lblDescricaoValorOrcamentos)
        Me.pnlTipoOrcamento.Controls.Add(Me.labelTipoOrcamento)
        Me.pnlTipoOrcamento.Controls.Add(Me.lblTipoOrcamento)
        Me.pnlTipoOrcamento.Controls.Add(Me.btnTipoOrcamento)
        Me.pnlTipoOrcamento.Controls.Add(Me.lblValorOrcamentos)
        Me.pnlTipoOrcamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoOrcamento.Location = New System.Drawing.Point(0, 133)
        Me.pnlTipoOrcamento.Name = "pnlTipoOrcamento"
        Me.pnlTipoOrcamento.Size = New System.Drawing.Size(1444, 24)
        Me.pnlTipoOrcamento.TabIndex = 223
        Me.pnlTipoOrcamento.Tag = "tag_HrChegada"
        '
        'txtTipoOrcamento
        '
        Me.txtTipoOrcamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoOrcamento.Location = New System.Drawing.Point(143, 3)
        Me.txtTipoOrcamento.Name = "txtTipoOrcamento"
        Me.txtTipoOrcamento.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoOrcamento.TabIndex = 233
        Me.txtTipoOrcamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDescricaoValorOrcamentos
        '
        Me.lblDescricaoValorOrcamentos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescricaoValorOrcamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricaoValorOrcamentos.Location = New System.Drawing.Point(646, 7)
        Me.lblDescricaoValorOrcamentos.Name = "lblDescricaoValorOrcamentos"
        Me.lblDescricaoValorOrcamentos.Size = New System.Drawing.Size(110, 13)
        Me.lblDescricaoValorOrcamentos.TabIndex = 212
        Me.lblDescricaoValorOrcamentos.Text = "Vl. Orçamentos"
        Me.lblDescricaoValorOrcamentos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelTipoOrcamento
        '
        Me.labelTipoOrcamento.AutoSize = True
        Me.labelTipoOrcamento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.labelTipoOrcamento.Location = New System.Drawing.Point(40, 7)
        Me.labelTipoOrcamento.Name = "labelTipoOrcamento"
        Me.labelTipoOrcamento.Size = New System.Drawing.Size(83, 13)
        Me.labelTipoOrcamento.TabIndex = 236
        Me.labelTipoOrcamento.Text = "Tipo Orcamento"
        '
        'lblTipoOrcamento
        '
        Me.lblTipoOrcamento.AutoSize = True
        Me.lblTipoOrcamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoOrcamento.Location = New System.Drawing.Point(230, 7)
        Me.lblTipoOrcamento.Name = "lblTipoOrcamento"
        Me.lblTipoOrcamento.Size = New System.Drawing.Size(106, 13)
        Me.lblTipoOrcamento.TabIndex = 235
        Me.lblTipoOrcamento.Text = "TIPO ORCAMENTO"
        '
        'btnTipoOrcamento
        '
        Me.btnTipoOrcamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoOrcamento.Location = New System.Drawing.Point(203, 2)
        Me.btnTipoOrcamento.Name = "btnTipoOrcamento"
        Me.btnTipoOrcamento.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoOrcamento.TabIndex = 234
        Me.btnTipoOrcamento.TabStop = False
        Me.btnTipoOrcamento.Text = "..."
        Me.btnTipoOrcamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoOrcamento.UseVisualStyleBackColor = True
        '
        'lblValorOrcamentos
        '
        Me.lblValorOrcamentos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblValorOrcamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorOrcamentos.Location = New System.Drawing.Point(762, 6)
        Me.lblValorOrcamentos.Name = "lblValorOrcamentos"
        Me.lblValorOrcamentos.Size = New System.Drawing.Size(69, 13)
        Me.lblValorOrcamentos.TabIndex = 212
        Me.lblValorOrcamentos.Text = "0,00"
        Me.lblValorOrcamentos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.ed_VlSaldo_Limite_Credito)
        Me.Panel12.Controls.Add(Me.Label41)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 109)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1444, 24)
        Me.Panel12.TabIndex = 4
        Me.Panel12.Tag = "tag_HrChegada"
        '
        'ed_VlSaldo_Limite_Credito
        '
        Me.ed_VlSaldo_Limite_Credito.Enabled = False
        Me.ed_VlSaldo_Limite_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlSaldo_Limite_Credito.Location = New System.Drawing.Point(143, 3)
        Me.ed_VlSaldo_Limite_Credito.Name = "ed_VlSaldo_Limite_Credito"
        Me.ed_VlSaldo_Limite_Credito.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlSaldo_Limite_Credito.TabIndex = 8
        Me.ed_VlSaldo_Limite_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(23, 7)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(101, 13)
        Me.Label41.TabIndex = 222
        Me.Label41.Text = "Saldo Limite Crédito"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.ed_VlLimite_Credito)
        Me.Panel11.Controls.Add(Me.Label75)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 85)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1444, 24)
        Me.Panel11.TabIndex = 3
        Me.Panel11.Tag = "tag_HrChegada"
        '
        'ed_VlLimite_Credito
        '
        Me.ed_VlLimite_Credito.Enabled = False
        Me.ed_VlLimite_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlLimite_Credito.Location = New System.Drawing.Point(143, 3)
        Me.ed_VlLimite_Credito.Name = "ed_VlLimite_Credito"
        Me.ed_VlLimite_Credito.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlLimite_Credito.TabIndex = 7
        Me.ed_VlLimite_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(25, 7)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(99, 13)
        Me.Label75.TabIndex = 220
        Me.Label75.Text = "Valor Limite Crédito"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txt_Entidade)
        Me.Panel10.Controls.Add(Me.Label8)
        Me.Panel10.Controls.Add(Me.btn_Entidade)
        Me.Panel10.Controls.Add(Me.lbl_Entidade)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 61)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1444, 24)
        Me.Panel10.TabIndex = 2
        Me.Panel10.Tag = "tag_HrChegada"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(143, 3)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 5
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(75, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Entidade"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(203, 2)
    End Sub

End Class
