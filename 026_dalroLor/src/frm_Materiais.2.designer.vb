Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais))
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        Me.btn_Gerar_Codigo_Barra.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Codigo_Barra.Image = CType(resources.GetObject("btn_Gerar_Codigo_Barra.Image"), System.Drawing.Image)
        Me.btn_Gerar_Codigo_Barra.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Codigo_Barra.Name = "btn_Gerar_Codigo_Barra"
        Me.btn_Gerar_Codigo_Barra.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Codigo_Barra.ToolTipText = "Gerar Códigos de Barras [Produtos sem Códigos de Barras]"
        Me.btn_Simulador_Venda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Simulador_Venda.Image = CType(resources.GetObject("btn_Simulador_Venda.Image"), System.Drawing.Image)
        Me.btn_Simulador_Venda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Simulador_Venda.Name = "btn_Simulador_Venda"
        Me.btn_Simulador_Venda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Simulador_Venda.Text = "Simulador de Venda"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(168, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Tag = ""
        Me.Label1.Text = "Código"
        '
        'txt_Material
        '
        Me.txt_Material.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Material.Location = New System.Drawing.Point(232, 49)
        Me.txt_Material.MaxLength = 120
        Me.txt_Material.Name = "txt_Material"
        Me.txt_Material.Size = New System.Drawing.Size(570, 21)
        Me.txt_Material.TabIndex = 2
        Me.txt_Material.Tag = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(159, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Tag = ""
        Me.Label2.Text = "Material"
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(319, 125)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 38
        Me.lbl_SubGrupo.Tag = ""
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(292, 120)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 7
        Me.btn_SubGrupo.Tag = ""
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(232, 121)
        Me.txt_SubGrupo.MaxLength = 9
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 6
        Me.txt_SubGrupo.Tag = ""
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(121, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 13)
        Me.Label7.TabIndex = 40
        Me.Label7.Tag = ""
        Me.Label7.Text = "Material Venda"
        '
        'txt_Material_Venda
        '
        Me.txt_Material_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Material_Venda.Location = New System.Drawing.Point(232, 73)
        Me.txt_Material_Venda.MaxLength = 120
        Me.txt_Material_Venda.Name = "txt_Material_Venda"
        Me.txt_Material_Venda.Size = New System.Drawing.Size(570, 21)
        Me.txt_Material_Venda.TabIndex = 3
        Me.txt_Material_Venda.Tag = ""
        '
        'lbl_Unidade
        '
        Me.lbl_Unidade.AutoSize = True
        Me.lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade.Location = New System.Drawing.Point(319, 101)
        Me.lbl_Unidade.Name = "lbl_Unidade"
        Me.lbl_Unidade.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Unidade.TabIndex = 44
        Me.lbl_Unidade.Tag = ""
        Me.lbl_Unidade.Text = "UNIDADE"
        '
        'btn_Unidade
        '
        Me.btn_Unidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Unidade.Location = New System.Drawing.Point(292, 96)
        Me.btn_Unidade.Name = "btn_Unidade"
        Me.btn_Unidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Unidade.TabIndex = 5
        Me.btn_Unidade.Tag = ""
        Me.btn_Unidade.Text = "..."
        Me.btn_Unidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Unidade.UseVisualStyleBackColor = True
        '
        'txt_Unidade
        '
        Me.txt_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Unidade.Location = New System.Drawing.Point(232, 97)
        Me.txt_Unidade.MaxLength = 9
        Me.txt_Unidade.Name = "txt_Unidade"
        Me.txt_Unidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Unidade.TabIndex = 4
        Me.txt_Unidade.Tag = ""
        Me.txt_Unidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(321, 7)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 48
        Me.lbl_Marca.Text = "MARCA"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(294, 2)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 7
        Me.btn_Marca.Tag = "tag_marca"
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(234, 3)
        Me.txt_Marca.MaxLength = 9
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 6
        Me.txt_Marca.Tag = "tag_marca"
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Tipo_Item
        '
        Me.lbl_Tipo_Item.AutoSize = True
        Me.lbl_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Item.Location = New System.Drawing.Point(319, 149)
        Me.lbl_Tipo_Item.Name = "lbl_Tipo_Item"
        Me.lbl_Tipo_Item.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Tipo_Item.TabIndex = 52
        Me.lbl_Tipo_Item.Tag = ""
        Me.lbl_Tipo_Item.Text = "TIPO ITEM"
        '
        'btn_Tipo_Item
        '
        Me.btn_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Item.Location = New System.Drawing.Point(292, 144)
        Me.btn_Tipo_Item.Name = "btn_Tipo_Item"
        Me.btn_Tipo_Item.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Item.TabIndex = 9
        Me.btn_Tipo_Item.Tag = ""
        Me.btn_Tipo_Item.Text = "..."
        Me.btn_Tipo_Item.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Item.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(151, 149)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 13)
        Me.Label12.TabIndex = 51
        Me.Label12.Tag = ""
        Me.Label12.Text = "Tipo Item"
        '
        'txt_Tipo_Item
        '
        Me.txt_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Item.Location = New System.Drawing.Point(232, 145)
        Me.txt_Tipo_Item.MaxLength = 9
        Me.txt_Tipo_Item.Name = "txt_Tipo_Item"
        Me.txt_Tipo_Item.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Item.TabIndex = 8
        Me.txt_Tipo_Item.Tag = ""
        Me.txt_Tipo_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_DUF
        '
        Me.lbl_CME_DUF.AutoSize = True
        Me.lbl_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_DUF.Location = New System.Drawing.Point(321, 7)
        Me.lbl_CME_DUF.Name = "lbl_CME_DUF"
        Me.lbl_CME_DUF.Size = New System.Drawing.Size(94, 13)
        Me.lbl_CME_DUF.TabIndex = 56
        Me.lbl_CME_DUF.Text = "CME DENTRO UF"
        '
        'btn_CME_FUF
        '
        Me.btn_CME_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_FUF.Location = New System.Drawing.Point(294, 2)
        Me.btn_CME_FUF.Name = "btn_CME_FUF"
        Me.btn_CME_FUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_FUF.TabIndex = 2
        Me.btn_CME_FUF.Tag = "tag_cme_fuf"
        Me.btn_CME_FUF.Text = "..."
        Me.btn_CME_FUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_FUF.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(123, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 55
        Me.Label15.Tag = "tag_cme_fuf"
        Me.Label15.Text = "Natureza Fora UF"
        '
        'txt_CME_DUF
        '
        Me.txt_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_DUF.Location = New System.Drawing.Point(234, 3)
        Me.txt_CME_DUF.MaxLength = 9
        Me.txt_CME_DUF.Name = "txt_CME_DUF"
        Me.txt_CME_DUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_DUF.TabIndex = 2
        Me.txt_CME_DUF.Tag = "tag_cme_duf"
        Me.txt_CME_DUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_FUF
        '
        Me.lbl_CME_FUF.AutoSize = True
        Me.lbl_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_FUF.Location = New System.Drawing.Point(321, 7)
        Me.lbl_CME_FUF.Name = "lbl_CME_FUF"
        Me.lbl_CME_FUF.Size = New System.Drawing.Size(80, 13)
        Me.lbl_CME_FUF.TabIndex = 60
        Me.lbl_CME_FUF.Text = "CME FORA UF"
        '
        'btn_CME_DUF
        '
        Me.btn_CME_DUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_DUF.Location = New System.Drawing.Point(294, 2)
        Me.btn_CME_DUF.Name = "btn_CME_DUF"
        Me.btn_CME_DUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_DUF.TabIndex = 3
        Me.btn_CME_DUF.Tag = "tag_cme_duf"
        Me.btn_CME_DUF.Text = "..."
        Me.btn_CME_DUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_DUF.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(112, 7)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 59
        Me.Label17.Tag = "tag_cme_duf"
        Me.Label17.Text = "Natureza Dentro UF"
        '
        'txt_CME_FUF
        '
        Me.txt_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_FUF.Location = New System.Drawing.Point(234, 3)
        Me.txt_CME_FUF.MaxLength = 9
        Me.txt_CME_FUF.Name = "txt_CME_FUF"
        Me.txt_CME_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_FUF.TabIndex = 1
        Me.txt_CME_FUF.Tag = "tag_cme_fuf"
        Me.txt_CME_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Genero
        '
        Me.lbl_Genero.AutoSize = True
        Me.lbl_Genero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Genero.Location = New System.Drawing.Point(319, 172)
        Me.lbl_Genero.Name = "lbl_Genero"
        Me.lbl_Genero.Size = New System.Drawing.Size(50, 13)
        Me.lbl_Genero.TabIndex = 64
        Me.lbl_Genero.Tag = ""
        Me.lbl_Genero.Text = "GENERO"
        '
        'btn_Genero
        '
        Me.btn_Genero.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Genero.Location = New System.Drawing.Point(292, 167)
        Me.btn_Genero.Name = "btn_Genero"
        Me.btn_Genero.Size = New System.Drawing.Size(25, 23)
        Me.btn_Genero.TabIndex = 11
        Me.btn_Genero.Tag = ""
        Me.btn_Genero.Text = "..."
        Me.btn_Genero.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Genero.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(165, 172)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(48, 13)
        Me.Label19.TabIndex = 63
        Me.Label19.Tag = ""
        Me.Label19.Text = "Gênero"
        '
        'txt_Genero
        '
        Me.txt_Genero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Genero.Location = New System.Drawing.Point(232, 168)
        Me.txt_Genero.MaxLength = 9
        Me.txt_Genero.Name = "txt_Genero"
        Me.txt_Genero.Size = New System.Drawing.Size(60, 21)
        Me.txt_Genero.TabIndex = 10
        Me.txt_Genero.Tag = ""
        Me.txt_Genero.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_CodBarras
        '
        Me.txt_CodBarras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodBarras.Location = New System.Drawing.Point(234, 3)
        Me.txt_CodBarras.MaxLength = 20
        Me.txt_CodBarras.Name = "txt_CodBarras"
        Me.txt_CodBarras.Size = New System.Drawing.Size(135, 21)
        Me.txt_CodBarras.TabIndex = 18
        Me.txt_CodBarras.Tag = "tag_codbarras"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(141, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(74, 13)
        Me.Label10.TabIndex = 70
        Me.Label10.Tag = "tag_codbarras"
        Me.Label10.Text = "Código Barras"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(138, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 13)
        Me.Label18.TabIndex = 74
        Me.Label18.Tag = "tag_ex"
        Me.Label18.Text = "Código EX TIPI"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txt_EX
        '
        Me.txt_EX.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EX.Location = New System.Drawing.Point(234, 3)
        Me.txt_EX.MaxLength = 3
        Me.txt_EX.Name = "txt_EX"
        Me.txt_EX.Size = New System.Drawing.Size(60, 21)
        Me.txt_EX.TabIndex = 22
        Me.txt_EX.Tag = "tag_ex"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(120, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 13)
        Me.Label20.TabIndex = 76
        Me.Label20.Tag = "tag_codidentificacao"
        Me.Label20.Text = "Cód. Identificação"
        '
        'txt_CodIdentificacao
        '
        Me.txt_CodIdentificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodIdentificacao.Location = New System.Drawing.Point(234, 3)
        Me.txt_CodIdentificacao.MaxLength = 50
        Me.txt_CodIdentificacao.Name = "txt_CodIdentificacao"
        Me.txt_CodIdentificacao.Size = New System.Drawing.Size(135, 21)
        Me.txt_CodIdentificacao.TabIndex = 19
        Me.txt_CodIdentificacao.Tag = "tag_codidentificacao"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(130, 7)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(85, 13)
        Me.Label21.TabIndex = 87
        Me.Label21.Tag = "tag_nrestoque_maximo"
        Me.Label21.Text = "Estoque Máximo"
        '
        'txt_NrEstoque_Maximo
        '
        Me.txt_NrEstoque_Maximo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrEstoque_Maximo.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrEstoque_Maximo.Name = "txt_NrEstoque_Maximo"
        Me.txt_NrEstoque_Maximo.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrEstoque_Maximo.TabIndex = 24
        Me.txt_NrEstoque_Maximo.Tag = "tag_nrestoque_maximo"
        Me.txt_NrEstoque_Maximo.Text = "0,00"
        Me.txt_NrEstoque_Maximo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(134, 7)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(81, 13)
        Me.Label22.TabIndex = 86
        Me.Label22.Tag = "tag_nrestoque_minimo"
        Me.Label22.Text = "Estoque Mínimo"
        '
        'txt_NrEstoque_Minimo
        '
        Me.txt_NrEstoque_Minimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrEstoque_Minimo.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrEstoque_Minimo.Name = "txt_NrEstoque_Minimo"
        Me.txt_NrEstoque_Minimo.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrEstoque_Minimo.TabIndex = 23
        Me.txt_NrEstoque_Minimo.Tag = "tag_nrestoque_minimo"
        Me.txt_NrEstoque_Minimo.Text = "0,00"
        Me.txt_NrEstoque_Minimo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(110, 7)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(105, 13)
        Me.Label23.TabIndex = 95
        Me.Label23.Tag = "tag_prmargem_st"
        Me.Label23.Text = "% Margem ST - MVA"
        '
        'txt_PrMargem_ST
        '
        Me.txt_PrMargem_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMargem_ST.Location = New System.Drawing.Point(234, 3)
        Me.txt_PrMargem_ST.Name = "txt_PrMargem_ST"
        Me.txt_PrMargem_ST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMargem_ST.TabIndex = 28
        Me.txt_PrMargem_ST.Tag = "tag_prmargem_st"
        Me.txt_PrMargem_ST.Text = "0,00"
        Me.txt_PrMargem_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(149, 7)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(66, 13)
        Me.Label24.TabIndex = 94
        Me.Label24.Tag = "tag_nrpeso_bruto"
        Me.Label24.Text = "Peso Líquido"
        '
        'txt_NrPeso_Liquido
        '
        Me.txt_NrPeso_Liquido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Liquido.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrPeso_Liquido.Name = "txt_NrPeso_Liquido"
        Me.txt_NrPeso_Liquido.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Liquido.TabIndex = 27
        Me.txt_NrPeso_Liquido.Tag = "tag_nrpeso_bruto"
        Me.txt_NrPeso_Liquido.Text = "0,00"
        Me.txt_NrPeso_Liquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrPeso_Bruto
        '
        Me.txt_NrPeso_Bruto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Bruto.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrPeso_Bruto.Name = "txt_NrPeso_Bruto"
        Me.txt_NrPeso_Bruto.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Bruto.TabIndex = 26
        Me.txt_NrPeso_Bruto.Tag = "tag_nrpeso_bruto"
        Me.txt_NrPeso_Bruto.Text = "0,00"
        Me.txt_NrPeso_Bruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(118, 7)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(97, 13)
        Me.Label26.TabIndex = 90
        Me.Label26.Tag = "tag_nrdias_reposicao"
        Me.Label26.Text = "Nr. Dias Reposição"
        '
        'txt_NrDias_Reposicao
        '
        Me.txt_NrDias_Reposicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDias_Reposicao.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrDias_Reposicao.Name = "txt_NrDias_Reposicao"
        Me.txt_NrDias_Reposicao.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDias_Reposicao.TabIndex = 25
        Me.txt_NrDias_Reposicao.Tag = "tag_nrdias_reposicao"
        Me.txt_NrDias_Reposicao.Text = "0,00"
        Me.txt_NrDias_Reposicao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(149, 7)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(66, 13)
        Me.Label27.TabIndex = 111
        Me.Label27.Tag = "tag_prcomissao"
        Me.Label27.Text = "% Comissão"
        '
        'txt_PrComissao
        '
        Me.txt_PrComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrComissao.Location = New System.Drawing.Point(234, 3)
        Me.txt_PrComissao.Name = "txt_PrComissao"
        Me.txt_PrComissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrComissao.TabIndex = 41
        Me.txt_PrComissao.Tag = "tag_prcomissao"
        Me.txt_PrComissao.Text = "0,00"
        Me.txt_PrComissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_VlVendaMinimo
        '
        Me.label_VlVendaMinimo.AutoSize = True
        Me.label_VlVendaMinimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_VlVendaMinimo.Location = New System.Drawing.Point(116, 7)
        Me.label_VlVendaMinimo.Name = "label_VlVendaMinimo"
        Me.label_VlVendaMinimo.Size = New System.Drawing.Size(99, 13)
        Me.label_VlVendaMinimo.TabIndex = 110
        Me.label_VlVendaMinimo.Tag = "tag_vlvenda_minimo"
        Me.label_VlVendaMinimo.Text = "Valor Mínimo Venda"
        '
        'txt_VlVenda_Minimo
        '
        Me.txt_VlVenda_Minimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlVenda_Minimo.Location = New System.Drawing.Point(234, 3)
        Me.txt_VlVenda_Minimo.Name = "txt_VlVenda_Minimo"
        Me.txt_VlVenda_Minimo.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlVenda_Minimo.TabIndex = 35
        Me.txt_VlVenda_Minimo.Tag = "tag_vlvenda_minimo"
        Me.txt_VlVenda_Minimo.Text = "0,00"
        Me.txt_VlVenda_Minimo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(139, 196)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(74, 13)
        Me.Label29.TabIndex = 107
        Me.Label29.Tag = ""
        Me.Label29.Text = "Valor Venda"
        '
        'txt_VlVenda
        '
        Me.txt_VlVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlVenda.Location = New System.Drawing.Point(232, 191)
        Me.txt_VlVenda.Name = "txt_VlVenda"
        Me.txt_VlVenda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlVenda.TabIndex = 12
        Me.txt_VlVenda.Tag = ""
        Me.txt_VlVenda.Text = "0,00"
        Me.txt_VlVenda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_VlReposicao
        '
        Me.label_VlReposicao.AutoSize = True
        Me.label_VlReposicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_VlReposicao.Location = New System.Drawing.Point(132, 7)
        Me.label_VlReposicao.Name = "label_VlReposicao"
        Me.label_VlReposicao.Size = New System.Drawing.Size(83, 13)
        Me.label_VlReposicao.TabIndex = 106
        Me.label_VlReposicao.Tag = "tag_vlreposicao"
        Me.label_VlReposicao.Text = "Valor Reposição"
        '
        'txt_VlReposicao
        '
        Me.txt_VlReposicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlReposicao.Location = New System.Drawing.Point(234, 3)
        Me.txt_VlReposicao.Name = "txt_VlReposicao"
        Me.txt_VlReposicao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlReposicao.TabIndex = 34
        Me.txt_VlReposicao.Tag = "tag_vlreposicao"
        Me.txt_VlReposicao.Text = "0,00"
        Me.txt_VlReposicao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(154, 7)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(61, 13)
        Me.Label32.TabIndex = 103
        Me.Label32.Tag = "tag_prfunrural"
        Me.Label32.Text = "% Funrural"
        '
        'txt_PrFunrural
        '
        Me.txt_PrFunrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrFunrural.Location = New System.Drawing.Point(234, 3)
        Me.txt_PrFunrural.Name = "txt_PrFunrural"
        Me.txt_PrFunrural.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrFunrural.TabIndex = 33
        Me.txt_PrFunrural.Tag = "tag_prfunrural"
        Me.txt_PrFunrural.Text = "0,00"
        Me.txt_PrFunrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(117, 7)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(98, 13)
        Me.Label33.TabIndex = 102
        Me.Label33.Tag = "tag_pricms_duf"
        Me.Label33.Text = "% ICMS Dentro UF"
        '
        'txt_PrICMS_DUF
        '
        Me.txt_PrICMS_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrICMS_DUF.Location = New System.Drawing.Point(234, 3)
        Me.txt_PrICMS_DUF.Name = "txt_PrICMS_DUF"
        Me.txt_PrICMS_DUF.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrICMS_DUF.TabIndex = 32
        Me.txt_PrICMS_DUF.Tag = "tag_pricms_duf"
        Me.txt_PrICMS_DUF.Text = "0,00"
        Me.txt_PrICMS_DUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(180, 7)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(35, 13)
        Me.Label34.TabIndex = 99
        Me.Label34.Tag = "tag_pripi"
        Me.Label34.Text = "% IPI"
        '
        'txt_PrIPI
        '
        Me.txt_PrIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrIPI.Location = New System.Drawing.Point(234, 3)
        Me.txt_PrIPI.Name = "txt_PrIPI"
        Me.txt_PrIPI.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrIPI.TabIndex = 31
        Me.txt_PrIPI.Tag = "tag_pripi"
        Me.txt_PrIPI.Text = "0,00"
        Me.txt_PrIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(143, 7)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(72, 13)
        Me.Label36.TabIndex = 98
        Me.Label36.Tag = "tag_prred_icms"
        Me.Label36.Text = "% Red. ICMS"
        '
        'txt_PrRed_ICMS
        '
        Me.txt_PrRed_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrRed_ICMS.Location = New System.Drawing.Point(234, 3)
        Me.txt_PrRed_ICMS.Name = "txt_PrRed_ICMS"
        Me.txt_PrRed_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrRed_ICMS.TabIndex = 30
        Me.txt_PrRed_ICMS.Tag = "tag_prred_icms"
        Me.txt_PrRed_ICMS.Text = "0,0000"
        Me.txt_PrRed_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(179, 7)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(36, 13)
        Me.Label37.TabIndex = 113
        Me.Label37.Tag = "tag_nrindice"
        Me.Label37.Text = "Índice"
        '
        'txt_NrIndice
        '
        Me.txt_NrIndice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrIndice.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrIndice.Name = "txt_NrIndice"
        Me.txt_NrIndice.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrIndice.TabIndex = 42
        Me.txt_NrIndice.Tag = "tag_nrindice"
        Me.txt_NrIndice.Text = "0,00"
        Me.txt_NrIndice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_Apagar
        '
        Me.btn_Apagar.Location = New System.Drawing.Point(467, 123)
        Me.btn_Apagar.Name = "btn_Apagar"
        Me.btn_Apagar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Apagar.TabIndex = 106
        Me.btn_Apagar.Text = "Apagar"
        Me.btn_Apagar.UseVisualStyleBackColor = True
        '
        'btn_Localizar
        '
        Me.btn_Localizar.Location = New System.Drawing.Point(467, 148)
        Me.btn_Localizar.Name = "btn_Localizar"
        Me.btn_Localizar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Localizar.TabIndex = 107
        Me.btn_Localizar.Text = "Localizar"
        Me.btn_Localizar.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(234, 6)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(56, 13)
        Me.Label38.TabIndex = 117
        Me.Label38.Tag = "tag_Logotipo"
        Me.Label38.Text = "Logotipo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(176, 219)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 122
        Me.Label3.Tag = ""
        Me.Label3.Text = "Ativo"
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(232, 215)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 13
        Me.cmb_Ativo.Tag = ""
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(144, 7)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(71, 13)
        Me.Label39.TabIndex = 124
        Me.Label39.Tag = "tag_Isento_Cofins"
        Me.Label39.Text = "Isento Cofins"
        '
        'cmb_IsentoCofins
        '
        Me.cmb_IsentoCofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IsentoCofins.FormattingEnabled = True
        Me.cmb_IsentoCofins.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_IsentoCofins.Location = New System.Drawing.Point(234, 3)
        Me.cmb_IsentoCofins.Name = "cmb_IsentoCofins"
        Me.cmb_IsentoCofins.Size = New System.Drawing.Size(60, 21)
        Me.cmb_IsentoCofins.TabIndex = 73
        Me.cmb_IsentoCofins.Tag = "tag_Isento_Cofins"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(161, 7)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(54, 13)
        Me.Label40.TabIndex = 126
        Me.Label40.Tag = "tag_Isento_pis"
        Me.Label40.Text = "Isento Pis"
        '
        'cmb_IsentoPis
        '
        Me.cmb_IsentoPis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IsentoPis.FormattingEnabled = True
        Me.cmb_IsentoPis.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_IsentoPis.Location = New System.Drawing.Point(234, 3)
        Me.cmb_IsentoPis.Name = "cmb_IsentoPis"
        Me.cmb_IsentoPis.Size = New System.Drawing.Size(60, 21)
        Me.cmb_IsentoPis.TabIndex = 74
        Me.cmb_IsentoPis.Tag = "tag_Isento_pis"
        '
        'lbl_CaminhoImagem
        '
        Me.lbl_CaminhoImagem.AutoSize = True
        Me.lbl_CaminhoImagem.Location = New System.Drawing.Point(234, 174)
        Me.lbl_CaminhoImagem.Name = "lbl_CaminhoImagem"
        Me.lbl_CaminhoImagem.Size = New System.Drawing.Size(48, 13)
        Me.lbl_CaminhoImagem.TabIndex = 67
        Me.lbl_CaminhoImagem.Text = "Caminho"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(118, 7)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(97, 13)
        Me.Label41.TabIndex = 129
        Me.Label41.Tag = "tag_Origem"
        Me.Label41.Text = "Origem Mercadoria"
        '
        'cmb_Origem
        '
        Me.cmb_Origem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Origem.FormattingEnabled = True
        Me.cmb_Origem.Items.AddRange(New Object() {"0 – Nacional", "1 – Estrangeira – Importação direta", "2 – Estrangeira – Adquirida no mercado interno", "3 – Nacional, mercadoria ou bem com Conteúdo de Importação superior a  40% (quarenta por cento)", "4 – Nacional, cuja produção tenha sido feita em conformidade com os processos produtivos básicos de que tratam o Decreto-Lei nº 288/67, e as Leis nºs 8.248/91, 8.387/91, 10.176/01 e 11.484/07", "5 – Nacional, mercadoria ou bem com Conteúdo de Importação inferior ou igual a 40% (quarenta por cento)", "6 – Estrangeira - Importação direta, sem similar nacional, constante em lista de Resolução CAMEX", "7 – Estrangeira - Adquirida no mercado interno, sem similar nacional, constante em lista de Resolução CAMEX", "8 – Nacional, mercadoria ou bem com Conteúdo de Importação superior a 70% (setenta por cento)"})
        Me.cmb_Origem.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Origem.Name = "cmb_Origem"
        Me.cmb_Origem.Size = New System.Drawing.Size(795, 21)
        Me.cmb_Origem.TabIndex = 80
        Me.cmb_Origem.Tag = "tag_Origem"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(77, 17)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(123, 13)
        Me.Label42.TabIndex = 131
        Me.Label42.Tag = ""
        Me.Label42.Text = "Entra EFD Contribuições"
        '
        'cmb_Dacon
        '
        Me.cmb_Dacon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Dacon.FormattingEnabled = True
        Me.cmb_Dacon.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Dacon.Location = New System.Drawing.Point(222, 12)
        Me.cmb_Dacon.Name = "cmb_Dacon"
        Me.cmb_Dacon.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Dacon.TabIndex = 0
        Me.cmb_Dacon.Tag = ""
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(134, 7)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(81, 13)
        Me.Label44.TabIndex = 137
        Me.Label44.Tag = "tag_Incentivo_Fiscal"
        Me.Label44.Text = "Incentivo Fiscal"
        '
        'cmb_Incentivo_Fiscal
        '
        Me.cmb_Incentivo_Fiscal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Incentivo_Fiscal.FormattingEnabled = True
        Me.cmb_Incentivo_Fiscal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Incentivo_Fiscal.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Incentivo_Fiscal.Name = "cmb_Incentivo_Fiscal"
        Me.cmb_Incentivo_Fiscal.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Incentivo_Fiscal.TabIndex = 75
        Me.cmb_Incentivo_Fiscal.Tag = "tag_Incentivo_Fiscal"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(232, 25)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        Me.txt_Codigo.Tag = ""
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.Location = New System.Drawing.Point(94, 6)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(121, 13)
        Me.Label90.TabIndex = 321
        Me.Label90.Tag = "tag_NrMetro_Quadrado_Minimo"
        Me.Label90.Text = "Metro Quadrado Mínimo"
        '
        'txt_NrMetro_Quadrado_Minimo
        '
        Me.txt_NrMetro_Quadrado_Minimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMetro_Quadrado_Minimo.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrMetro_Quadrado_Minimo.Name = "txt_NrMetro_Quadrado_Minimo"
        Me.txt_NrMetro_Quadrado_Minimo.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrMetro_Quadrado_Minimo.TabIndex = 88
        Me.txt_NrMetro_Quadrado_Minimo.Tag = "tag_NrAltura_Minima"
        Me.txt_NrMetro_Quadrado_Minimo.Text = "0,00"
        Me.txt_NrMetro_Quadrado_Minimo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.Location = New System.Drawing.Point(144, 6)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(71, 13)
        Me.Label88.TabIndex = 319
        Me.Label88.Tag = "tag_NrAltura_Minima"
        Me.Label88.Text = "Altura Mínima"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.Location = New System.Drawing.Point(136, 6)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(79, 13)
        Me.Label89.TabIndex = 318
        Me.Label89.Tag = "tag_NrLargura_Minima"
        Me.Label89.Text = "Largura Mínima"
        '
        'txt_NrLargura_Minima
        '
        Me.txt_NrLargura_Minima.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrLargura_Minima.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrLargura_Minima.Name = "txt_NrLargura_Minima"
        Me.txt_NrLargura_Minima.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrLargura_Minima.TabIndex = 85
        Me.txt_NrLargura_Minima.Tag = "tag_NrLargura_Minima"
        Me.txt_NrLargura_Minima.Text = "0,00"
        Me.txt_NrLargura_Minima.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrAltura_Minima
        '
        Me.txt_NrAltura_Minima.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAltura_Minima.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrAltura_Minima.Name = "txt_NrAltura_Minima"
        Me.txt_NrAltura_Minima.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAltura_Minima.TabIndex = 86
        Me.txt_NrAltura_Minima.Tag = "tag_NrAltura_Minima"
        Me.txt_NrAltura_Minima.Text = "0,00"
        Me.txt_NrAltura_Minima.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(78, 7)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(137, 13)
        Me.Label87.TabIndex = 315
        Me.Label87.Tag = "tag_Calcular_MTQuadrado"
        Me.Label87.Text = "Calcular Metros Quadrados"
        '
        'cmb_Calcular_MTQuadrado
        '
        Me.cmb_Calcular_MTQuadrado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calcular_MTQuadrado.FormattingEnabled = True
        Me.cmb_Calcular_MTQuadrado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Calcular_MTQuadrado.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Calcular_MTQuadrado.Name = "cmb_Calcular_MTQuadrado"
        Me.cmb_Calcular_MTQuadrado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Calcular_MTQuadrado.TabIndex = 83
        Me.cmb_Calcular_MTQuadrado.Tag = "tag_Calcular_MTQuadrado"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(55, 6)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(159, 13)
        Me.Label86.TabIndex = 313
        Me.Label86.Tag = "tag_Integracao_web"
        Me.Label86.Text = "Integração Pedidos Web/Mobile"
        '
        'cmb_Integracao_web
        '
        Me.cmb_Integracao_web.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Integracao_web.FormattingEnabled = True
        Me.cmb_Integracao_web.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Integracao_web.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Integracao_web.Name = "cmb_Integracao_web"
        Me.cmb_Integracao_web.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Integracao_web.TabIndex = 97
        Me.cmb_Integracao_web.Tag = "tag_Integracao_web"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(94, 7)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(121, 13)
        Me.Label85.TabIndex = 311
        Me.Label85.Tag = "tag_Calcular_MTCubico"
        Me.Label85.Text = "Calcular Metros Cúbicos"
        '
        'cmb_Calcular_MTCubico
        '
        Me.cmb_Calcular_MTCubico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calcular_MTCubico.FormattingEnabled = True
        Me.cmb_Calcular_MTCubico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Calcular_MTCubico.Location = New System.Drawing.Point(234, 3)
        Me.cmb_Calcular_MTCubico.Name = "cmb_Calcular_MTCubico"
        Me.cmb_Calcular_MTCubico.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Calcular_MTCubico.TabIndex = 82
        Me.cmb_Calcular_MTCubico.Tag = "tag_Calcular_MTCubico"
        '
        'txt_NrConcentracao
        '
        Me.txt_NrConcentracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrConcentracao.Location = New System.Drawing.Point(234, 3)
        Me.txt_NrConcentracao.Name = "txt_NrConcentracao"
        Me.txt_NrConcentracao.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrConcentracao.TabIndex = 46
        Me.txt_NrConcentracao.Tag = "tag_nrconcentracao"
        Me.txt_NrConcentracao.Text = "0,00"
        Me.txt_NrConcentracao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.Location = New System.Drawing.Point(141, 7)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(74, 13)
        Me.Label84.TabIndex = 309
        Me.Label84.Tag = "tag_nrconcentracao"
        Me.Label84.Text = "Concentração"
        '
        'gb_Dacon
        '
        Me.gb_Dacon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Dacon.Controls.Add(Me.lbl_Dacon_SitTributaria_COFINS_Saida)
        Me.gb_Dacon.Controls.Add(Me.btn_Dacon_SitTributaria_COFINS_Saida)
        Me.gb_Dacon.Controls.Add(Me.Label122)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_SitTributaria_COFINS_Saida)
        Me.gb_Dacon.Controls.Add(Me.lbl_Dacon_SitTributaria_COFINS_Entrada)
        Me.gb_Dacon.Controls.Add(Me.btn_Dacon_SitTributaria_COFINS_Entrada)
        Me.gb_Dacon.Controls.Add(Me.Label124)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_SitTributaria_COFINS_Entrada)
        Me.gb_Dacon.Controls.Add(Me.lblContaContabilReceita)
        Me.gb_Dacon.Controls.Add(Me.btnContaContabilReceita)
        Me.gb_Dacon.Controls.Add(Me.txtContaContabilReceita)
        Me.gb_Dacon.Controls.Add(Me.Label119)
        Me.gb_Dacon.Controls.Add(Me.lblContaContabilDespesa)
        Me.gb_Dacon.Controls.Add(Me.btnContaContabilDespesa)
        Me.gb_Dacon.Controls.Add(Me.txtContaContabilDespesa)
        Me.gb_Dacon.Controls.Add(Me.Label118)
        Me.gb_Dacon.Controls.Add(Me.Label96)
        Me.gb_Dacon.Controls.Add(Me.Label97)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_AlCofinsEntrada)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_AlPISEntrada)
        Me.gb_Dacon.Controls.Add(Me.Label83)
        Me.gb_Dacon.Controls.Add(Me.cmb_Dacon_Tipo_Apuracao)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_Codigo_Produto)
        Me.gb_Dacon.Controls.Add(Me.Label82)
        Me.gb_Dacon.Controls.Add(Me.Label80)
        Me.gb_Dacon.Controls.Add(Me.Label81)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_AlCofins)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_AlPis)
        Me.gb_Dacon.Controls.Add(Me.lbl_Dacon_Tipo_Debito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.btn_Dacon_Tipo_Debito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_Tipo_Debito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.Label78)
        Me.gb_Dacon.Controls.Add(Me.lbl_Dacon_SitTributaria_PIS_Saida)
        Me.gb_Dacon.Controls.Add(Me.btn_Dacon_SitTributaria_PIS_Saida)
        Me.gb_Dacon.Controls.Add(Me.Label79)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_SitTributaria_PIS_Saida)
        Me.gb_Dacon.Controls.Add(Me.lbl_Dacon_Tipo_Credito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.btn_Dacon_Tipo_Credito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_Tipo_Credito_PisCofins)
        Me.gb_Dacon.Controls.Add(Me.Label76)
        Me.gb_Dacon.Controls.Add(Me.lbl_Dacon_SitTributaria_PIS_Entrada)
        Me.gb_Dacon.Controls.Add(Me.btn_Dacon_SitTributaria_PIS_Entrada)
        Me.gb_Dacon.Controls.Add(Me.Label77)
        Me.gb_Dacon.Controls.Add(Me.txt_Dacon_SitTributaria_PIS_Entrada)
        Me.gb_Dacon.Controls.Add(Me.cmb_Dacon)
        Me.gb_Dacon.Controls.Add(Me.Label42)
        Me.gb_Dacon.Location = New System.Drawing.Point(12, 4)
        Me.gb_Dacon.Name = "gb_Dacon"
        Me.gb_Dacon.Size = New System.Drawing.Size(1023, 380)
        Me.gb_Dacon.TabIndex = 430
        Me.gb_Dacon.TabStop = False
        Me.gb_Dacon.Tag = "tag_Informacao_Dacon"
        Me.gb_Dacon.Text = " Informações para Integração "
        '
        'lbl_Dacon_SitTributaria_COFINS_Saida
        '
        Me.lbl_Dacon_SitTributaria_COFINS_Saida.AutoSize = True
        Me.lbl_Dacon_SitTributaria_COFINS_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dacon_SitTributaria_COFINS_Saida.Location = New System.Drawing.Point(310, 255)
        Me.lbl_Dacon_SitTributaria_COFINS_Saida.Name = "lbl_Dacon_SitTributaria_COFINS_Saida"
        Me.lbl_Dacon_SitTributaria_COFINS_Saida.Size = New System.Drawing.Size(182, 13)
        Me.lbl_Dacon_SitTributaria_COFINS_Saida.TabIndex = 296
        Me.lbl_Dacon_SitTributaria_COFINS_Saida.Tag = ""
        Me.lbl_Dacon_SitTributaria_COFINS_Saida.Text = "SIT TRIBUTARIA COFINS SAIDA"
        '
        'btn_Dacon_SitTributaria_COFINS_Saida
        '
        Me.btn_Dacon_SitTributaria_COFINS_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Dacon_SitTributaria_COFINS_Saida.Location = New System.Drawing.Point(283, 250)
        Me.btn_Dacon_SitTributaria_COFINS_Saida.Name = "btn_Dacon_SitTributaria_COFINS_Saida"
        Me.btn_Dacon_SitTributaria_COFINS_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_Dacon_SitTributaria_COFINS_Saida.TabIndex = 292
        Me.btn_Dacon_SitTributaria_COFINS_Saida.Tag = ""
        Me.btn_Dacon_SitTributaria_COFINS_Saida.Text = "..."
        Me.btn_Dacon_SitTributaria_COFINS_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Dacon_SitTributaria_COFINS_Saida.UseVisualStyleBackColor = True
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label122.Location = New System.Drawing.Point(105, 256)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(96, 13)
        Me.Label122.TabIndex = 295
        Me.Label122.Tag = ""
        Me.Label122.Text = "CST COFINS Saída"
        '
        'txt_Dacon_SitTributaria_COFINS_Saida
        '
        Me.txt_Dacon_SitTributaria_COFINS_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dacon_SitTributaria_COFINS_Saida.Location = New System.Drawing.Point(222, 251)
        Me.txt_Dacon_SitTributaria_COFINS_Saida.Name = "txt_Dacon_SitTributaria_COFINS_Saida"
        Me.txt_Dacon_SitTributaria_COFINS_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Dacon_SitTributaria_COFINS_Saida.TabIndex = 291
        Me.txt_Dacon_SitTributaria_COFINS_Saida.Tag = ""
        Me.txt_Dacon_SitTributaria_COFINS_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Dacon_SitTributaria_COFINS_Entrada
        '
        Me.lbl_Dacon_SitTributaria_COFINS_Entrada.AutoSize = True
        Me.lbl_Dacon_SitTributaria_COFINS_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dacon_SitTributaria_COFINS_Entrada.Location = New System.Drawing.Point(310, 231)
        Me.lbl_Dacon_SitTributaria_COFINS_Entrada.Name = "lbl_Dacon_SitTributaria_COFINS_Entrada"
        Me.lbl_Dacon_SitTributaria_COFINS_Entrada.Size = New System.Drawing.Size(198, 13)
        Me.lbl_Dacon_SitTributaria_COFINS_Entrada.TabIndex = 294
        Me.lbl_Dacon_SitTributaria_COFINS_Entrada.Tag = ""
        Me.lbl_Dacon_SitTributaria_COFINS_Entrada.Text = "SIT TRIBUTARIA COFINS ENTRADA"
        '
        'btn_Dacon_SitTributaria_COFINS_Entrada
        '
        Me.btn_Dacon_SitTributaria_COFINS_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Dacon_SitTributaria_COFINS_Entrada.Location = New System.Drawing.Point(283, 226)
        Me.btn_Dacon_SitTributaria_COFINS_Entrada.Name = "btn_Dacon_SitTributaria_COFINS_Entrada"
        Me.btn_Dacon_SitTributaria_COFINS_Entrada.Size = New System.Drawing.Size(25, 23)
        Me.btn_Dacon_SitTributaria_COFINS_Entrada.TabIndex = 290
        Me.btn_Dacon_SitTributaria_COFINS_Entrada.Tag = ""
        Me.btn_Dacon_SitTributaria_COFINS_Entrada.Text = "..."
        Me.btn_Dacon_SitTributaria_COFINS_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Dacon_SitTributaria_COFINS_Entrada.UseVisualStyleBackColor = True
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label124.Location = New System.Drawing.Point(93, 231)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(108, 13)
        Me.Label124.TabIndex = 293
        Me.Label124.Tag = ""
        Me.Label124.Text = "CST COFINS Entrada"
        '
        'txt_Dacon_SitTributaria_COFINS_Entrada
        '
        Me.txt_Dacon_SitTributaria_COFINS_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

End Class
