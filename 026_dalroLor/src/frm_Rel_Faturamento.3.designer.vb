Partial Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.lab_Tipo_Embalagem.AutoSize = True
        Me.lab_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo_Embalagem.Location = New System.Drawing.Point(161, 7)
        Me.lab_Tipo_Embalagem.Name = "lab_Tipo_Embalagem"
        Me.lab_Tipo_Embalagem.Size = New System.Drawing.Size(99, 13)
        Me.lab_Tipo_Embalagem.TabIndex = 310
        Me.lab_Tipo_Embalagem.Tag = ""
        Me.lab_Tipo_Embalagem.Text = "Tipo de Embalagem"
        '
        'lbl_Tipo_Embalagem
        '
        Me.lbl_Tipo_Embalagem.AutoSize = True
        Me.lbl_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Embalagem.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tipo_Embalagem.Name = "lbl_Tipo_Embalagem"
        Me.lbl_Tipo_Embalagem.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Tipo_Embalagem.TabIndex = 309
        Me.lbl_Tipo_Embalagem.Tag = ""
        Me.lbl_Tipo_Embalagem.Text = "TIPO EMBALAGEM"
        '
        'btn_Tipo_Embalagem
        '
        Me.btn_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Embalagem.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo_Embalagem.Name = "btn_Tipo_Embalagem"
        Me.btn_Tipo_Embalagem.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Embalagem.TabIndex = 53
        Me.btn_Tipo_Embalagem.TabStop = False
        Me.btn_Tipo_Embalagem.Tag = ""
        Me.btn_Tipo_Embalagem.Text = "..."
        Me.btn_Tipo_Embalagem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Embalagem.UseVisualStyleBackColor = True
        '
        'pnl_Frete
        '
        Me.pnl_Frete.Controls.Add(Me.txt_Frete)
        Me.pnl_Frete.Controls.Add(Me.lab_Frete)
        Me.pnl_Frete.Controls.Add(Me.btn_Frete)
        Me.pnl_Frete.Controls.Add(Me.lbl_Frete)
        Me.pnl_Frete.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Frete.Location = New System.Drawing.Point(0, 918)
        Me.pnl_Frete.Name = "pnl_Frete"
        Me.pnl_Frete.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Frete.TabIndex = 60
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(272, 3)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 54
        Me.txt_Frete.Tag = ""
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Frete
        '
        Me.lab_Frete.AutoSize = True
        Me.lab_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Frete.Location = New System.Drawing.Point(227, 7)
        Me.lab_Frete.Name = "lab_Frete"
        Me.lab_Frete.Size = New System.Drawing.Size(33, 13)
        Me.lab_Frete.TabIndex = 317
        Me.lab_Frete.Tag = ""
        Me.lab_Frete.Text = "Frete"
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(332, 2)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 55
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Tag = ""
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 318
        Me.lbl_Frete.Text = "FRETE"
        '
        'pnl_Classificacao
        '
        Me.pnl_Classificacao.Controls.Add(Me.txt_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.lab_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.btn_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.lbl_Classificacao)
        Me.pnl_Classificacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Classificacao.Location = New System.Drawing.Point(0, 942)
        Me.pnl_Classificacao.Name = "pnl_Classificacao"
        Me.pnl_Classificacao.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Classificacao.TabIndex = 62
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao.TabIndex = 56
        Me.txt_Classificacao.Tag = "tag_Classificacao"
        Me.txt_Classificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Classificacao
        '
        Me.lab_Classificacao.AutoSize = True
        Me.lab_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Classificacao.Location = New System.Drawing.Point(147, 7)
        Me.lab_Classificacao.Name = "lab_Classificacao"
        Me.lab_Classificacao.Size = New System.Drawing.Size(113, 13)
        Me.lab_Classificacao.TabIndex = 327
        Me.lab_Classificacao.Tag = "tag_Classificacao"
        Me.lab_Classificacao.Text = "Classificação Entidade"
        '
        'btn_Classificacao
        '
        Me.btn_Classificacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Classificacao.Name = "btn_Classificacao"
        Me.btn_Classificacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao.TabIndex = 57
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
        Me.lbl_Classificacao.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Classificacao.Name = "lbl_Classificacao"
        Me.lbl_Classificacao.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Classificacao.TabIndex = 328
        Me.lbl_Classificacao.Text = "CLASSIFICAÇÃO"
        '
        'pnl_Vendedor_Indicador_Venda
        '
        Me.pnl_Vendedor_Indicador_Venda.Controls.Add(Me.txt_Vendedor_Indicador_Venda)
        Me.pnl_Vendedor_Indicador_Venda.Controls.Add(Me.lab_Vendedor_Indicador_Venda)
        Me.pnl_Vendedor_Indicador_Venda.Controls.Add(Me.btn_Vendedor_Indicador_Venda)
        Me.pnl_Vendedor_Indicador_Venda.Controls.Add(Me.lbl_Vendedor_Indicador_Venda)
        Me.pnl_Vendedor_Indicador_Venda.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(0, 966)
        Me.pnl_Vendedor_Indicador_Venda.Name = "pnl_Vendedor_Indicador_Venda"
        Me.pnl_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Vendedor_Indicador_Venda.TabIndex = 64
        '
        'txt_Vendedor_Indicador_Venda
        '
        Me.txt_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(272, 3)
        Me.txt_Vendedor_Indicador_Venda.Name = "txt_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor_Indicador_Venda.TabIndex = 58
        Me.txt_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Vendedor_Indicador_Venda
        '
        Me.lab_Vendedor_Indicador_Venda.AutoSize = True
        Me.lab_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(175, 7)
        Me.lab_Vendedor_Indicador_Venda.Name = "lab_Vendedor_Indicador_Venda"
        Me.lab_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(85, 13)
        Me.lab_Vendedor_Indicador_Venda.TabIndex = 351
        Me.lab_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.lab_Vendedor_Indicador_Venda.Text = "Indicador Venda"
        '
        'btn_Vendedor_Indicador_Venda
        '
        Me.btn_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(332, 2)
        Me.btn_Vendedor_Indicador_Venda.Name = "btn_Vendedor_Indicador_Venda"
        Me.btn_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor_Indicador_Venda.TabIndex = 59
        Me.btn_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.btn_Vendedor_Indicador_Venda.Text = "..."
        Me.btn_Vendedor_Indicador_Venda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor_Indicador_Venda.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor_Indicador_Venda
        '
        Me.lbl_Vendedor_Indicador_Venda.AutoSize = True
        Me.lbl_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Vendedor_Indicador_Venda.Name = "lbl_Vendedor_Indicador_Venda"
        Me.lbl_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(171, 13)
        Me.lbl_Vendedor_Indicador_Venda.TabIndex = 352
        Me.lbl_Vendedor_Indicador_Venda.Text = "VENDEDOR INDICADOR VENDA"
        '
        'pnl_NrOrdemCarregamento
        '
        Me.pnl_NrOrdemCarregamento.Controls.Add(Me.txt_NrOrdemCarregamento)
        Me.pnl_NrOrdemCarregamento.Controls.Add(Me.lab_NrOrdemCarregamento)
        Me.pnl_NrOrdemCarregamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NrOrdemCarregamento.Location = New System.Drawing.Point(0, 990)
        Me.pnl_NrOrdemCarregamento.Name = "pnl_NrOrdemCarregamento"
        Me.pnl_NrOrdemCarregamento.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_NrOrdemCarregamento.TabIndex = 66
        '
        'txt_NrOrdemCarregamento
        '
        Me.txt_NrOrdemCarregamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrOrdemCarregamento.Location = New System.Drawing.Point(272, 3)
        Me.txt_NrOrdemCarregamento.MaxLength = 100
        Me.txt_NrOrdemCarregamento.Name = "txt_NrOrdemCarregamento"
        Me.txt_NrOrdemCarregamento.Size = New System.Drawing.Size(353, 21)
        Me.txt_NrOrdemCarregamento.TabIndex = 60
        Me.txt_NrOrdemCarregamento.Tag = "tag_nrordem_carregamento"
        '
        'lab_NrOrdemCarregamento
        '
        Me.lab_NrOrdemCarregamento.AutoSize = True
        Me.lab_NrOrdemCarregamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrOrdemCarregamento.Location = New System.Drawing.Point(131, 6)
        Me.lab_NrOrdemCarregamento.Name = "lab_NrOrdemCarregamento"
        Me.lab_NrOrdemCarregamento.Size = New System.Drawing.Size(129, 13)
        Me.lab_NrOrdemCarregamento.TabIndex = 294
        Me.lab_NrOrdemCarregamento.Tag = "tag_nrordem_carregamento"
        Me.lab_NrOrdemCarregamento.Text = "Nr. Ordem Carregamento"
        '
        'pnl_CFOP
        '
        Me.pnl_CFOP.Controls.Add(Me.txt_CFOP)
        Me.pnl_CFOP.Controls.Add(Me.lab_CFOP)
        Me.pnl_CFOP.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_CFOP.Location = New System.Drawing.Point(0, 1014)
        Me.pnl_CFOP.Name = "pnl_CFOP"
        Me.pnl_CFOP.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_CFOP.TabIndex = 68
        '
        'txt_CFOP
        '
        Me.txt_CFOP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CFOP.Location = New System.Drawing.Point(272, 3)
        Me.txt_CFOP.Name = "txt_CFOP"
        Me.txt_CFOP.Size = New System.Drawing.Size(60, 21)
        Me.txt_CFOP.TabIndex = 61
        Me.txt_CFOP.Tag = "tag_cfop"
        '
        'lab_CFOP
        '
        Me.lab_CFOP.AutoSize = True
        Me.lab_CFOP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CFOP.Location = New System.Drawing.Point(226, 6)
        Me.lab_CFOP.Name = "lab_CFOP"
        Me.lab_CFOP.Size = New System.Drawing.Size(34, 13)
        Me.lab_CFOP.TabIndex = 306
        Me.lab_CFOP.Tag = "tag_cfop"
        Me.lab_CFOP.Text = "CFOP"
        '
        'pnl_NrDocumento
        '
        Me.pnl_NrDocumento.Controls.Add(Me.txt_NrDocumento)
        Me.pnl_NrDocumento.Controls.Add(Me.lab_NrDocumento)
        Me.pnl_NrDocumento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NrDocumento.Location = New System.Drawing.Point(0, 1038)
        Me.pnl_NrDocumento.Name = "pnl_NrDocumento"
        Me.pnl_NrDocumento.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_NrDocumento.TabIndex = 70
        '
        'txt_NrDocumento
        '
        Me.txt_NrDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento.Location = New System.Drawing.Point(272, 3)
        Me.txt_NrDocumento.Name = "txt_NrDocumento"
        Me.txt_NrDocumento.Size = New System.Drawing.Size(121, 21)
        Me.txt_NrDocumento.TabIndex = 62
        Me.txt_NrDocumento.Tag = "tag_Documento"
        '
        'lab_NrDocumento
        '
        Me.lab_NrDocumento.AutoSize = True
        Me.lab_NrDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrDocumento.Location = New System.Drawing.Point(144, 6)
        Me.lab_NrDocumento.Name = "lab_NrDocumento"
        Me.lab_NrDocumento.Size = New System.Drawing.Size(116, 13)
        Me.lab_NrDocumento.TabIndex = 322
        Me.lab_NrDocumento.Tag = "tag_Documento"
        Me.lab_NrDocumento.Text = "Número do Documento"
        '
        'pnl_NrMelhor_Dia
        '
        Me.pnl_NrMelhor_Dia.Controls.Add(Me.txt_NrMelhor_Dia)
        Me.pnl_NrMelhor_Dia.Controls.Add(Me.lab_NrMelhor_Dia)
        Me.pnl_NrMelhor_Dia.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NrMelhor_Dia.Location = New System.Drawing.Point(0, 1062)
        Me.pnl_NrMelhor_Dia.Name = "pnl_NrMelhor_Dia"
        Me.pnl_NrMelhor_Dia.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_NrMelhor_Dia.TabIndex = 72
        '
        'txt_NrMelhor_Dia
        '
        Me.txt_NrMelhor_Dia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMelhor_Dia.Location = New System.Drawing.Point(272, 3)
        Me.txt_NrMelhor_Dia.Name = "txt_NrMelhor_Dia"
        Me.txt_NrMelhor_Dia.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrMelhor_Dia.TabIndex = 63
        Me.txt_NrMelhor_Dia.Tag = "tag_NrMelhor_Dia"
        Me.txt_NrMelhor_Dia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_NrMelhor_Dia
        '
        Me.lab_NrMelhor_Dia.AutoSize = True
        Me.lab_NrMelhor_Dia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrMelhor_Dia.Location = New System.Drawing.Point(131, 6)
        Me.lab_NrMelhor_Dia.Name = "lab_NrMelhor_Dia"
        Me.lab_NrMelhor_Dia.Size = New System.Drawing.Size(129, 13)
        Me.lab_NrMelhor_Dia.TabIndex = 336
        Me.lab_NrMelhor_Dia.Tag = "tag_NrMelhor_Dia"
        Me.lab_NrMelhor_Dia.Text = "Melhor dia de Vencimento"
        '
        'pnl_Exibir_Cupom_Fiscal
        '
        Me.pnl_Exibir_Cupom_Fiscal.Controls.Add(Me.cmb_Exibir_Cupom_Fiscal)
        Me.pnl_Exibir_Cupom_Fiscal.Controls.Add(Me.lab_Exibir_Cupom_Fiscal)
        Me.pnl_Exibir_Cupom_Fiscal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Cupom_Fiscal.Location = New System.Drawing.Point(0, 1086)
        Me.pnl_Exibir_Cupom_Fiscal.Name = "pnl_Exibir_Cupom_Fiscal"
        Me.pnl_Exibir_Cupom_Fiscal.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Exibir_Cupom_Fiscal.TabIndex = 74
        '
        'cmb_Exibir_Cupom_Fiscal
        '
        Me.cmb_Exibir_Cupom_Fiscal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Cupom_Fiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir_Cupom_Fiscal.FormattingEnabled = True
        Me.cmb_Exibir_Cupom_Fiscal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Cupom_Fiscal.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Cupom_Fiscal.Name = "cmb_Exibir_Cupom_Fiscal"
        Me.cmb_Exibir_Cupom_Fiscal.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Cupom_Fiscal.TabIndex = 64
        '
        'lab_Exibir_Cupom_Fiscal
        '
        Me.lab_Exibir_Cupom_Fiscal.AutoSize = True
        Me.lab_Exibir_Cupom_Fiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Cupom_Fiscal.Location = New System.Drawing.Point(162, 6)
        Me.lab_Exibir_Cupom_Fiscal.Name = "lab_Exibir_Cupom_Fiscal"
        Me.lab_Exibir_Cupom_Fiscal.Size = New System.Drawing.Size(98, 13)
        Me.lab_Exibir_Cupom_Fiscal.TabIndex = 288
        Me.lab_Exibir_Cupom_Fiscal.Text = "Exibir Cupom Fiscal"
        '
        'pnl_Somente_Conferidos
        '
        Me.pnl_Somente_Conferidos.Controls.Add(Me.cmb_Somente_Conferidos)
        Me.pnl_Somente_Conferidos.Controls.Add(Me.lab_Somente_Conferidos)
        Me.pnl_Somente_Conferidos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Somente_Conferidos.Location = New System.Drawing.Point(0, 1110)
        Me.pnl_Somente_Conferidos.Name = "pnl_Somente_Conferidos"
        Me.pnl_Somente_Conferidos.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Somente_Conferidos.TabIndex = 76
        '
        'cmb_Somente_Conferidos
        '
        Me.cmb_Somente_Conferidos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Somente_Conferidos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Somente_Conferidos.FormattingEnabled = True
        Me.cmb_Somente_Conferidos.Items.AddRange(New Object() {"Todos", "Somente Conferidos", "Somente não Conferidos"})
        Me.cmb_Somente_Conferidos.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Somente_Conferidos.Name = "cmb_Somente_Conferidos"
        Me.cmb_Somente_Conferidos.Size = New System.Drawing.Size(224, 21)
        Me.cmb_Somente_Conferidos.TabIndex = 65
        '
        'lab_Somente_Conferidos
        '
        Me.lab_Somente_Conferidos.AutoSize = True
        Me.lab_Somente_Conferidos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Somente_Conferidos.Location = New System.Drawing.Point(78, 5)
        Me.lab_Somente_Conferidos.Name = "lab_Somente_Conferidos"
        Me.lab_Somente_Conferidos.Size = New System.Drawing.Size(182, 13)
        Me.lab_Somente_Conferidos.TabIndex = 324
        Me.lab_Somente_Conferidos.Text = "Exibição de Lançamentos Conferidos"
        '
        'pnl_Detalhar_Itens_Servicos
        '
        Me.pnl_Detalhar_Itens_Servicos.Controls.Add(Me.cmb_Detalhar_Itens_Servicos)
        Me.pnl_Detalhar_Itens_Servicos.Controls.Add(Me.lab_Detalhar_Itens_Servicos)
        Me.pnl_Detalhar_Itens_Servicos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Detalhar_Itens_Servicos.Location = New System.Drawing.Point(0, 1134)
        Me.pnl_Detalhar_Itens_Servicos.Name = "pnl_Detalhar_Itens_Servicos"
        Me.pnl_Detalhar_Itens_Servicos.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Detalhar_Itens_Servicos.TabIndex = 78
        '
        'cmb_Detalhar_Itens_Servicos
        '
        Me.cmb_Detalhar_Itens_Servicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Itens_Servicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Detalhar_Itens_Servicos.FormattingEnabled = True
        Me.cmb_Detalhar_Itens_Servicos.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Detalhar_Itens_Servicos.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Detalhar_Itens_Servicos.Name = "cmb_Detalhar_Itens_Servicos"
        Me.cmb_Detalhar_Itens_Servicos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Itens_Servicos.TabIndex = 66
        '
        'lab_Detalhar_Itens_Servicos
        '
        Me.lab_Detalhar_Itens_Servicos.AutoSize = True
        Me.lab_Detalhar_Itens_Servicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Detalhar_Itens_Servicos.Location = New System.Drawing.Point(22, 5)
        Me.lab_Detalhar_Itens_Servicos.Name = "lab_Detalhar_Itens_Servicos"
        Me.lab_Detalhar_Itens_Servicos.Size = New System.Drawing.Size(238, 13)
        Me.lab_Detalhar_Itens_Servicos.TabIndex = 304
        Me.lab_Detalhar_Itens_Servicos.Text = "Ocultar O.S. Sem Produtos/Serviços Informados"
        '
        'pnl_OS_Agrupada
        '
        Me.pnl_OS_Agrupada.Controls.Add(Me.cmb_OS_Agrupada)
        Me.pnl_OS_Agrupada.Controls.Add(Me.lab_OS_Agrupada)
        Me.pnl_OS_Agrupada.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_OS_Agrupada.Location = New System.Drawing.Point(0, 1158)
        Me.pnl_OS_Agrupada.Name = "pnl_OS_Agrupada"
        Me.pnl_OS_Agrupada.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_OS_Agrupada.TabIndex = 80
        '
        'cmb_OS_Agrupada
        '
        Me.cmb_OS_Agrupada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_OS_Agrupada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_OS_Agrupada.FormattingEnabled = True
        Me.cmb_OS_Agrupada.Items.AddRange(New Object() {"OCULTAR O.S. AGRUPADA", "MOSTRAR SOMENTE O.S. AGRUPADA", "MOSTRAR TODAS O.S."})
        Me.cmb_OS_Agrupada.Location = New System.Drawing.Point(272, 3)
        Me.cmb_OS_Agrupada.Name = "cmb_OS_Agrupada"
        Me.cmb_OS_Agrupada.Size = New System.Drawing.Size(224, 21)
        Me.cmb_OS_Agrupada.TabIndex = 67
        '
        'lab_OS_Agrupada
        '
        Me.lab_OS_Agrupada.AutoSize = True
        Me.lab_OS_Agrupada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_OS_Agrupada.Location = New System.Drawing.Point(148, 5)
        Me.lab_OS_Agrupada.Name = "lab_OS_Agrupada"
        Me.lab_OS_Agrupada.Size = New System.Drawing.Size(112, 13)
        Me.lab_OS_Agrupada.TabIndex = 320
        Me.lab_OS_Agrupada.Text = "Agrupamento de O.S."
        '
        'pnl_UF
        '
        Me.pnl_UF.Controls.Add(Me.txt_UF)
        Me.pnl_UF.Controls.Add(Me.lab_UF)
        Me.pnl_UF.Controls.Add(Me.btn_UF)
        Me.pnl_UF.Controls.Add(Me.lbl_UF)
        Me.pnl_UF.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_UF.Location = New System.Drawing.Point(0, 1182)
        Me.pnl_UF.Name = "pnl_UF"
        Me.pnl_UF.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_UF.TabIndex = 82
        '
        'txt_UF
        '
        Me.txt_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF.Location = New System.Drawing.Point(272, 3)
        Me.txt_UF.MaxLength = 10
        Me.txt_UF.Name = "txt_UF"
        Me.txt_UF.Size = New System.Drawing.Size(60, 21)
        Me.txt_UF.TabIndex = 68
        Me.txt_UF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_UF
        '
        Me.lab_UF.AutoSize = True
        Me.lab_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_UF.Location = New System.Drawing.Point(203, 7)
        Me.lab_UF.Name = "lab_UF"
        Me.lab_UF.Size = New System.Drawing.Size(57, 13)
        Me.lab_UF.TabIndex = 332
        Me.lab_UF.Text = "Estado/UF"
        '
        'btn_UF
        '
        Me.btn_UF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UF.Location = New System.Drawing.Point(332, 2)
        Me.btn_UF.Name = "btn_UF"
        Me.btn_UF.Size = New System.Drawing.Size(25, 23)
        Me.btn_UF.TabIndex = 69
        Me.btn_UF.TabStop = False
        Me.btn_UF.Text = "..."
        Me.btn_UF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UF.UseVisualStyleBackColor = True
        '
        'lbl_UF
        '
        Me.lbl_UF.AutoSize = True
        Me.lbl_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF.Location = New System.Drawing.Point(359, 7)
        Me.lbl_UF.Name = "lbl_UF"
        Me.lbl_UF.Size = New System.Drawing.Size(77, 13)
        Me.lbl_UF.TabIndex = 331
        Me.lbl_UF.Text = "UF / ESTADO"
        '
        'pnl_UF_Prestacao_Servico
        '
        Me.pnl_UF_Prestacao_Servico.Controls.Add(Me.txt_UF_Prestacao_Servico)
        Me.pnl_UF_Prestacao_Servico.Controls.Add(Me.lab_UF_Prestacao_Servico)
        Me.pnl_UF_Prestacao_Servico.Controls.Add(Me.btn_UF_Prestacao_Servico)
        Me.pnl_UF_Prestacao_Servico.Controls.Add(Me.lbl_UF_Prestacao_Servico)
        Me.pnl_UF_Prestacao_Servico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_UF_Prestacao_Servico.Location = New System.Drawing.Point(0, 1206)
        Me.pnl_UF_Prestacao_Servico.Name = "pnl_UF_Prestacao_Servico"
        Me.pnl_UF_Prestacao_Servico.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_UF_Prestacao_Servico.TabIndex = 84
        '
        'txt_UF_Prestacao_Servico
        '
        Me.txt_UF_Prestacao_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF_Prestacao_Servico.Location = New System.Drawing.Point(272, 3)
        Me.txt_UF_Prestacao_Servico.MaxLength = 10
        Me.txt_UF_Prestacao_Servico.Name = "txt_UF_Prestacao_Servico"
        Me.txt_UF_Prestacao_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_UF_Prestacao_Servico.TabIndex = 70
        Me.txt_UF_Prestacao_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_UF_Prestacao_Servico
        '
        Me.lab_UF_Prestacao_Servico.AutoSize = True
        Me.lab_UF_Prestacao_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_UF_Prestacao_Servico.Location = New System.Drawing.Point(114, 7)
        Me.lab_UF_Prestacao_Servico.Name = "lab_UF_Prestacao_Servico"
        Me.lab_UF_Prestacao_Servico.Size = New System.Drawing.Size(146, 13)
        Me.lab_UF_Prestacao_Servico.TabIndex = 381
        Me.lab_UF_Prestacao_Servico.Text = "Estado/UF Prestação Serviço"
        '
        'btn_UF_Prestacao_Servico
        '
        Me.btn_UF_Prestacao_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UF_Prestacao_Servico.Location = New System.Drawing.Point(332, 2)
        Me.btn_UF_Prestacao_Servico.Name = "btn_UF_Prestacao_Servico"
        Me.btn_UF_Prestacao_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_UF_Prestacao_Servico.TabIndex = 71
        Me.btn_UF_Prestacao_Servico.TabStop = False
        Me.btn_UF_Prestacao_Servico.Text = "..."
        Me.btn_UF_Prestacao_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UF_Prestacao_Servico.UseVisualStyleBackColor = True
        '
        'lbl_UF_Prestacao_Servico
        '
        Me.lbl_UF_Prestacao_Servico.AutoSize = True
        Me.lbl_UF_Prestacao_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF_Prestacao_Servico.Location = New System.Drawing.Point(359, 7)
        Me.lbl_UF_Prestacao_Servico.Name = "lbl_UF_Prestacao_Servico"
        Me.lbl_UF_Prestacao_Servico.Size = New System.Drawing.Size(146, 13)
        Me.lbl_UF_Prestacao_Servico.TabIndex = 380
        Me.lbl_UF_Prestacao_Servico.Text = "UF / ESTADO PRESTACAO"
        '
        'pnl_Exibir_Todos_Produtos
        '
        Me.pnl_Exibir_Todos_Produtos.Controls.Add(Me.cmb_Exibir_Todos_Produtos)
        Me.pnl_Exibir_Todos_Produtos.Controls.Add(Me.lab_Exibir_Todos_Produtos)
        Me.pnl_Exibir_Todos_Produtos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Todos_Produtos.Location = New System.Drawing.Point(0, 1230)
        Me.pnl_Exibir_Todos_Produtos.Name = "pnl_Exibir_Todos_Produtos"
        Me.pnl_Exibir_Todos_Produtos.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Exibir_Todos_Produtos.TabIndex = 86
        '
        'cmb_Exibir_Todos_Produtos
        '
        Me.cmb_Exibir_Todos_Produtos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Todos_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir_Todos_Produtos.FormattingEnabled = True
        Me.cmb_Exibir_Todos_Produtos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Todos_Produtos.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Todos_Produtos.Name = "cmb_Exibir_Todos_Produtos"
        Me.cmb_Exibir_Todos_Produtos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Todos_Produtos.TabIndex = 72
        '
        'lab_Exibir_Todos_Produtos
        '
        Me.lab_Exibir_Todos_Produtos.AutoSize = True
        Me.lab_Exibir_Todos_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Todos_Produtos.Location = New System.Drawing.Point(135, 6)
        Me.lab_Exibir_Todos_Produtos.Name = "lab_Exibir_Todos_Produtos"
        Me.lab_Exibir_Todos_Produtos.Size = New System.Drawing.Size(125, 13)
        Me.lab_Exibir_Todos_Produtos.TabIndex = 334
        Me.lab_Exibir_Todos_Produtos.Text = "Exibir Todos os Produtos"
        '
        'pnl_Entidades_Ativas
        '
        Me.pnl_Entidades_Ativas.Controls.Add(Me.cmb_Entidades_Ativas)
        Me.pnl_Entidades_Ativas.Controls.Add(Me.lab_Entidades_Ativas)
        Me.pnl_Entidades_Ativas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidades_Ativas.Location = New System.Drawing.Point(0, 1278)
        Me.pnl_Entidades_Ativas.Name = "pnl_Entidades_Ativas"
        Me.pnl_Entidades_Ativas.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Entidades_Ativas.TabIndex = 90
        '
        'cmb_Entidades_Ativas
        '
        Me.cmb_Entidades_Ativas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Entidades_Ativas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Entidades_Ativas.FormattingEnabled = True
        Me.cmb_Entidades_Ativas.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Entidades_Ativas.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Entidades_Ativas.Name = "cmb_Entidades_Ativas"
        Me.cmb_Entidades_Ativas.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Entidades_Ativas.TabIndex = 73
        '
        'lab_Entidades_Ativas
        '
        Me.lab_Entidades_Ativas.AutoSize = True
        Me.lab_Entidades_Ativas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidades_Ativas.Location = New System.Drawing.Point(99, 7)
        Me.lab_Entidades_Ativas.Name = "lab_Entidades_Ativas"
        Me.lab_Entidades_Ativas.Size = New System.Drawing.Size(161, 13)
        Me.lab_Entidades_Ativas.TabIndex = 338
        Me.lab_Entidades_Ativas.Text = "Exibir Somente Entidades Ativas"
        '
        'pnl_tomador_Frete
        '
        Me.pnl_tomador_Frete.Controls.Add(Me.txt_tomador_Frete)
        Me.pnl_tomador_Frete.Controls.Add(Me.lbl_tomador_Frete)
        Me.pnl_tomador_Frete.Controls.Add(Me.btn_tomador_Frete)
        Me.pnl_tomador_Frete.Controls.Add(Me.lab_tomador_Frete)
        Me.pnl_tomador_Frete.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_tomador_Frete.Location = New System.Drawing.Point(0, 1302)
        Me.pnl_tomador_Frete.Name = "pnl_tomador_Frete"
        Me.pnl_tomador_Frete.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_tomador_Frete.TabIndex = 92
        '
        'txt_tomador_Frete
        '
        Me.txt_tomador_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_tomador_Frete.Location = New System.Drawing.Point(272, 3)
        Me.txt_tomador_Frete.MaxLength = 10
        Me.txt_tomador_Frete.Name = "txt_tomador_Frete"
        Me.txt_tomador_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_tomador_Frete.TabIndex = 74
        Me.txt_tomador_Frete.Tag = "tag_fomador_Frete"
        Me.txt_tomador_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_tomador_Frete
        '
        Me.lbl_tomador_Frete.AutoSize = True
        Me.lbl_tomador_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_tomador_Frete.Location = New System.Drawing.Point(359, 7)
        Me.lbl_tomador_Frete.Name = "lbl_tomador_Frete"
        Me.lbl_tomador_Frete.Size = New System.Drawing.Size(100, 13)
        Me.lbl_tomador_Frete.TabIndex = 346
        Me.lbl_tomador_Frete.Text = "TOMADOR FRETE"
        '
        'btn_tomador_Frete
        '
        Me.btn_tomador_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_tomador_Frete.Location = New System.Drawing.Point(332, 2)
        Me.btn_tomador_Frete.Name = "btn_tomador_Frete"
        Me.btn_tomador_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_tomador_Frete.TabIndex = 75
        Me.btn_tomador_Frete.TabStop = False
        Me.btn_tomador_Frete.Tag = "tag_fomador_Frete"
        Me.btn_tomador_Frete.Text = "..."
        Me.btn_tomador_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_tomador_Frete.UseVisualStyleBackColor = True
        '
        'lab_tomador_Frete
        '
        Me.lab_tomador_Frete.AutoSize = True
        Me.lab_tomador_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_tomador_Frete.Location = New System.Drawing.Point(182, 7)
        Me.lab_tomador_Frete.Name = "lab_tomador_Frete"
        Me.lab_tomador_Frete.Size = New System.Drawing.Size(78, 13)
        Me.lab_tomador_Frete.TabIndex = 345
        Me.lab_tomador_Frete.Tag = "tag_fomador_Frete"
        Me.lab_tomador_Frete.Text = "Tomador Frete"
        '
        'pnl_Rota
        '
        Me.pnl_Rota.Controls.Add(Me.txt_Rota)
        Me.pnl_Rota.Controls.Add(Me.lbl_Rota)
        Me.pnl_Rota.Controls.Add(Me.btn_Rota)
        Me.pnl_Rota.Controls.Add(Me.lab_Rota)
        Me.pnl_Rota.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Rota.Location = New System.Drawing.Point(0, 1326)
        Me.pnl_Rota.Name = "pnl_Rota"
        Me.pnl_Rota.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Rota.TabIndex = 94
        '
        'txt_Rota
        '
        Me.txt_Rota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Rota.Location = New System.Drawing.Point(272, 3)
        Me.txt_Rota.MaxLength = 10
        Me.txt_Rota.Name = "txt_Rota"
        Me.txt_Rota.Size = New System.Drawing.Size(60, 21)
        Me.txt_Rota.TabIndex = 76
        Me.txt_Rota.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Rota
        '
        Me.lbl_Rota.AutoSize = True
        Me.lbl_Rota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Rota.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Rota.Name = "lbl_Rota"
        Me.lbl_Rota.Size = New System.Drawing.Size(38, 13)
        Me.lbl_Rota.TabIndex = 359
        Me.lbl_Rota.Text = "ROTA"
        '
        'btn_Rota
        '
        Me.btn_Rota.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Rota.Location = New System.Drawing.Point(332, 2)
        Me.btn_Rota.Name = "btn_Rota"
        Me.btn_Rota.Size = New System.Drawing.Size(25, 23)
        Me.btn_Rota.TabIndex = 77
        Me.btn_Rota.TabStop = False
        Me.btn_Rota.Text = "..."
        Me.btn_Rota.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Rota.UseVisualStyleBackColor = True
        '
        'lab_Rota
        '
        Me.lab_Rota.AutoSize = True
        Me.lab_Rota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Rota.Location = New System.Drawing.Point(230, 7)
        Me.lab_Rota.Name = "lab_Rota"
        Me.lab_Rota.Size = New System.Drawing.Size(30, 13)
        Me.lab_Rota.TabIndex = 360
        Me.lab_Rota.Text = "Rota"
        '
        'pnl_Funcionario
        '
        Me.pnl_Funcionario.Controls.Add(Me.txt_Funcionario)
        Me.pnl_Funcionario.Controls.Add(Me.lbl_Funcionario)
        Me.pnl_Funcionario.Controls.Add(Me.lab_Funcionario)
        Me.pnl_Funcionario.Controls.Add(Me.btn_Funcionario)
        Me.pnl_Funcionario.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Funcionario.Location = New System.Drawing.Point(0, 1350)
        Me.pnl_Funcionario.Name = "pnl_Funcionario"
        Me.pnl_Funcionario.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Funcionario.TabIndex = 96
        '
        'txt_Funcionario
        '
        Me.txt_Funcionario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Funcionario.Location = New System.Drawing.Point(272, 3)
        Me.txt_Funcionario.MaxLength = 10
        Me.txt_Funcionario.Name = "txt_Funcionario"
        Me.txt_Funcionario.Size = New System.Drawing.Size(60, 21)
        Me.txt_Funcionario.TabIndex = 78
        Me.txt_Funcionario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Funcionario
        '
        Me.lbl_Funcionario.AutoSize = True
        Me.lbl_Funcionario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Funcionario.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Funcionario.Name = "lbl_Funcionario"
        Me.lbl_Funcionario.Size = New System.Drawing.Size(86, 13)
        Me.lbl_Funcionario.TabIndex = 357
        Me.lbl_Funcionario.Text = "AJUDANTE UM"
        '
        'lab_Funcionario
        '
        Me.lab_Funcionario.AutoSize = True
        Me.lab_Funcionario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Funcionario.Location = New System.Drawing.Point(144, 7)
        Me.lab_Funcionario.Name = "lab_Funcionario"
        Me.lab_Funcionario.Size = New System.Drawing.Size(116, 13)
        Me.lab_Funcionario.TabIndex = 358
        Me.lab_Funcionario.Text = "Ajudante / Funcionário"
        '
        'btn_Funcionario
        '
        Me.btn_Funcionario.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Funcionario.Location = New System.Drawing.Point(332, 2)
        Me.btn_Funcionario.Name = "btn_Funcionario"
        Me.btn_Funcionario.Size = New System.Drawing.Size(25, 23)
        Me.btn_Funcionario.TabIndex = 79
        Me.btn_Funcionario.Text = "..."
        Me.btn_Funcionario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Funcionario.UseVisualStyleBackColor = True
        '
        'pnl_NCM
        '
        Me.pnl_NCM.Controls.Add(Me.cmb_Exibir_NCM_Controle_Selo_IPI)
        Me.pnl_NCM.Controls.Add(Me.Label13)
        Me.pnl_NCM.Controls.Add(Me.txt_NCM)
        Me.pnl_NCM.Controls.Add(Me.btn_NCM)
        Me.pnl_NCM.Controls.Add(Me.lab_NCM)
        Me.pnl_NCM.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NCM.Location = New System.Drawing.Point(0, 1374)
        Me.pnl_NCM.Name = "pnl_NCM"
        Me.pnl_NCM.Size = New System.Drawing.Size(1186, 48)
        Me.pnl_NCM.TabIndex = 98
        '
        'cmb_Exibir_NCM_Controle_Selo_IPI
        '
        Me.cmb_Exibir_NCM_Controle_Selo_IPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_NCM_Controle_Selo_IPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir_NCM_Controle_Selo_IPI.FormattingEnabled = True
        Me.cmb_Exibir_NCM_Controle_Selo_IPI.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_NCM_Controle_Selo_IPI.Location = New System.Drawing.Point(272, 27)
        Me.cmb_Exibir_NCM_Controle_Selo_IPI.Name = "cmb_Exibir_NCM_Controle_Selo_IPI"
        Me.cmb_Exibir_NCM_Controle_Selo_IPI.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_NCM_Controle_Selo_IPI.TabIndex = 364
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(24, 31)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(236, 13)
        Me.Label13.TabIndex = 365
        Me.Label13.Text = "Exibir Somente NCM com controle de selo de IPI"
        '
        'txt_NCM
        '
        Me.txt_NCM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NCM.Location = New System.Drawing.Point(272, 3)
        Me.txt_NCM.MaxLength = 8
        Me.txt_NCM.Name = "txt_NCM"
        Me.txt_NCM.Size = New System.Drawing.Size(60, 21)
        Me.txt_NCM.TabIndex = 80
        Me.txt_NCM.Tag = "tag_ncm"
        '
        'btn_NCM
        '
        Me.btn_NCM.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NCM.Location = New System.Drawing.Point(332, 2)
        Me.btn_NCM.Name = "btn_NCM"
        Me.btn_NCM.Size = New System.Drawing.Size(25, 23)
        Me.btn_NCM.TabIndex = 81
        Me.btn_NCM.Tag = "tag_ncm"
        Me.btn_NCM.Text = "..."
        Me.btn_NCM.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NCM.UseVisualStyleBackColor = True
        '
        'lab_NCM
        '
        Me.lab_NCM.AutoSize = True
        Me.lab_NCM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NCM.Location = New System.Drawing.Point(191, 7)
        Me.lab_NCM.Name = "lab_NCM"
        Me.lab_NCM.Size = New System.Drawing.Size(69, 13)
        Me.lab_NCM.TabIndex = 363
        Me.lab_NCM.Tag = "tag_ncm"
        Me.lab_NCM.Text = "Número NCM"
        '
        'pnl_Obra
        '
        Me.pnl_Obra.Controls.Add(Me.txt_Obra)
        Me.pnl_Obra.Controls.Add(Me.btn_Obra)
        Me.pnl_Obra.Controls.Add(Me.lbl_Obra)
        Me.pnl_Obra.Controls.Add(Me.lab_Obra)
        Me.pnl_Obra.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Obra.Location = New System.Drawing.Point(0, 1422)
        Me.pnl_Obra.Name = "pnl_Obra"
        Me.pnl_Obra.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Obra.TabIndex = 100
        '
        'txt_Obra
        '
        Me.txt_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Obra.Location = New System.Drawing.Point(272, 3)
        Me.txt_Obra.MaxLength = 10
        Me.txt_Obra.Name = "txt_Obra"
        Me.txt_Obra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Obra.TabIndex = 82
        Me.txt_Obra.Tag = "tag_Obra"
        Me.txt_Obra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Obra
        '
        Me.btn_Obra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Obra.Location = New System.Drawing.Point(332, 2)
        Me.btn_Obra.Name = "btn_Obra"
        Me.btn_Obra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Obra.TabIndex = 83
        Me.btn_Obra.TabStop = False
        Me.btn_Obra.Tag = "tag_Obra"
        Me.btn_Obra.Text = "..."
        Me.btn_Obra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Obra.UseVisualStyleBackColor = True
        '
        'lbl_Obra
        '
        Me.lbl_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Obra.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Obra.Name = "lbl_Obra"
        Me.lbl_Obra.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Obra.TabIndex = 366
        Me.lbl_Obra.Text = "OBRA"
        '
        'lab_Obra
        '
        Me.lab_Obra.AutoSize = True
        Me.lab_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Obra.Location = New System.Drawing.Point(229, 7)
        Me.lab_Obra.Name = "lab_Obra"
        Me.lab_Obra.Size = New System.Drawing.Size(31, 13)
        Me.lab_Obra.TabIndex = 367
        Me.lab_Obra.Tag = "tag_Obra"
        Me.lab_Obra.Text = "Obra"
        '
        'pnl_Tipo_Atendimento
        '
        Me.pnl_Tipo_Atendimento.Controls.Add(Me.txt_Tipo_Atendimento)
        Me.pnl_Tipo_Atendimento.Controls.Add(Me.lbl_Tipo_Atendimento)
        Me.pnl_Tipo_Atendimento.Controls.Add(Me.btn_Tipo_Atendimento)
        Me.pnl_Tipo_Atendimento.Controls.Add(Me.lab_Tipo_Atendimento)
        Me.pnl_Tipo_Atendimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Atendimento.Location = New System.Drawing.Point(0, 1446)
        Me.pnl_Tipo_Atendimento.Name = "pnl_Tipo_Atendimento"
        Me.pnl_Tipo_Atendimento.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Tipo_Atendimento.TabIndex = 102
        '
        'txt_Tipo_Atendimento
        '
        Me.txt_Tipo_Atendimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Atendimento.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Atendimento.MaxLength = 10
        Me.txt_Tipo_Atendimento.Name = "txt_Tipo_Atendimento"
        Me.txt_Tipo_Atendimento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Atendimento.TabIndex = 84
        Me.txt_Tipo_Atendimento.Tag = "tag_Tipo_Atendimento"
        Me.txt_Tipo_Atendimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Tipo_Atendimento
        '
        Me.lbl_Tipo_Atendimento.AutoSize = True
        Me.lbl_Tipo_Atendimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Atendimento.Location = New System.Drawing.Point(359, 6)
        Me.lbl_Tipo_Atendimento.Name = "lbl_Tipo_Atendimento"
        Me.lbl_Tipo_Atendimento.Size = New System.Drawing.Size(116, 13)
        Me.lbl_Tipo_Atendimento.TabIndex = 371
        Me.lbl_Tipo_Atendimento.Text = "TIPO ATENDIMENTO"
        '
        'btn_Tipo_Atendimento
        '
        Me.btn_Tipo_Atendimento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Atendimento.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo_Atendimento.Name = "btn_Tipo_Atendimento"
        Me.btn_Tipo_Atendimento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Atendimento.TabIndex = 85
        Me.btn_Tipo_Atendimento.TabStop = False
        Me.btn_Tipo_Atendimento.Tag = "tag_Tipo_Atendimento"
        Me.btn_Tipo_Atendimento.Text = "..."
        Me.btn_Tipo_Atendimento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Atendimento.UseVisualStyleBackColor = True
        '
        'lab_Tipo_Atendimento
        '
        Me.lab_Tipo_Atendimento.AutoSize = True
        Me.lab_Tipo_Atendimento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_Tipo_Atendimento.Location = New System.Drawing.Point(169, 7)
        Me.lab_Tipo_Atendimento.Name = "lab_Tipo_Atendimento"
        Me.lab_Tipo_Atendimento.Size = New System.Drawing.Size(91, 13)
        Me.lab_Tipo_Atendimento.TabIndex = 370
        Me.lab_Tipo_Atendimento.Tag = "tag_Tipo_Atendimento"
        Me.lab_Tipo_Atendimento.Text = "Tipo Atendimento"
        '
        'pnl_SubDepartamento
        '
        Me.pnl_SubDepartamento.Controls.Add(Me.lbl_SubDepartamento)
        Me.pnl_SubDepartamento.Controls.Add(Me.btn_SubDepartamento)
        Me.pnl_SubDepartamento.Controls.Add(Me.Label20)
        Me.pnl_SubDepartamento.Controls.Add(Me.txt_SubDepartamento)
        Me.pnl_SubDepartamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_SubDepartamento.Location = New System.Drawing.Point(0, 1470)
        Me.pnl_SubDepartamento.Name = "pnl_SubDepartamento"
        Me.pnl_SubDepartamento.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_SubDepartamento.TabIndex = 104
        '
        'lbl_SubDepartamento
        '
        Me.lbl_SubDepartamento.AutoSize = True
        Me.lbl_SubDepartamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubDepartamento.Location = New System.Drawing.Point(359, 7)
        Me.lbl_SubDepartamento.Name = "lbl_SubDepartamento"
        Me.lbl_SubDepartamento.Size = New System.Drawing.Size(119, 13)
        Me.lbl_SubDepartamento.TabIndex = 311
        Me.lbl_SubDepartamento.Tag = ""
        Me.lbl_SubDepartamento.Text = "SUBDEPARTAMENTO"
        '
        'btn_SubDepartamento
        '
        Me.btn_SubDepartamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubDepartamento.Location = New System.Drawing.Point(332, 2)
        Me.btn_SubDepartamento.Name = "btn_SubDepartamento"
        Me.btn_SubDepartamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubDepartamento.TabIndex = 87
        Me.btn_SubDepartamento.Tag = "tag_SubDepartamento"
        Me.btn_SubDepartamento.Text = "..."
        Me.btn_SubDepartamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubDepartamento.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(162, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(98, 13)
        Me.Label20.TabIndex = 310
        Me.Label20.Tag = "tag_SubDepartamento"
        Me.Label20.Text = "Sub-Departamento"
        '
        'txt_SubDepartamento
        '
        Me.txt_SubDepartamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubDepartamento.Location = New System.Drawing.Point(272, 3)
        Me.txt_SubDepartamento.MaxLength = 10
        Me.txt_SubDepartamento.Name = "txt_SubDepartamento"
        Me.txt_SubDepartamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubDepartamento.TabIndex = 86
        Me.txt_SubDepartamento.Tag = "tag_SubDepartamento"
        Me.txt_SubDepartamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Departamento
        '
        Me.pnl_Departamento.Controls.Add(Me.lbl_Departamento)
        Me.pnl_Departamento.Controls.Add(Me.btn_Departamento)
        Me.pnl_Departamento.Controls.Add(Me.Label9)
        Me.pnl_Departamento.Controls.Add(Me.txt_Departamento)
        Me.pnl_Departamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Departamento.Location = New System.Drawing.Point(0, 1494)
        Me.pnl_Departamento.Name = "pnl_Departamento"
        Me.pnl_Departamento.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Departamento.TabIndex = 106
        '
        'lbl_Departamento
        '
        Me.lbl_Departamento.AutoSize = True
        Me.lbl_Departamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Departamento.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Departamento.Name = "lbl_Departamento"
        Me.lbl_Departamento.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Departamento.TabIndex = 309
        Me.lbl_Departamento.Tag = ""
        Me.lbl_Departamento.Text = "DEPARTAMENTO"
        '
        'btn_Departamento
        '
        Me.btn_Departamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Departamento.Location = New System.Drawing.Point(332, 2)
        Me.btn_Departamento.Name = "btn_Departamento"
        Me.btn_Departamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Departamento.TabIndex = 89
        Me.btn_Departamento.Tag = "tag_Departamento"
        Me.btn_Departamento.Text = "..."
        Me.btn_Departamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Departamento.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(184, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 308
        Me.Label9.Tag = "tag_Departamento"
        Me.Label9.Text = "Departamento"
        '
        'txt_Departamento
        '
        Me.txt_Departamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Departamento.Location = New System.Drawing.Point(272, 3)
        Me.txt_Departamento.MaxLength = 10
        Me.txt_Departamento.Name = "txt_Departamento"
        Me.txt_Departamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Departamento.TabIndex = 88
        Me.txt_Departamento.Tag = "tag_Departamento"
        Me.txt_Departamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Convenio_Empresa
        '
        Me.pnl_Convenio_Empresa.Controls.Add(Me.lbl_Convenio_Empresa)
        Me.pnl_Convenio_Empresa.Controls.Add(Me.btn_Convenio_Empresa)
        Me.pnl_Convenio_Empresa.Controls.Add(Me.lab_Convenio_Empresa)
        Me.pnl_Convenio_Empresa.Controls.Add(Me.txt_Convenio_Empresa)
        Me.pnl_Convenio_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Convenio_Empresa.Location = New System.Drawing.Point(0, 1518)
        Me.pnl_Convenio_Empresa.Name = "pnl_Convenio_Empresa"
        Me.pnl_Convenio_Empresa.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Convenio_Empresa.TabIndex = 108
        Me.pnl_Convenio_Empresa.Tag = ""
        '
        'lbl_Convenio_Empresa
        '
        Me.lbl_Convenio_Empresa.AutoSize = True
        Me.lbl_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio_Empresa.Location = New System.Drawing.Point(360, 7)
    End Sub

End Class
