Partial Class frm_Clientes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.Label121.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label121.Location = New System.Drawing.Point(12, 6)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(191, 13)
        Me.Label121.TabIndex = 190
        Me.Label121.Tag = "tag_DescontoBoleto"
        Me.Label121.Text = "% Desconto Boleto"
        Me.Label121.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel139
        '
        Me.Panel139.Controls.Add(Me.txt_PrJuros)
        Me.Panel139.Controls.Add(Me.Label9)
        Me.Panel139.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel139.Location = New System.Drawing.Point(3, 425)
        Me.Panel139.Name = "Panel139"
        Me.Panel139.Size = New System.Drawing.Size(1222, 24)
        Me.Panel139.TabIndex = 316
        Me.Panel139.Tag = "tag_JurosBoleto"
        '
        'txt_PrJuros
        '
        Me.txt_PrJuros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrJuros.Location = New System.Drawing.Point(209, 2)
        Me.txt_PrJuros.Name = "txt_PrJuros"
        Me.txt_PrJuros.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrJuros.TabIndex = 21
        Me.txt_PrJuros.Tag = "tag_JurosBoleto"
        Me.txt_PrJuros.Text = "0,00"
        Me.txt_PrJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(191, 13)
        Me.Label9.TabIndex = 186
        Me.Label9.Tag = "tag_JurosBoleto"
        Me.Label9.Text = "% Juros Boleto"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel138
        '
        Me.Panel138.Controls.Add(Me.txt_PrMulta)
        Me.Panel138.Controls.Add(Me.Label80)
        Me.Panel138.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel138.Location = New System.Drawing.Point(3, 401)
        Me.Panel138.Name = "Panel138"
        Me.Panel138.Size = New System.Drawing.Size(1222, 24)
        Me.Panel138.TabIndex = 315
        Me.Panel138.Tag = "tag_MultaBoleto"
        '
        'txt_PrMulta
        '
        Me.txt_PrMulta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMulta.Location = New System.Drawing.Point(209, 1)
        Me.txt_PrMulta.Name = "txt_PrMulta"
        Me.txt_PrMulta.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMulta.TabIndex = 20
        Me.txt_PrMulta.Tag = "tag_MultaBoleto"
        Me.txt_PrMulta.Text = "0,00"
        Me.txt_PrMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label80
        '
        Me.Label80.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(12, 5)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(191, 13)
        Me.Label80.TabIndex = 185
        Me.Label80.Tag = "tag_MultaBoleto"
        Me.Label80.Text = "% Multa Boleto"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel137
        '
        Me.Panel137.Controls.Add(Me.btn_Tipo_Orcamento)
        Me.Panel137.Controls.Add(Me.lab_Tipo_Orcamento)
        Me.Panel137.Controls.Add(Me.lbl_Tipo_Orcamento)
        Me.Panel137.Controls.Add(Me.txt_Tipo_Orcamento)
        Me.Panel137.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel137.Location = New System.Drawing.Point(3, 377)
        Me.Panel137.Name = "Panel137"
        Me.Panel137.Size = New System.Drawing.Size(1222, 24)
        Me.Panel137.TabIndex = 314
        Me.Panel137.Tag = "tag_TipoOrcamento"
        '
        'btn_Tipo_Orcamento
        '
        Me.btn_Tipo_Orcamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Orcamento.Location = New System.Drawing.Point(270, 1)
        Me.btn_Tipo_Orcamento.Name = "btn_Tipo_Orcamento"
        Me.btn_Tipo_Orcamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Orcamento.TabIndex = 19
        Me.btn_Tipo_Orcamento.TabStop = False
        Me.btn_Tipo_Orcamento.Tag = "tag_TipoOrcamento"
        Me.btn_Tipo_Orcamento.Text = "..."
        Me.btn_Tipo_Orcamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Orcamento.UseVisualStyleBackColor = True
        '
        'lab_Tipo_Orcamento
        '
        Me.lab_Tipo_Orcamento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_Tipo_Orcamento.Location = New System.Drawing.Point(12, 6)
        Me.lab_Tipo_Orcamento.Name = "lab_Tipo_Orcamento"
        Me.lab_Tipo_Orcamento.Size = New System.Drawing.Size(191, 13)
        Me.lab_Tipo_Orcamento.TabIndex = 278
        Me.lab_Tipo_Orcamento.Tag = "tag_TipoOrcamento"
        Me.lab_Tipo_Orcamento.Text = "Tipo Orçamento"
        Me.lab_Tipo_Orcamento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Tipo_Orcamento
        '
        Me.lbl_Tipo_Orcamento.AutoSize = True
        Me.lbl_Tipo_Orcamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Orcamento.Location = New System.Drawing.Point(299, 6)
        Me.lbl_Tipo_Orcamento.Name = "lbl_Tipo_Orcamento"
        Me.lbl_Tipo_Orcamento.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Tipo_Orcamento.TabIndex = 279
        Me.lbl_Tipo_Orcamento.Tag = "tag_TipoOrcamento"
        Me.lbl_Tipo_Orcamento.Text = "TIPO ORCAMENTO"
        '
        'txt_Tipo_Orcamento
        '
        Me.txt_Tipo_Orcamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Orcamento.Location = New System.Drawing.Point(209, 2)
        Me.txt_Tipo_Orcamento.Name = "txt_Tipo_Orcamento"
        Me.txt_Tipo_Orcamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Orcamento.TabIndex = 18
        Me.txt_Tipo_Orcamento.Tag = "tag_TipoOrcamento"
        Me.txt_Tipo_Orcamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.txt_Grupo)
        Me.Panel39.Controls.Add(Me.Label61)
        Me.Panel39.Controls.Add(Me.btn_Grupo)
        Me.Panel39.Controls.Add(Me.lbl_Grupo)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel39.Location = New System.Drawing.Point(3, 353)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(1222, 24)
        Me.Panel39.TabIndex = 359
        Me.Panel39.Tag = "tag_Grupo"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(209, 1)
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 47
        Me.txt_Grupo.Tag = "tag_Grupo"
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label61
        '
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(12, 5)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(191, 13)
        Me.Label61.TabIndex = 174
        Me.Label61.Tag = "tag_Grupo"
        Me.Label61.Text = "Grupo"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(270, 0)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 48
        Me.btn_Grupo.TabStop = False
        Me.btn_Grupo.Tag = "tag_Grupo"
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 175
        Me.lbl_Grupo.Tag = "tag_Grupo"
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.txt_Atividade)
        Me.Panel38.Controls.Add(Me.Label36)
        Me.Panel38.Controls.Add(Me.btn_Atividade)
        Me.Panel38.Controls.Add(Me.lbl_Atividade)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel38.Location = New System.Drawing.Point(3, 329)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(1222, 24)
        Me.Panel38.TabIndex = 358
        Me.Panel38.Tag = "tag_Atividade"
        '
        'txt_Atividade
        '
        Me.txt_Atividade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Atividade.Location = New System.Drawing.Point(209, 1)
        Me.txt_Atividade.Name = "txt_Atividade"
        Me.txt_Atividade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Atividade.TabIndex = 45
        Me.txt_Atividade.Tag = "tag_Atividade"
        Me.txt_Atividade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label36
        '
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(12, 5)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(191, 13)
        Me.Label36.TabIndex = 102
        Me.Label36.Tag = "tag_Atividade"
        Me.Label36.Text = "Atividade Econômica"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Atividade
        '
        Me.btn_Atividade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Atividade.Location = New System.Drawing.Point(270, 0)
        Me.btn_Atividade.Name = "btn_Atividade"
        Me.btn_Atividade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Atividade.TabIndex = 46
        Me.btn_Atividade.TabStop = False
        Me.btn_Atividade.Tag = "tag_Atividade"
        Me.btn_Atividade.Text = "..."
        Me.btn_Atividade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Atividade.UseVisualStyleBackColor = True
        '
        'lbl_Atividade
        '
        Me.lbl_Atividade.AutoSize = True
        Me.lbl_Atividade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Atividade.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Atividade.Name = "lbl_Atividade"
        Me.lbl_Atividade.Size = New System.Drawing.Size(138, 13)
        Me.lbl_Atividade.TabIndex = 103
        Me.lbl_Atividade.Tag = "tag_Atividade"
        Me.lbl_Atividade.Text = "ATIVIDADE ECONOMICA"
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.txt_Origem)
        Me.Panel37.Controls.Add(Me.Label20)
        Me.Panel37.Controls.Add(Me.btn_Origem)
        Me.Panel37.Controls.Add(Me.lbl_Origem)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(3, 305)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(1222, 24)
        Me.Panel37.TabIndex = 357
        Me.Panel37.Tag = "tag_Origem"
        '
        'txt_Origem
        '
        Me.txt_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Origem.Location = New System.Drawing.Point(209, 1)
        Me.txt_Origem.Name = "txt_Origem"
        Me.txt_Origem.Size = New System.Drawing.Size(60, 21)
        Me.txt_Origem.TabIndex = 43
        Me.txt_Origem.Tag = "tag_Origem"
        Me.txt_Origem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(12, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(191, 13)
        Me.Label20.TabIndex = 94
        Me.Label20.Tag = "tag_Origem"
        Me.Label20.Text = "Origem"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Origem
        '
        Me.btn_Origem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Origem.Location = New System.Drawing.Point(270, 0)
        Me.btn_Origem.Name = "btn_Origem"
        Me.btn_Origem.Size = New System.Drawing.Size(25, 23)
        Me.btn_Origem.TabIndex = 44
        Me.btn_Origem.TabStop = False
        Me.btn_Origem.Tag = "tag_Origem"
        Me.btn_Origem.Text = "..."
        Me.btn_Origem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Origem.UseVisualStyleBackColor = True
        '
        'lbl_Origem
        '
        Me.lbl_Origem.AutoSize = True
        Me.lbl_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Origem.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Origem.Name = "lbl_Origem"
        Me.lbl_Origem.Size = New System.Drawing.Size(52, 13)
        Me.lbl_Origem.TabIndex = 95
        Me.lbl_Origem.Tag = "tag_Origem"
        Me.lbl_Origem.Text = "ORIGEM"
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.txt_Regiao)
        Me.Panel36.Controls.Add(Me.Label21)
        Me.Panel36.Controls.Add(Me.btn_Regiao)
        Me.Panel36.Controls.Add(Me.lbl_Regiao)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(3, 281)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(1222, 24)
        Me.Panel36.TabIndex = 356
        Me.Panel36.Tag = "tag_Regiao"
        '
        'txt_Regiao
        '
        Me.txt_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regiao.Location = New System.Drawing.Point(209, 1)
        Me.txt_Regiao.Name = "txt_Regiao"
        Me.txt_Regiao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Regiao.TabIndex = 41
        Me.txt_Regiao.Tag = "tag_Regiao"
        Me.txt_Regiao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(12, 5)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(191, 13)
        Me.Label21.TabIndex = 92
        Me.Label21.Tag = "tag_Regiao"
        Me.Label21.Text = "Região"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Regiao
        '
        Me.btn_Regiao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regiao.Location = New System.Drawing.Point(270, 0)
        Me.btn_Regiao.Name = "btn_Regiao"
        Me.btn_Regiao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regiao.TabIndex = 42
        Me.btn_Regiao.TabStop = False
        Me.btn_Regiao.Tag = "tag_Regiao"
        Me.btn_Regiao.Text = "..."
        Me.btn_Regiao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regiao.UseVisualStyleBackColor = True
        '
        'lbl_Regiao
        '
        Me.lbl_Regiao.AutoSize = True
        Me.lbl_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Regiao.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Regiao.Name = "lbl_Regiao"
        Me.lbl_Regiao.Size = New System.Drawing.Size(50, 13)
        Me.lbl_Regiao.TabIndex = 93
        Me.lbl_Regiao.Tag = "tag_Regiao"
        Me.lbl_Regiao.Text = "REGIÃO"
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.txt_Classificacao)
        Me.Panel35.Controls.Add(Me.LabelClassificacao)
        Me.Panel35.Controls.Add(Me.btn_Classificacao)
        Me.Panel35.Controls.Add(Me.lbl_Classificacao)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel35.Location = New System.Drawing.Point(3, 257)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(1222, 24)
        Me.Panel35.TabIndex = 355
        Me.Panel35.Tag = "tag_Classificacao"
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(209, 1)
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao.TabIndex = 39
        Me.txt_Classificacao.Tag = "tag_Classificacao"
        Me.txt_Classificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelClassificacao
        '
        Me.LabelClassificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelClassificacao.Location = New System.Drawing.Point(12, 5)
        Me.LabelClassificacao.Name = "LabelClassificacao"
        Me.LabelClassificacao.Size = New System.Drawing.Size(191, 13)
        Me.LabelClassificacao.TabIndex = 169
        Me.LabelClassificacao.Tag = "tag_Classificacao"
        Me.LabelClassificacao.Text = "Classificação"
        Me.LabelClassificacao.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Classificacao
        '
        Me.btn_Classificacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao.Location = New System.Drawing.Point(270, 0)
        Me.btn_Classificacao.Name = "btn_Classificacao"
        Me.btn_Classificacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao.TabIndex = 40
        Me.btn_Classificacao.TabStop = False
        Me.btn_Classificacao.Tag = "tag_Classificacao"
        Me.btn_Classificacao.Text = "..."
        Me.btn_Classificacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Classificacao.UseVisualStyleBackColor = True
        '
        'lbl_Classificacao
        '
        Me.lbl_Classificacao.AutoSize = True
        Me.lbl_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Classificacao.Name = "lbl_Classificacao"
        Me.lbl_Classificacao.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Classificacao.TabIndex = 170
        Me.lbl_Classificacao.Tag = "tag_Classificacao"
        Me.lbl_Classificacao.Text = "CLASSIFICAÇÃO"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.txt_Tipo)
        Me.Panel34.Controls.Add(Me.Label58)
        Me.Panel34.Controls.Add(Me.btn_Tipo)
        Me.Panel34.Controls.Add(Me.lbl_Tipo)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(3, 233)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(1222, 24)
        Me.Panel34.TabIndex = 354
        Me.Panel34.Tag = "tag_tipoConfiuracoes"
        '
        'txt_Tipo
        '
        Me.txt_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo.Location = New System.Drawing.Point(209, 1)
        Me.txt_Tipo.Name = "txt_Tipo"
        Me.txt_Tipo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo.TabIndex = 37
        Me.txt_Tipo.Tag = "tag_tipoConfiuracoes"
        Me.txt_Tipo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label58
        '
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(12, 5)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(191, 13)
        Me.Label58.TabIndex = 165
        Me.Label58.Tag = "tag_tipoConfiuracoes"
        Me.Label58.Text = "Tipo"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Tipo
        '
        Me.btn_Tipo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo.Location = New System.Drawing.Point(270, 0)
        Me.btn_Tipo.Name = "btn_Tipo"
        Me.btn_Tipo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo.TabIndex = 38
        Me.btn_Tipo.TabStop = False
        Me.btn_Tipo.Tag = "tag_tipoConfiuracoes"
        Me.btn_Tipo.Text = "..."
        Me.btn_Tipo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo.UseVisualStyleBackColor = True
        '
        'lbl_Tipo
        '
        Me.lbl_Tipo.AutoSize = True
        Me.lbl_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Tipo.Name = "lbl_Tipo"
        Me.lbl_Tipo.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Tipo.TabIndex = 166
        Me.lbl_Tipo.Tag = "tag_tipoConfiuracoes"
        Me.lbl_Tipo.Text = "TIPO"
        '
        'Panel136
        '
        Me.Panel136.Controls.Add(Me.txt_Moeda)
        Me.Panel136.Controls.Add(Me.Label60)
        Me.Panel136.Controls.Add(Me.btn_Moeda)
        Me.Panel136.Controls.Add(Me.lbl_Moeda)
        Me.Panel136.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel136.Location = New System.Drawing.Point(3, 209)
        Me.Panel136.Name = "Panel136"
        Me.Panel136.Size = New System.Drawing.Size(1222, 24)
        Me.Panel136.TabIndex = 313
        Me.Panel136.Tag = "tag_Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(209, 1)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 16
        Me.txt_Moeda.Tag = "tag_Moeda"
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label60
        '
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(12, 5)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(191, 13)
        Me.Label60.TabIndex = 181
        Me.Label60.Tag = "tag_Moeda"
        Me.Label60.Text = "Moeda"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(270, 0)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 17
        Me.btn_Moeda.TabStop = False
        Me.btn_Moeda.Tag = "tag_Moeda"
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 182
        Me.lbl_Moeda.Tag = "tag_Moeda"
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'Panel135
        '
        Me.Panel135.Controls.Add(Me.txt_Frete)
        Me.Panel135.Controls.Add(Me.Label46)
        Me.Panel135.Controls.Add(Me.btn_Frete)
        Me.Panel135.Controls.Add(Me.lbl_Frete)
        Me.Panel135.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel135.Location = New System.Drawing.Point(3, 185)
        Me.Panel135.Name = "Panel135"
        Me.Panel135.Size = New System.Drawing.Size(1222, 24)
        Me.Panel135.TabIndex = 312
        Me.Panel135.Tag = "tag_Frete"
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(209, 1)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 14
        Me.txt_Frete.Tag = "tag_Frete"
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(12, 5)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(191, 13)
        Me.Label46.TabIndex = 177
        Me.Label46.Tag = "tag_Frete"
        Me.Label46.Text = "Frete"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(270, 0)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 15
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Tag = "tag_Frete"
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 178
        Me.lbl_Frete.Tag = "tag_Frete"
        Me.lbl_Frete.Text = "FRETE"
        '
        'Panel134
        '
        Me.Panel134.Controls.Add(Me.txt_Tabela_Preco)
        Me.Panel134.Controls.Add(Me.Label48)
        Me.Panel134.Controls.Add(Me.btn_Tabela_Preco)
        Me.Panel134.Controls.Add(Me.lbl_Tabela_Preco)
        Me.Panel134.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel134.Location = New System.Drawing.Point(3, 161)
        Me.Panel134.Name = "Panel134"
        Me.Panel134.Size = New System.Drawing.Size(1222, 24)
        Me.Panel134.TabIndex = 311
        Me.Panel134.Tag = "tag_TabelaPreco"
        '
        'txt_Tabela_Preco
        '
        Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela_Preco.Location = New System.Drawing.Point(209, 1)
        Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tabela_Preco.TabIndex = 12
        Me.txt_Tabela_Preco.Tag = "tag_TabelaPreco"
        Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label48
        '
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(12, 5)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(191, 13)
        Me.Label48.TabIndex = 120
        Me.Label48.Tag = "tag_TabelaPreco"
        Me.Label48.Text = "Tabela Preço"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Tabela_Preco
        '
        Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tabela_Preco.Location = New System.Drawing.Point(270, 0)
        Me.btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        Me.btn_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tabela_Preco.TabIndex = 13
        Me.btn_Tabela_Preco.TabStop = False
        Me.btn_Tabela_Preco.Tag = "tag_TabelaPreco"
        Me.btn_Tabela_Preco.Text = "..."
        Me.btn_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tabela_Preco.UseVisualStyleBackColor = True
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.AutoSize = True
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Tabela_Preco.TabIndex = 121
        Me.lbl_Tabela_Preco.Tag = "tag_TabelaPreco"
        Me.lbl_Tabela_Preco.Text = "TABELA PRECO"
        '
        'Panel133
        '
        Me.Panel133.Controls.Add(Me.txt_Forma_Pagamento)
        Me.Panel133.Controls.Add(Me.Label40)
        Me.Panel133.Controls.Add(Me.btn_Forma_Pagamento)
        Me.Panel133.Controls.Add(Me.lbl_Forma_Pagamento)
        Me.Panel133.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel133.Location = New System.Drawing.Point(3, 137)
        Me.Panel133.Name = "Panel133"
        Me.Panel133.Size = New System.Drawing.Size(1222, 24)
        Me.Panel133.TabIndex = 310
        Me.Panel133.Tag = "tag_FormaPagamento"
        '
        'txt_Forma_Pagamento
        '
        Me.txt_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Forma_Pagamento.Location = New System.Drawing.Point(209, 2)
        Me.txt_Forma_Pagamento.Name = "txt_Forma_Pagamento"
        Me.txt_Forma_Pagamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Forma_Pagamento.TabIndex = 10
        Me.txt_Forma_Pagamento.Tag = "tag_FormaPagamento"
        Me.txt_Forma_Pagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(12, 6)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(191, 13)
        Me.Label40.TabIndex = 114
        Me.Label40.Tag = "tag_FormaPagamento"
        Me.Label40.Text = "Forma Pagamento"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Forma_Pagamento
        '
        Me.btn_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Forma_Pagamento.Location = New System.Drawing.Point(270, 1)
        Me.btn_Forma_Pagamento.Name = "btn_Forma_Pagamento"
        Me.btn_Forma_Pagamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Forma_Pagamento.TabIndex = 11
        Me.btn_Forma_Pagamento.TabStop = False
        Me.btn_Forma_Pagamento.Tag = "tag_FormaPagamento"
        Me.btn_Forma_Pagamento.Text = "..."
        Me.btn_Forma_Pagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Forma_Pagamento.UseVisualStyleBackColor = True
        '
        'lbl_Forma_Pagamento
        '
        Me.lbl_Forma_Pagamento.AutoSize = True
        Me.lbl_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Forma_Pagamento.Location = New System.Drawing.Point(299, 6)
        Me.lbl_Forma_Pagamento.Name = "lbl_Forma_Pagamento"
        Me.lbl_Forma_Pagamento.Size = New System.Drawing.Size(136, 13)
        Me.lbl_Forma_Pagamento.TabIndex = 115
        Me.lbl_Forma_Pagamento.Tag = "tag_FormaPagamento"
        Me.lbl_Forma_Pagamento.Text = "FORMA DE PAGAMENTO"
        '
        'Panel132
        '
        Me.Panel132.Controls.Add(Me.txt_Carteira)
        Me.Panel132.Controls.Add(Me.Label42)
        Me.Panel132.Controls.Add(Me.btn_Carteira)
        Me.Panel132.Controls.Add(Me.lbl_Carteira)
        Me.Panel132.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel132.Location = New System.Drawing.Point(3, 113)
        Me.Panel132.Name = "Panel132"
        Me.Panel132.Size = New System.Drawing.Size(1222, 24)
        Me.Panel132.TabIndex = 309
        Me.Panel132.Tag = "tag_Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(209, 1)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 8
        Me.txt_Carteira.Tag = "tag_Carteira"
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(12, 5)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(191, 13)
        Me.Label42.TabIndex = 112
        Me.Label42.Tag = "tag_Carteira"
        Me.Label42.Text = "Carteira"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(270, 0)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 9
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Tag = "tag_Carteira"
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 113
        Me.lbl_Carteira.Tag = "tag_Carteira"
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'Panel131
        '
        Me.Panel131.Controls.Add(Me.txt_Transportador_Redespacho)
        Me.Panel131.Controls.Add(Me.Label158)
        Me.Panel131.Controls.Add(Me.btn_Transportador_Redespacho)
        Me.Panel131.Controls.Add(Me.lbl_Transportador_Redespacho)
        Me.Panel131.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel131.Location = New System.Drawing.Point(3, 89)
        Me.Panel131.Name = "Panel131"
        Me.Panel131.Size = New System.Drawing.Size(1222, 24)
        Me.Panel131.TabIndex = 308
        Me.Panel131.Tag = "tag_TransportadorRedespacho"
        '
        'txt_Transportador_Redespacho
        '
        Me.txt_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador_Redespacho.Location = New System.Drawing.Point(209, 1)
        Me.txt_Transportador_Redespacho.Name = "txt_Transportador_Redespacho"
        Me.txt_Transportador_Redespacho.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador_Redespacho.TabIndex = 6
        Me.txt_Transportador_Redespacho.Tag = "tag_TransportadorRedespacho"
        Me.txt_Transportador_Redespacho.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label158
        '
        Me.Label158.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label158.Location = New System.Drawing.Point(12, 5)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(191, 13)
        Me.Label158.TabIndex = 282
        Me.Label158.Tag = "tag_TransportadorRedespacho"
        Me.Label158.Text = "Transportador Redespacho"
        Me.Label158.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Transportador_Redespacho
        '
        Me.btn_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador_Redespacho.Location = New System.Drawing.Point(270, 0)
        Me.btn_Transportador_Redespacho.Name = "btn_Transportador_Redespacho"
        Me.btn_Transportador_Redespacho.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador_Redespacho.TabIndex = 7
        Me.btn_Transportador_Redespacho.TabStop = False
        Me.btn_Transportador_Redespacho.Tag = "tag_TransportadorRedespacho"
        Me.btn_Transportador_Redespacho.Text = "..."
        Me.btn_Transportador_Redespacho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador_Redespacho.UseVisualStyleBackColor = True
        '
        'lbl_Transportador_Redespacho
        '
        Me.lbl_Transportador_Redespacho.AutoSize = True
        Me.lbl_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador_Redespacho.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Transportador_Redespacho.Name = "lbl_Transportador_Redespacho"
        Me.lbl_Transportador_Redespacho.Size = New System.Drawing.Size(182, 13)
        Me.lbl_Transportador_Redespacho.TabIndex = 283
        Me.lbl_Transportador_Redespacho.Tag = "tag_TransportadorRedespacho"
        Me.lbl_Transportador_Redespacho.Text = "TRANSPORTADOR REDESPACHO"
        '
        'Panel130
        '
        Me.Panel130.Controls.Add(Me.txt_Transportador)
        Me.Panel130.Controls.Add(Me.Label41)
        Me.Panel130.Controls.Add(Me.btn_Transportador)
        Me.Panel130.Controls.Add(Me.lbl_Transportador)
        Me.Panel130.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel130.Location = New System.Drawing.Point(3, 65)
        Me.Panel130.Name = "Panel130"
        Me.Panel130.Size = New System.Drawing.Size(1222, 24)
        Me.Panel130.TabIndex = 307
        Me.Panel130.Tag = "tag_Transportador"
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(209, 2)
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 4
        Me.txt_Transportador.Tag = "tag_Transportador"
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(12, 6)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(191, 13)
        Me.Label41.TabIndex = 126
        Me.Label41.Tag = "tag_Transportador"
        Me.Label41.Text = "Transportador"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(270, 1)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 5
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Tag = "tag_Transportador"
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'lbl_Transportador
        '
        Me.lbl_Transportador.AutoSize = True
        Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador.Location = New System.Drawing.Point(299, 6)
        Me.lbl_Transportador.Name = "lbl_Transportador"
        Me.lbl_Transportador.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Transportador.TabIndex = 127
        Me.lbl_Transportador.Tag = "tag_Transportador"
        Me.lbl_Transportador.Text = "TRANSPORTADOR"
        '
        'Panel129
        '
        Me.Panel129.Controls.Add(Me.txt_Vendedor_Indicador_Venda)
        Me.Panel129.Controls.Add(Me.Label139)
        Me.Panel129.Controls.Add(Me.btn_Indicador_Venda)
        Me.Panel129.Controls.Add(Me.lbl_Vendedor_Indicador_Venda)
        Me.Panel129.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel129.Location = New System.Drawing.Point(3, 41)
        Me.Panel129.Name = "Panel129"
        Me.Panel129.Size = New System.Drawing.Size(1222, 24)
        Me.Panel129.TabIndex = 306
        Me.Panel129.Tag = "tag_VendedorIndicador"
        '
        'txt_Vendedor_Indicador_Venda
        '
        Me.txt_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(209, 2)
        Me.txt_Vendedor_Indicador_Venda.Name = "txt_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor_Indicador_Venda.TabIndex = 2
        Me.txt_Vendedor_Indicador_Venda.Tag = "tag_VendedorIndicador"
        Me.txt_Vendedor_Indicador_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label139
        '
        Me.Label139.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label139.Location = New System.Drawing.Point(12, 6)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(191, 13)
        Me.Label139.TabIndex = 272
        Me.Label139.Tag = "tag_VendedorIndicador"
        Me.Label139.Text = "Vendedor Indicador"
        Me.Label139.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Indicador_Venda
        '
        Me.btn_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Indicador_Venda.Location = New System.Drawing.Point(270, 1)
        Me.btn_Indicador_Venda.Name = "btn_Indicador_Venda"
        Me.btn_Indicador_Venda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Indicador_Venda.TabIndex = 3
        Me.btn_Indicador_Venda.Tag = "tag_VendedorIndicador"
        Me.btn_Indicador_Venda.Text = "..."
        Me.btn_Indicador_Venda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Indicador_Venda.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor_Indicador_Venda
        '
        Me.lbl_Vendedor_Indicador_Venda.AutoSize = True
        Me.lbl_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(299, 6)
        Me.lbl_Vendedor_Indicador_Venda.Name = "lbl_Vendedor_Indicador_Venda"
        Me.lbl_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(171, 13)
        Me.lbl_Vendedor_Indicador_Venda.TabIndex = 273
        Me.lbl_Vendedor_Indicador_Venda.Tag = "tag_VendedorIndicador"
        Me.lbl_Vendedor_Indicador_Venda.Text = "VENDEDOR INDICADOR VENDA"
        '
        'Panel58
        '
        Me.Panel58.Controls.Add(Me.txt_Vendedor)
        Me.Panel58.Controls.Add(Me.Label44)
        Me.Panel58.Controls.Add(Me.btn_Vendedor)
        Me.Panel58.Controls.Add(Me.lbl_Vendedor)
        Me.Panel58.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel58.Location = New System.Drawing.Point(3, 17)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(1222, 24)
        Me.Panel58.TabIndex = 305
        Me.Panel58.Tag = "tag_Vendedor"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(209, 2)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 1
        Me.txt_Vendedor.Tag = "tag_Vendedor"
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(12, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(191, 13)
        Me.Label44.TabIndex = 110
        Me.Label44.Tag = "tag_Vendedor"
        Me.Label44.Text = "Vendedor"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(270, 1)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 1
        Me.btn_Vendedor.TabStop = False
        Me.btn_Vendedor.Tag = "tag_Vendedor"
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(299, 6)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 111
        Me.lbl_Vendedor.Tag = "tag_Vendedor"
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'grb6Conjuge
        '
        Me.grb6Conjuge.Controls.Add(Me.Panel128)
        Me.grb6Conjuge.Controls.Add(Me.Panel127)
        Me.grb6Conjuge.Controls.Add(Me.Panel126)
        Me.grb6Conjuge.Controls.Add(Me.Panel125)
        Me.grb6Conjuge.Controls.Add(Me.Panel124)
        Me.grb6Conjuge.Controls.Add(Me.Panel123)
        Me.grb6Conjuge.Controls.Add(Me.Panel122)
        Me.grb6Conjuge.Controls.Add(Me.Panel121)
        Me.grb6Conjuge.Controls.Add(Me.Panel120)
        Me.grb6Conjuge.Controls.Add(Me.Panel119)
        Me.grb6Conjuge.Controls.Add(Me.Panel118)
        Me.grb6Conjuge.Controls.Add(Me.Panel117)
        Me.grb6Conjuge.Controls.Add(Me.Panel116)
        Me.grb6Conjuge.Controls.Add(Me.Panel115)
        Me.grb6Conjuge.Controls.Add(Me.Panel114)
        Me.grb6Conjuge.Controls.Add(Me.Panel113)
        Me.grb6Conjuge.Dock = System.Windows.Forms.DockStyle.Top
        Me.grb6Conjuge.Location = New System.Drawing.Point(0, 2359)
        Me.grb6Conjuge.Name = "grb6Conjuge"
        Me.grb6Conjuge.Size = New System.Drawing.Size(1228, 408)
        Me.grb6Conjuge.TabIndex = 350
        Me.grb6Conjuge.TabStop = False
        Me.grb6Conjuge.Tag = "tag_Conjuge"
        Me.grb6Conjuge.Text = " Cônjuge "
        '
        'Panel128
        '
        Me.Panel128.Controls.Add(Me.txt_CPF_Conjuge)
        Me.Panel128.Controls.Add(Me.Label101)
        Me.Panel128.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel128.Location = New System.Drawing.Point(3, 377)
        Me.Panel128.Name = "Panel128"
        Me.Panel128.Size = New System.Drawing.Size(1222, 24)
        Me.Panel128.TabIndex = 304
        Me.Panel128.Tag = "tag_CPFConjuge"
        '
        'txt_CPF_Conjuge
        '
        Me.txt_CPF_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CPF_Conjuge.Location = New System.Drawing.Point(209, 1)
        Me.txt_CPF_Conjuge.MaxLength = 14
        Me.txt_CPF_Conjuge.Name = "txt_CPF_Conjuge"
        Me.txt_CPF_Conjuge.Size = New System.Drawing.Size(116, 21)
        Me.txt_CPF_Conjuge.TabIndex = 16
        Me.txt_CPF_Conjuge.Tag = "tag_CPFConjuge"
        '
        'Label101
        '
        Me.Label101.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(12, 5)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(191, 13)
        Me.Label101.TabIndex = 220
        Me.Label101.Tag = "tag_CPFConjuge"
        Me.Label101.Text = "CPF"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel127
        '
        Me.Panel127.Controls.Add(Me.txt_RG_Conjuge)
        Me.Panel127.Controls.Add(Me.Label100)
        Me.Panel127.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel127.Location = New System.Drawing.Point(3, 353)
        Me.Panel127.Name = "Panel127"
        Me.Panel127.Size = New System.Drawing.Size(1222, 24)
        Me.Panel127.TabIndex = 303
        Me.Panel127.Tag = "tag_RGConjuge"
        '
        'txt_RG_Conjuge
        '
        Me.txt_RG_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RG_Conjuge.Location = New System.Drawing.Point(209, 2)
        Me.txt_RG_Conjuge.MaxLength = 20
        Me.txt_RG_Conjuge.Name = "txt_RG_Conjuge"
        Me.txt_RG_Conjuge.Size = New System.Drawing.Size(83, 21)
        Me.txt_RG_Conjuge.TabIndex = 15
        Me.txt_RG_Conjuge.Tag = "tag_RGConjuge"
        '
        'Label100
        '
        Me.Label100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.Location = New System.Drawing.Point(12, 6)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(191, 13)
        Me.Label100.TabIndex = 218
        Me.Label100.Tag = "tag_RGConjuge"
        Me.Label100.Text = "RG"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel126
        '
        Me.Panel126.Controls.Add(Me.txt_VlSalario_Conjuge)
        Me.Panel126.Controls.Add(Me.Label99)
        Me.Panel126.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel126.Location = New System.Drawing.Point(3, 329)
        Me.Panel126.Name = "Panel126"
        Me.Panel126.Size = New System.Drawing.Size(1222, 24)
        Me.Panel126.TabIndex = 302
        Me.Panel126.Tag = "tag_SalarioConjuge"
        '
        'txt_VlSalario_Conjuge
        '
        Me.txt_VlSalario_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlSalario_Conjuge.Location = New System.Drawing.Point(209, 2)
        Me.txt_VlSalario_Conjuge.MaxLength = 9
        Me.txt_VlSalario_Conjuge.Name = "txt_VlSalario_Conjuge"
        Me.txt_VlSalario_Conjuge.Size = New System.Drawing.Size(83, 21)
        Me.txt_VlSalario_Conjuge.TabIndex = 14
        Me.txt_VlSalario_Conjuge.Tag = "tag_SalarioConjuge"
        Me.txt_VlSalario_Conjuge.Text = "0,00"
        Me.txt_VlSalario_Conjuge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label99
        '
        Me.Label99.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.Location = New System.Drawing.Point(12, 6)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(191, 13)
        Me.Label99.TabIndex = 216
        Me.Label99.Tag = "tag_SalarioConjuge"
        Me.Label99.Text = "Salário"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel125
        '
        Me.Panel125.Controls.Add(Me.txt_Email_Conjuge)
        Me.Panel125.Controls.Add(Me.Label98)
        Me.Panel125.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel125.Location = New System.Drawing.Point(3, 305)
        Me.Panel125.Name = "Panel125"
        Me.Panel125.Size = New System.Drawing.Size(1222, 24)
        Me.Panel125.TabIndex = 301
        Me.Panel125.Tag = "tag_EmailConjuge"
        '
        'txt_Email_Conjuge
        '
        Me.txt_Email_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Email_Conjuge.Location = New System.Drawing.Point(209, 2)
        Me.txt_Email_Conjuge.MaxLength = 150
        Me.txt_Email_Conjuge.Name = "txt_Email_Conjuge"
        Me.txt_Email_Conjuge.Size = New System.Drawing.Size(335, 21)
        Me.txt_Email_Conjuge.TabIndex = 13
        Me.txt_Email_Conjuge.Tag = "tag_EmailConjuge"
        '
        'Label98
        '
        Me.Label98.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.Location = New System.Drawing.Point(12, 6)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(191, 13)
        Me.Label98.TabIndex = 214
        Me.Label98.Tag = "tag_EmailConjuge"
        Me.Label98.Text = "Email"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel124
        '
        Me.Panel124.Controls.Add(Me.txt_Telefone_Trabalho_Conjuge)
        Me.Panel124.Controls.Add(Me.Label96)
        Me.Panel124.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel124.Location = New System.Drawing.Point(3, 281)
        Me.Panel124.Name = "Panel124"
        Me.Panel124.Size = New System.Drawing.Size(1222, 24)
        Me.Panel124.TabIndex = 300
        Me.Panel124.Tag = "tag_TelefoneTrabalhoConjuge"
        '
        'txt_Telefone_Trabalho_Conjuge
        '
        Me.txt_Telefone_Trabalho_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Telefone_Trabalho_Conjuge.Location = New System.Drawing.Point(209, 2)
        Me.txt_Telefone_Trabalho_Conjuge.MaxLength = 11
        Me.txt_Telefone_Trabalho_Conjuge.Name = "txt_Telefone_Trabalho_Conjuge"
        Me.txt_Telefone_Trabalho_Conjuge.Size = New System.Drawing.Size(83, 21)
        Me.txt_Telefone_Trabalho_Conjuge.TabIndex = 12
        Me.txt_Telefone_Trabalho_Conjuge.Tag = "tag_TelefoneTrabalhoConjuge"
        '
        'Label96
        '
        Me.Label96.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.Location = New System.Drawing.Point(12, 6)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(191, 13)
        Me.Label96.TabIndex = 212
        Me.Label96.Tag = "tag_TelefoneTrabalhoConjuge"
        Me.Label96.Text = "Telefone Trabalho"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel123
        '
        Me.Panel123.Controls.Add(Me.txt_NrDDD_Trabalho_Conjuge)
        Me.Panel123.Controls.Add(Me.Label97)
        Me.Panel123.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel123.Location = New System.Drawing.Point(3, 257)
        Me.Panel123.Name = "Panel123"
        Me.Panel123.Size = New System.Drawing.Size(1222, 24)
        Me.Panel123.TabIndex = 299
        Me.Panel123.Tag = "tag_DDDTrabalhoConjuge"
        '
        'txt_NrDDD_Trabalho_Conjuge
        '
        Me.txt_NrDDD_Trabalho_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDDD_Trabalho_Conjuge.Location = New System.Drawing.Point(209, 1)
        Me.txt_NrDDD_Trabalho_Conjuge.MaxLength = 2
        Me.txt_NrDDD_Trabalho_Conjuge.Name = "txt_NrDDD_Trabalho_Conjuge"
        Me.txt_NrDDD_Trabalho_Conjuge.Size = New System.Drawing.Size(42, 21)
    End Sub

End Class
