Partial Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        '
        'pnl_Vendedor
        '
        Me.pnl_Vendedor.TabIndex = 14
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(272, 3)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 12
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Vendedor
        '
        Me.lab_Vendedor.AutoSize = True
        Me.lab_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor.Location = New System.Drawing.Point(207, 7)
        Me.lab_Vendedor.Name = "lab_Vendedor"
        Me.lab_Vendedor.Size = New System.Drawing.Size(53, 13)
        Me.lab_Vendedor.TabIndex = 117
        Me.lab_Vendedor.Text = "Vendedor"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(332, 2)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 13
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 118
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'pnl_Regiao
        '
        Me.pnl_Regiao.Controls.Add(Me.txt_Regiao)
        Me.pnl_Regiao.Controls.Add(Me.lab_Regiao)
        Me.pnl_Regiao.Controls.Add(Me.btn_Regiao)
        Me.pnl_Regiao.Controls.Add(Me.lbl_Regiao)
        Me.pnl_Regiao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Regiao.Location = New System.Drawing.Point(0, 390)
        Me.pnl_Regiao.Name = "pnl_Regiao"
        Me.pnl_Regiao.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Regiao.TabIndex = 16
        '
        'txt_Regiao
        '
        Me.txt_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regiao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Regiao.Name = "txt_Regiao"
        Me.txt_Regiao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Regiao.TabIndex = 14
        Me.txt_Regiao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Regiao
        '
        Me.lab_Regiao.AutoSize = True
        Me.lab_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Regiao.Location = New System.Drawing.Point(220, 7)
        Me.lab_Regiao.Name = "lab_Regiao"
        Me.lab_Regiao.Size = New System.Drawing.Size(40, 13)
        Me.lab_Regiao.TabIndex = 121
        Me.lab_Regiao.Text = "Região"
        '
        'btn_Regiao
        '
        Me.btn_Regiao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regiao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Regiao.Name = "btn_Regiao"
        Me.btn_Regiao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regiao.TabIndex = 15
        Me.btn_Regiao.Text = "..."
        Me.btn_Regiao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regiao.UseVisualStyleBackColor = True
        '
        'lbl_Regiao
        '
        Me.lbl_Regiao.AutoSize = True
        Me.lbl_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Regiao.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Regiao.Name = "lbl_Regiao"
        Me.lbl_Regiao.Size = New System.Drawing.Size(50, 13)
        Me.lbl_Regiao.TabIndex = 122
        Me.lbl_Regiao.Text = "REGIAO"
        '
        'pnl_Produto
        '
        Me.pnl_Produto.Controls.Add(Me.txt_Produto)
        Me.pnl_Produto.Controls.Add(Me.lab_Produto)
        Me.pnl_Produto.Controls.Add(Me.btn_Produto)
        Me.pnl_Produto.Controls.Add(Me.lbl_Produto)
        Me.pnl_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Produto.Location = New System.Drawing.Point(0, 414)
        Me.pnl_Produto.Name = "pnl_Produto"
        Me.pnl_Produto.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Produto.TabIndex = 18
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(272, 3)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 16
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(215, 7)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 125
        Me.lab_Produto.Text = "Produto"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(332, 2)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 17
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 126
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'pnl_Servico
        '
        Me.pnl_Servico.Controls.Add(Me.txt_Servico)
        Me.pnl_Servico.Controls.Add(Me.lab_Servico)
        Me.pnl_Servico.Controls.Add(Me.btn_Servico)
        Me.pnl_Servico.Controls.Add(Me.lbl_Servico)
        Me.pnl_Servico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Servico.Location = New System.Drawing.Point(0, 438)
        Me.pnl_Servico.Name = "pnl_Servico"
        Me.pnl_Servico.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Servico.TabIndex = 20
        '
        'txt_Servico
        '
        Me.txt_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Servico.Location = New System.Drawing.Point(272, 3)
        Me.txt_Servico.Name = "txt_Servico"
        Me.txt_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Servico.TabIndex = 18
        Me.txt_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Servico
        '
        Me.lab_Servico.AutoSize = True
        Me.lab_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Servico.Location = New System.Drawing.Point(218, 7)
        Me.lab_Servico.Name = "lab_Servico"
        Me.lab_Servico.Size = New System.Drawing.Size(42, 13)
        Me.lab_Servico.TabIndex = 129
        Me.lab_Servico.Text = "Serviço"
        '
        'btn_Servico
        '
        Me.btn_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Servico.Location = New System.Drawing.Point(332, 2)
        Me.btn_Servico.Name = "btn_Servico"
        Me.btn_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Servico.TabIndex = 19
        Me.btn_Servico.Text = "..."
        Me.btn_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Servico.UseVisualStyleBackColor = True
        '
        'lbl_Servico
        '
        Me.lbl_Servico.AutoSize = True
        Me.lbl_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Servico.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Servico.Name = "lbl_Servico"
        Me.lbl_Servico.Size = New System.Drawing.Size(55, 13)
        Me.lbl_Servico.TabIndex = 130
        Me.lbl_Servico.Text = "SERVIÇO"
        '
        'pnl_SubGrupo
        '
        Me.pnl_SubGrupo.Controls.Add(Me.txt_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.lbl_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.btn_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.lab_SubGrupo)
        Me.pnl_SubGrupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_SubGrupo.Location = New System.Drawing.Point(0, 462)
        Me.pnl_SubGrupo.Name = "pnl_SubGrupo"
        Me.pnl_SubGrupo.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_SubGrupo.TabIndex = 22
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txt_SubGrupo.Location = New System.Drawing.Point(272, 3)
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 20
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 134
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(332, 2)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 21
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lab_SubGrupo
        '
        Me.lab_SubGrupo.AutoSize = True
        Me.lab_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo.Location = New System.Drawing.Point(206, 7)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(54, 13)
        Me.lab_SubGrupo.TabIndex = 133
        Me.lab_SubGrupo.Text = "SubGrupo"
        '
        'pnl_Cidade
        '
        Me.pnl_Cidade.Controls.Add(Me.txt_Cidade)
        Me.pnl_Cidade.Controls.Add(Me.lab_Cidade)
        Me.pnl_Cidade.Controls.Add(Me.btn_Cidade)
        Me.pnl_Cidade.Controls.Add(Me.lbl_Cidade)
        Me.pnl_Cidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cidade.Location = New System.Drawing.Point(0, 486)
        Me.pnl_Cidade.Name = "pnl_Cidade"
        Me.pnl_Cidade.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Cidade.TabIndex = 24
        '
        'txt_Cidade
        '
        Me.txt_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Cidade.Name = "txt_Cidade"
        Me.txt_Cidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade.TabIndex = 22
        Me.txt_Cidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Cidade
        '
        Me.lab_Cidade.AutoSize = True
        Me.lab_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Cidade.Location = New System.Drawing.Point(220, 7)
        Me.lab_Cidade.Name = "lab_Cidade"
        Me.lab_Cidade.Size = New System.Drawing.Size(40, 13)
        Me.lab_Cidade.TabIndex = 137
        Me.lab_Cidade.Text = "Cidade"
        '
        'btn_Cidade
        '
        Me.btn_Cidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Cidade.Name = "btn_Cidade"
        Me.btn_Cidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade.TabIndex = 23
        Me.btn_Cidade.TabStop = False
        Me.btn_Cidade.Text = "..."
        Me.btn_Cidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade.UseVisualStyleBackColor = True
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade.TabIndex = 138
        Me.lbl_Cidade.Text = "CIDADE"
        '
        'pnl_Cidade_Prestacao_Servico
        '
        Me.pnl_Cidade_Prestacao_Servico.Controls.Add(Me.txt_Cidade_Prestacao_Servico)
        Me.pnl_Cidade_Prestacao_Servico.Controls.Add(Me.lab_Cidade_Prestacao_Servico)
        Me.pnl_Cidade_Prestacao_Servico.Controls.Add(Me.btn_Cidade_Prestacao_Servico)
        Me.pnl_Cidade_Prestacao_Servico.Controls.Add(Me.lbl_Cidade_Prestacao_Servico)
        Me.pnl_Cidade_Prestacao_Servico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cidade_Prestacao_Servico.Location = New System.Drawing.Point(0, 510)
        Me.pnl_Cidade_Prestacao_Servico.Name = "pnl_Cidade_Prestacao_Servico"
        Me.pnl_Cidade_Prestacao_Servico.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Cidade_Prestacao_Servico.TabIndex = 26
        '
        'txt_Cidade_Prestacao_Servico
        '
        Me.txt_Cidade_Prestacao_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade_Prestacao_Servico.Location = New System.Drawing.Point(272, 3)
        Me.txt_Cidade_Prestacao_Servico.Name = "txt_Cidade_Prestacao_Servico"
        Me.txt_Cidade_Prestacao_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade_Prestacao_Servico.TabIndex = 24
        Me.txt_Cidade_Prestacao_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Cidade_Prestacao_Servico
        '
        Me.lab_Cidade_Prestacao_Servico.AutoSize = True
        Me.lab_Cidade_Prestacao_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Cidade_Prestacao_Servico.Location = New System.Drawing.Point(131, 7)
        Me.lab_Cidade_Prestacao_Servico.Name = "lab_Cidade_Prestacao_Servico"
        Me.lab_Cidade_Prestacao_Servico.Size = New System.Drawing.Size(129, 13)
        Me.lab_Cidade_Prestacao_Servico.TabIndex = 376
        Me.lab_Cidade_Prestacao_Servico.Text = "Cidade Prestação Serviço"
        '
        'btn_Cidade_Prestacao_Servico
        '
        Me.btn_Cidade_Prestacao_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade_Prestacao_Servico.Location = New System.Drawing.Point(332, 2)
        Me.btn_Cidade_Prestacao_Servico.Name = "btn_Cidade_Prestacao_Servico"
        Me.btn_Cidade_Prestacao_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade_Prestacao_Servico.TabIndex = 25
        Me.btn_Cidade_Prestacao_Servico.TabStop = False
        Me.btn_Cidade_Prestacao_Servico.Text = "..."
        Me.btn_Cidade_Prestacao_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade_Prestacao_Servico.UseVisualStyleBackColor = True
        '
        'lbl_Cidade_Prestacao_Servico
        '
        Me.lbl_Cidade_Prestacao_Servico.AutoSize = True
        Me.lbl_Cidade_Prestacao_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade_Prestacao_Servico.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Cidade_Prestacao_Servico.Name = "lbl_Cidade_Prestacao_Servico"
        Me.lbl_Cidade_Prestacao_Servico.Size = New System.Drawing.Size(118, 13)
        Me.lbl_Cidade_Prestacao_Servico.TabIndex = 377
        Me.lbl_Cidade_Prestacao_Servico.Text = "CIDADE PRESTACAO"
        '
        'pnl_Grupo
        '
        Me.pnl_Grupo.Controls.Add(Me.txt_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lbl_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.btn_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lab_Grupo)
        Me.pnl_Grupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Grupo.Location = New System.Drawing.Point(0, 558)
        Me.pnl_Grupo.Name = "pnl_Grupo"
        Me.pnl_Grupo.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Grupo.TabIndex = 30
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Grupo.MaxLength = 6
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 26
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 144
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 27
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'lab_Grupo
        '
        Me.lab_Grupo.AutoSize = True
        Me.lab_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo.Location = New System.Drawing.Point(178, 7)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(82, 13)
        Me.lab_Grupo.TabIndex = 143
        Me.lab_Grupo.Text = "Grupo Produtos"
        '
        'pnl_Marca
        '
        Me.pnl_Marca.Controls.Add(Me.txt_Marca)
        Me.pnl_Marca.Controls.Add(Me.lab_Marca)
        Me.pnl_Marca.Controls.Add(Me.btn_Marca)
        Me.pnl_Marca.Controls.Add(Me.lbl_Marca)
        Me.pnl_Marca.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Marca.Location = New System.Drawing.Point(0, 582)
        Me.pnl_Marca.Name = "pnl_Marca"
        Me.pnl_Marca.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Marca.TabIndex = 32
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(272, 3)
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 28
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Marca
        '
        Me.lab_Marca.AutoSize = True
        Me.lab_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Marca.Location = New System.Drawing.Point(224, 6)
        Me.lab_Marca.Name = "lab_Marca"
        Me.lab_Marca.Size = New System.Drawing.Size(36, 13)
        Me.lab_Marca.TabIndex = 145
        Me.lab_Marca.Text = "Marca"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(332, 2)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 29
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 146
        Me.lbl_Marca.Text = "MARCA"
        '
        'pnl_Marca_Equipamento
        '
        Me.pnl_Marca_Equipamento.Controls.Add(Me.btn_Marca_Equipamento)
        Me.pnl_Marca_Equipamento.Controls.Add(Me.lbl_Marca_Equipamento)
        Me.pnl_Marca_Equipamento.Controls.Add(Me.txt_Marca_Equipamento)
        Me.pnl_Marca_Equipamento.Controls.Add(Me.lab_Marca_Equipamento)
        Me.pnl_Marca_Equipamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Marca_Equipamento.Location = New System.Drawing.Point(0, 606)
        Me.pnl_Marca_Equipamento.Name = "pnl_Marca_Equipamento"
        Me.pnl_Marca_Equipamento.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Marca_Equipamento.TabIndex = 34
        '
        'btn_Marca_Equipamento
        '
        Me.btn_Marca_Equipamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca_Equipamento.Location = New System.Drawing.Point(332, 2)
        Me.btn_Marca_Equipamento.Name = "btn_Marca_Equipamento"
        Me.btn_Marca_Equipamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca_Equipamento.TabIndex = 30
        Me.btn_Marca_Equipamento.Text = "..."
        Me.btn_Marca_Equipamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca_Equipamento.UseVisualStyleBackColor = True
        '
        'lbl_Marca_Equipamento
        '
        Me.lbl_Marca_Equipamento.AutoSize = True
        Me.lbl_Marca_Equipamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca_Equipamento.Location = New System.Drawing.Point(360, 8)
        Me.lbl_Marca_Equipamento.Name = "lbl_Marca_Equipamento"
        Me.lbl_Marca_Equipamento.Size = New System.Drawing.Size(202, 13)
        Me.lbl_Marca_Equipamento.TabIndex = 151
        Me.lbl_Marca_Equipamento.Text = "MARCA EQUIPAMENTO/CABECALHO"
        '
        'txt_Marca_Equipamento
        '
        Me.txt_Marca_Equipamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca_Equipamento.Location = New System.Drawing.Point(272, 3)
        Me.txt_Marca_Equipamento.Name = "txt_Marca_Equipamento"
        Me.txt_Marca_Equipamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca_Equipamento.TabIndex = 29
        Me.txt_Marca_Equipamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Marca_Equipamento
        '
        Me.lab_Marca_Equipamento.AutoSize = True
        Me.lab_Marca_Equipamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Marca_Equipamento.Location = New System.Drawing.Point(159, 6)
        Me.lab_Marca_Equipamento.Name = "lab_Marca_Equipamento"
        Me.lab_Marca_Equipamento.Size = New System.Drawing.Size(101, 13)
        Me.lab_Marca_Equipamento.TabIndex = 150
        Me.lab_Marca_Equipamento.Text = "Marca Equipamento"
        '
        'pnl_Grupo_Entidade
        '
        Me.pnl_Grupo_Entidade.Controls.Add(Me.txt_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Controls.Add(Me.lbl_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Controls.Add(Me.btn_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Controls.Add(Me.lab_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Grupo_Entidade.Location = New System.Drawing.Point(0, 630)
        Me.pnl_Grupo_Entidade.Name = "pnl_Grupo_Entidade"
        Me.pnl_Grupo_Entidade.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Grupo_Entidade.TabIndex = 36
        '
        'txt_Grupo_Entidade
        '
        Me.txt_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo_Entidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Grupo_Entidade.Name = "txt_Grupo_Entidade"
        Me.txt_Grupo_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo_Entidade.TabIndex = 30
        Me.txt_Grupo_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grupo_Entidade
        '
        Me.lbl_Grupo_Entidade.AutoSize = True
        Me.lbl_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo_Entidade.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Grupo_Entidade.Name = "lbl_Grupo_Entidade"
        Me.lbl_Grupo_Entidade.Size = New System.Drawing.Size(111, 13)
        Me.lbl_Grupo_Entidade.TabIndex = 187
        Me.lbl_Grupo_Entidade.Text = "GRUPO ENTIDADES"
        '
        'btn_Grupo_Entidade
        '
        Me.btn_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo_Entidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Grupo_Entidade.Name = "btn_Grupo_Entidade"
        Me.btn_Grupo_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo_Entidade.TabIndex = 31
        Me.btn_Grupo_Entidade.TabStop = False
        Me.btn_Grupo_Entidade.Text = "..."
        Me.btn_Grupo_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo_Entidade.UseVisualStyleBackColor = True
        '
        'lab_Grupo_Entidade
        '
        Me.lab_Grupo_Entidade.AutoSize = True
        Me.lab_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo_Entidade.Location = New System.Drawing.Point(174, 7)
        Me.lab_Grupo_Entidade.Name = "lab_Grupo_Entidade"
        Me.lab_Grupo_Entidade.Size = New System.Drawing.Size(86, 13)
        Me.lab_Grupo_Entidade.TabIndex = 186
        Me.lab_Grupo_Entidade.Text = "Grupo Entidades"
        '
        'pnl_Veiculo
        '
        Me.pnl_Veiculo.Controls.Add(Me.txt_Veiculo)
        Me.pnl_Veiculo.Controls.Add(Me.lab_Veiculo)
        Me.pnl_Veiculo.Controls.Add(Me.btn_Veiculo)
        Me.pnl_Veiculo.Controls.Add(Me.lbl_Veiculo)
        Me.pnl_Veiculo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Veiculo.Location = New System.Drawing.Point(0, 654)
        Me.pnl_Veiculo.Name = "pnl_Veiculo"
        Me.pnl_Veiculo.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Veiculo.TabIndex = 38
        '
        'txt_Veiculo
        '
        Me.txt_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Veiculo.Name = "txt_Veiculo"
        Me.txt_Veiculo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Veiculo.TabIndex = 32
        Me.txt_Veiculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Veiculo
        '
        Me.lab_Veiculo.AutoSize = True
        Me.lab_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Veiculo.Location = New System.Drawing.Point(220, 7)
        Me.lab_Veiculo.Name = "lab_Veiculo"
        Me.lab_Veiculo.Size = New System.Drawing.Size(40, 13)
        Me.lab_Veiculo.TabIndex = 190
        Me.lab_Veiculo.Text = "Veículo"
        '
        'btn_Veiculo
        '
        Me.btn_Veiculo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Veiculo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Veiculo.Name = "btn_Veiculo"
        Me.btn_Veiculo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Veiculo.TabIndex = 33
        Me.btn_Veiculo.TabStop = False
        Me.btn_Veiculo.Text = "..."
        Me.btn_Veiculo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Veiculo.UseVisualStyleBackColor = True
        '
        'lbl_Veiculo
        '
        Me.lbl_Veiculo.AutoSize = True
        Me.lbl_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Veiculo.Location = New System.Drawing.Point(359, 6)
        Me.lbl_Veiculo.Name = "lbl_Veiculo"
        Me.lbl_Veiculo.Size = New System.Drawing.Size(54, 13)
        Me.lbl_Veiculo.TabIndex = 191
        Me.lbl_Veiculo.Text = "VEICULO"
        '
        'pnl_Status
        '
        Me.pnl_Status.Controls.Add(Me.txt_Status)
        Me.pnl_Status.Controls.Add(Me.lab_Status)
        Me.pnl_Status.Controls.Add(Me.btn_Status)
        Me.pnl_Status.Controls.Add(Me.lbl_Status)
        Me.pnl_Status.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Status.Location = New System.Drawing.Point(0, 678)
        Me.pnl_Status.Name = "pnl_Status"
        Me.pnl_Status.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Status.TabIndex = 40
        '
        'txt_Status
        '
        Me.txt_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status.Location = New System.Drawing.Point(272, 3)
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status.TabIndex = 34
        Me.txt_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Status
        '
        Me.lab_Status.AutoSize = True
        Me.lab_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Status.Location = New System.Drawing.Point(222, 7)
        Me.lab_Status.Name = "lab_Status"
        Me.lab_Status.Size = New System.Drawing.Size(38, 13)
        Me.lab_Status.TabIndex = 195
        Me.lab_Status.Text = "Status"
        '
        'btn_Status
        '
        Me.btn_Status.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status.Location = New System.Drawing.Point(332, 2)
        Me.btn_Status.Name = "btn_Status"
        Me.btn_Status.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status.TabIndex = 35
        Me.btn_Status.Text = "..."
        Me.btn_Status.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status.UseVisualStyleBackColor = True
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 192
        Me.lbl_Status.Text = "STATUS"
        '
        'pnl_Localizacao_Estoque_Cadastro
        '
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.txt_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.lab_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.btn_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.lbl_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(0, 702)
        Me.pnl_Localizacao_Estoque_Cadastro.Name = "pnl_Localizacao_Estoque_Cadastro"
        Me.pnl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Localizacao_Estoque_Cadastro.TabIndex = 42
        '
        'txt_Localizacao_Estoque_Cadastro
        '
        Me.txt_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(272, 3)
        Me.txt_Localizacao_Estoque_Cadastro.Name = "txt_Localizacao_Estoque_Cadastro"
        Me.txt_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(60, 21)
        Me.txt_Localizacao_Estoque_Cadastro.TabIndex = 36
        Me.txt_Localizacao_Estoque_Cadastro.Tag = ""
        Me.txt_Localizacao_Estoque_Cadastro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Localizacao_Estoque_Cadastro
        '
        Me.lab_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lab_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(157, 7)
        Me.lab_Localizacao_Estoque_Cadastro.Name = "lab_Localizacao_Estoque_Cadastro"
        Me.lab_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(103, 13)
        Me.lab_Localizacao_Estoque_Cadastro.TabIndex = 198
        Me.lab_Localizacao_Estoque_Cadastro.Tag = ""
        Me.lab_Localizacao_Estoque_Cadastro.Text = "Localização Estoque"
        '
        'btn_Localizacao_Estoque_Cadastro
        '
        Me.btn_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(332, 2)
        Me.btn_Localizacao_Estoque_Cadastro.Name = "btn_Localizacao_Estoque_Cadastro"
        Me.btn_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(25, 23)
        Me.btn_Localizacao_Estoque_Cadastro.TabIndex = 37
        Me.btn_Localizacao_Estoque_Cadastro.Tag = ""
        Me.btn_Localizacao_Estoque_Cadastro.Text = "..."
        Me.btn_Localizacao_Estoque_Cadastro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Localizacao_Estoque_Cadastro.UseVisualStyleBackColor = True
        '
        'lbl_Localizacao_Estoque_Cadastro
        '
        Me.lbl_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lbl_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Localizacao_Estoque_Cadastro.Name = "lbl_Localizacao_Estoque_Cadastro"
        Me.lbl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(138, 13)
        Me.lbl_Localizacao_Estoque_Cadastro.TabIndex = 199
        Me.lbl_Localizacao_Estoque_Cadastro.Text = "LOCALIZACAO ESTOQUE"
        '
        'pnl_Impressora
        '
        Me.pnl_Impressora.Controls.Add(Me.txt_Impressora)
        Me.pnl_Impressora.Controls.Add(Me.lab_Impressora)
        Me.pnl_Impressora.Controls.Add(Me.btn_Impressora)
        Me.pnl_Impressora.Controls.Add(Me.lbl_Impressora)
        Me.pnl_Impressora.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Impressora.Location = New System.Drawing.Point(0, 726)
        Me.pnl_Impressora.Name = "pnl_Impressora"
        Me.pnl_Impressora.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Impressora.TabIndex = 44
        '
        'txt_Impressora
        '
        Me.txt_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Impressora.Location = New System.Drawing.Point(272, 3)
        Me.txt_Impressora.Name = "txt_Impressora"
        Me.txt_Impressora.Size = New System.Drawing.Size(60, 21)
        Me.txt_Impressora.TabIndex = 38
        Me.txt_Impressora.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Impressora
        '
        Me.lab_Impressora.AutoSize = True
        Me.lab_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Impressora.Location = New System.Drawing.Point(177, 7)
        Me.lab_Impressora.Name = "lab_Impressora"
        Me.lab_Impressora.Size = New System.Drawing.Size(83, 13)
        Me.lab_Impressora.TabIndex = 202
        Me.lab_Impressora.Text = "Impressora PDV"
        '
        'btn_Impressora
        '
        Me.btn_Impressora.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Impressora.Location = New System.Drawing.Point(332, 2)
        Me.btn_Impressora.Name = "btn_Impressora"
        Me.btn_Impressora.Size = New System.Drawing.Size(25, 23)
        Me.btn_Impressora.TabIndex = 39
        Me.btn_Impressora.TabStop = False
        Me.btn_Impressora.Text = "..."
        Me.btn_Impressora.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Impressora.UseVisualStyleBackColor = True
        '
        'lbl_Impressora
        '
        Me.lbl_Impressora.AutoSize = True
        Me.lbl_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Impressora.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Impressora.Name = "lbl_Impressora"
        Me.lbl_Impressora.Size = New System.Drawing.Size(81, 13)
        Me.lbl_Impressora.TabIndex = 203
        Me.lbl_Impressora.Text = "IMPRESSORA"
        '
        'pnl_Tecnico
        '
        Me.pnl_Tecnico.Controls.Add(Me.txt_Tecnico)
        Me.pnl_Tecnico.Controls.Add(Me.lab_Tecnico)
        Me.pnl_Tecnico.Controls.Add(Me.lbl_Tecnico)
        Me.pnl_Tecnico.Controls.Add(Me.btn_Tecnico)
        Me.pnl_Tecnico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tecnico.Location = New System.Drawing.Point(0, 750)
        Me.pnl_Tecnico.Name = "pnl_Tecnico"
        Me.pnl_Tecnico.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Tecnico.TabIndex = 46
        '
        'txt_Tecnico
        '
        Me.txt_Tecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tecnico.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tecnico.MaxLength = 9
        Me.txt_Tecnico.Name = "txt_Tecnico"
        Me.txt_Tecnico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tecnico.TabIndex = 40
        Me.txt_Tecnico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tecnico
        '
        Me.lab_Tecnico.AutoSize = True
        Me.lab_Tecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tecnico.Location = New System.Drawing.Point(217, 10)
        Me.lab_Tecnico.Name = "lab_Tecnico"
        Me.lab_Tecnico.Size = New System.Drawing.Size(43, 13)
        Me.lab_Tecnico.TabIndex = 206
        Me.lab_Tecnico.Text = "Técnico"
        '
        'lbl_Tecnico
        '
        Me.lbl_Tecnico.AutoSize = True
        Me.lbl_Tecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tecnico.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tecnico.Name = "lbl_Tecnico"
        Me.lbl_Tecnico.Size = New System.Drawing.Size(54, 13)
        Me.lbl_Tecnico.TabIndex = 207
        Me.lbl_Tecnico.Text = "TECNICO"
        '
        'btn_Tecnico
        '
        Me.btn_Tecnico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tecnico.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tecnico.Name = "btn_Tecnico"
        Me.btn_Tecnico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tecnico.TabIndex = 41
        Me.btn_Tecnico.TabStop = False
        Me.btn_Tecnico.Text = "..."
        Me.btn_Tecnico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tecnico.UseVisualStyleBackColor = True
        '
        'pnl_Fornecedor_Principal
        '
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.txt_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.lab_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.btn_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.lbl_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Fornecedor_Principal.Location = New System.Drawing.Point(0, 774)
        Me.pnl_Fornecedor_Principal.Name = "pnl_Fornecedor_Principal"
        Me.pnl_Fornecedor_Principal.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Fornecedor_Principal.TabIndex = 48
        '
        'txt_Fornecedor_Principal
        '
        Me.txt_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor_Principal.Location = New System.Drawing.Point(272, 3)
        Me.txt_Fornecedor_Principal.Name = "txt_Fornecedor_Principal"
        Me.txt_Fornecedor_Principal.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor_Principal.TabIndex = 42
        Me.txt_Fornecedor_Principal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Fornecedor_Principal
        '
        Me.lab_Fornecedor_Principal.AutoSize = True
        Me.lab_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Fornecedor_Principal.Location = New System.Drawing.Point(156, 7)
        Me.lab_Fornecedor_Principal.Name = "lab_Fornecedor_Principal"
        Me.lab_Fornecedor_Principal.Size = New System.Drawing.Size(104, 13)
        Me.lab_Fornecedor_Principal.TabIndex = 285
        Me.lab_Fornecedor_Principal.Text = "Fornecedor Principal"
        '
        'btn_Fornecedor_Principal
        '
        Me.btn_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor_Principal.Location = New System.Drawing.Point(332, 2)
        Me.btn_Fornecedor_Principal.Name = "btn_Fornecedor_Principal"
        Me.btn_Fornecedor_Principal.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor_Principal.TabIndex = 43
        Me.btn_Fornecedor_Principal.TabStop = False
        Me.btn_Fornecedor_Principal.Text = "..."
        Me.btn_Fornecedor_Principal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor_Principal.UseVisualStyleBackColor = True
        '
        'lbl_Fornecedor_Principal
        '
        Me.lbl_Fornecedor_Principal.AutoSize = True
        Me.lbl_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor_Principal.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Fornecedor_Principal.Name = "lbl_Fornecedor_Principal"
        Me.lbl_Fornecedor_Principal.Size = New System.Drawing.Size(142, 13)
        Me.lbl_Fornecedor_Principal.TabIndex = 286
        Me.lbl_Fornecedor_Principal.Text = "FORNECEDOR PRINCIPAL"
        '
        'pnl_Tipo_Item
        '
        Me.pnl_Tipo_Item.Controls.Add(Me.txt_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.lab_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.btn_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.lbl_Tipo_Item)
        Me.pnl_Tipo_Item.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Item.Location = New System.Drawing.Point(0, 798)
        Me.pnl_Tipo_Item.Name = "pnl_Tipo_Item"
        Me.pnl_Tipo_Item.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Tipo_Item.TabIndex = 50
        '
        'txt_Tipo_Item
        '
        Me.txt_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Item.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Item.MaxLength = 9
        Me.txt_Tipo_Item.Name = "txt_Tipo_Item"
        Me.txt_Tipo_Item.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Item.TabIndex = 44
        Me.txt_Tipo_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tipo_Item
        '
        Me.lab_Tipo_Item.AutoSize = True
        Me.lab_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo_Item.Location = New System.Drawing.Point(208, 7)
        Me.lab_Tipo_Item.Name = "lab_Tipo_Item"
        Me.lab_Tipo_Item.Size = New System.Drawing.Size(52, 13)
        Me.lab_Tipo_Item.TabIndex = 291
        Me.lab_Tipo_Item.Text = "Tipo Item"
        '
        'btn_Tipo_Item
        '
        Me.btn_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Item.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo_Item.Name = "btn_Tipo_Item"
        Me.btn_Tipo_Item.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Item.TabIndex = 45
        Me.btn_Tipo_Item.Text = "..."
        Me.btn_Tipo_Item.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Item.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Item
        '
        Me.lbl_Tipo_Item.AutoSize = True
        Me.lbl_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Item.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tipo_Item.Name = "lbl_Tipo_Item"
        Me.lbl_Tipo_Item.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Tipo_Item.TabIndex = 292
        Me.lbl_Tipo_Item.Text = "TIPO ITEM"
        '
        'pnl_Tipo
        '
        Me.pnl_Tipo.Controls.Add(Me.txt_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.lab_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.btn_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.lbl_Tipo)
        Me.pnl_Tipo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo.Location = New System.Drawing.Point(0, 822)
        Me.pnl_Tipo.Name = "pnl_Tipo"
        Me.pnl_Tipo.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Tipo.TabIndex = 52
        '
        'txt_Tipo
        '
        Me.txt_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo.Name = "txt_Tipo"
        Me.txt_Tipo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo.TabIndex = 46
        Me.txt_Tipo.Tag = "tag_tipo"
        Me.txt_Tipo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tipo
        '
        Me.lab_Tipo.AutoSize = True
        Me.lab_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo.Location = New System.Drawing.Point(192, 7)
        Me.lab_Tipo.Name = "lab_Tipo"
        Me.lab_Tipo.Size = New System.Drawing.Size(68, 13)
        Me.lab_Tipo.TabIndex = 297
        Me.lab_Tipo.Tag = "tag_tipo"
        Me.lab_Tipo.Text = "Tipo Produto"
        '
        'btn_Tipo
        '
        Me.btn_Tipo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo.Name = "btn_Tipo"
        Me.btn_Tipo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo.TabIndex = 47
        Me.btn_Tipo.Tag = "tag_tipo"
        Me.btn_Tipo.Text = "..."
        Me.btn_Tipo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo.UseVisualStyleBackColor = True
        '
        'lbl_Tipo
        '
        Me.lbl_Tipo.AutoSize = True
        Me.lbl_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tipo.Name = "lbl_Tipo"
        Me.lbl_Tipo.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Tipo.TabIndex = 298
        Me.lbl_Tipo.Text = "TIPO"
        '
        'pnl_Tipo_Entidade
        '
        Me.pnl_Tipo_Entidade.Controls.Add(Me.txt_Tipo_Entidade)
        Me.pnl_Tipo_Entidade.Controls.Add(Me.lab_Tipo_Entidade)
        Me.pnl_Tipo_Entidade.Controls.Add(Me.btn_Tipo_Entidade)
        Me.pnl_Tipo_Entidade.Controls.Add(Me.lbl_Tipo_Entidade)
        Me.pnl_Tipo_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Entidade.Location = New System.Drawing.Point(0, 846)
        Me.pnl_Tipo_Entidade.Name = "pnl_Tipo_Entidade"
        Me.pnl_Tipo_Entidade.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Tipo_Entidade.TabIndex = 54
        '
        'txt_Tipo_Entidade
        '
        Me.txt_Tipo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Entidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Entidade.Name = "txt_Tipo_Entidade"
        Me.txt_Tipo_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Entidade.TabIndex = 48
        Me.txt_Tipo_Entidade.Tag = ""
        Me.txt_Tipo_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tipo_Entidade
        '
        Me.lab_Tipo_Entidade.AutoSize = True
        Me.lab_Tipo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo_Entidade.Location = New System.Drawing.Point(188, 7)
        Me.lab_Tipo_Entidade.Name = "lab_Tipo_Entidade"
        Me.lab_Tipo_Entidade.Size = New System.Drawing.Size(72, 13)
        Me.lab_Tipo_Entidade.TabIndex = 313
        Me.lab_Tipo_Entidade.Tag = ""
        Me.lab_Tipo_Entidade.Text = "Tipo Entidade"
        '
        'btn_Tipo_Entidade
        '
        Me.btn_Tipo_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Entidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo_Entidade.Name = "btn_Tipo_Entidade"
        Me.btn_Tipo_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Entidade.TabIndex = 49
        Me.btn_Tipo_Entidade.TabStop = False
        Me.btn_Tipo_Entidade.Tag = ""
        Me.btn_Tipo_Entidade.Text = "..."
        Me.btn_Tipo_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Entidade.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Entidade
        '
        Me.lbl_Tipo_Entidade.AutoSize = True
        Me.lbl_Tipo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Entidade.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tipo_Entidade.Name = "lbl_Tipo_Entidade"
        Me.lbl_Tipo_Entidade.Size = New System.Drawing.Size(92, 13)
        Me.lbl_Tipo_Entidade.TabIndex = 314
        Me.lbl_Tipo_Entidade.Text = "TIPO ENTIDADE"
        '
        'pnl_Status_Situacao
        '
        Me.pnl_Status_Situacao.Controls.Add(Me.txt_Status_Situacao)
        Me.pnl_Status_Situacao.Controls.Add(Me.lab_Status_Situacao)
        Me.pnl_Status_Situacao.Controls.Add(Me.lbl_Status_Situacao)
        Me.pnl_Status_Situacao.Controls.Add(Me.btn_Status_Situacao)
        Me.pnl_Status_Situacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Status_Situacao.Location = New System.Drawing.Point(0, 870)
        Me.pnl_Status_Situacao.Name = "pnl_Status_Situacao"
        Me.pnl_Status_Situacao.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Status_Situacao.TabIndex = 56
        '
        'txt_Status_Situacao
        '
        Me.txt_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status_Situacao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Status_Situacao.MaxLength = 9
        Me.txt_Status_Situacao.Name = "txt_Status_Situacao"
        Me.txt_Status_Situacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status_Situacao.TabIndex = 50
        Me.txt_Status_Situacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Status_Situacao
        '
        Me.lab_Status_Situacao.AutoSize = True
        Me.lab_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Status_Situacao.Location = New System.Drawing.Point(212, 7)
        Me.lab_Status_Situacao.Name = "lab_Status_Situacao"
        Me.lab_Status_Situacao.Size = New System.Drawing.Size(48, 13)
        Me.lab_Status_Situacao.TabIndex = 302
        Me.lab_Status_Situacao.Text = "Situação"
        '
        'lbl_Status_Situacao
        '
        Me.lbl_Status_Situacao.AutoSize = True
        Me.lbl_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status_Situacao.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Status_Situacao.Name = "lbl_Status_Situacao"
        Me.lbl_Status_Situacao.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Status_Situacao.TabIndex = 301
        Me.lbl_Status_Situacao.Text = "SITUACAO"
        '
        'btn_Status_Situacao
        '
        Me.btn_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status_Situacao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Status_Situacao.Name = "btn_Status_Situacao"
        Me.btn_Status_Situacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status_Situacao.TabIndex = 51
        Me.btn_Status_Situacao.TabStop = False
        Me.btn_Status_Situacao.Text = "..."
        Me.btn_Status_Situacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status_Situacao.UseVisualStyleBackColor = True
        '
        'pnl_Tipo_Embalagem
        '
        Me.pnl_Tipo_Embalagem.Controls.Add(Me.txt_Tipo_Embalagem)
        Me.pnl_Tipo_Embalagem.Controls.Add(Me.lab_Tipo_Embalagem)
        Me.pnl_Tipo_Embalagem.Controls.Add(Me.lbl_Tipo_Embalagem)
        Me.pnl_Tipo_Embalagem.Controls.Add(Me.btn_Tipo_Embalagem)
        Me.pnl_Tipo_Embalagem.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Embalagem.Location = New System.Drawing.Point(0, 894)
        Me.pnl_Tipo_Embalagem.Name = "pnl_Tipo_Embalagem"
        Me.pnl_Tipo_Embalagem.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Tipo_Embalagem.TabIndex = 58
        '
        'txt_Tipo_Embalagem
        '
        Me.txt_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Embalagem.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Embalagem.Name = "txt_Tipo_Embalagem"
        Me.txt_Tipo_Embalagem.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Embalagem.TabIndex = 52
        Me.txt_Tipo_Embalagem.Tag = ""
        Me.txt_Tipo_Embalagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    End Sub

End Class
