Partial Class frm_Clientes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Me.Panel88.Name = "Panel88"
        Me.Panel88.Size = New System.Drawing.Size(1222, 24)
        Me.Panel88.TabIndex = 264
        Me.Panel88.Tag = "tag_EmpresaTrabalho"
        '
        'txt_EmpresaTrabalho
        '
        Me.txt_EmpresaTrabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EmpresaTrabalho.Location = New System.Drawing.Point(209, 2)
        Me.txt_EmpresaTrabalho.MaxLength = 100
        Me.txt_EmpresaTrabalho.Name = "txt_EmpresaTrabalho"
        Me.txt_EmpresaTrabalho.Size = New System.Drawing.Size(335, 21)
        Me.txt_EmpresaTrabalho.TabIndex = 7
        Me.txt_EmpresaTrabalho.Tag = "tag_EmpresaTrabalho"
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(12, 6)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(191, 13)
        Me.Label31.TabIndex = 96
        Me.Label31.Tag = "tag_EmpresaTrabalho"
        Me.Label31.Text = "Empresa Trabalho"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel87
        '
        Me.Panel87.Controls.Add(Me.txt_Mae)
        Me.Panel87.Controls.Add(Me.Label33)
        Me.Panel87.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel87.Location = New System.Drawing.Point(3, 113)
        Me.Panel87.Name = "Panel87"
        Me.Panel87.Size = New System.Drawing.Size(1222, 24)
        Me.Panel87.TabIndex = 263
        Me.Panel87.Tag = "tag_Mae"
        '
        'txt_Mae
        '
        Me.txt_Mae.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Mae.Location = New System.Drawing.Point(209, 2)
        Me.txt_Mae.MaxLength = 100
        Me.txt_Mae.Name = "txt_Mae"
        Me.txt_Mae.Size = New System.Drawing.Size(335, 21)
        Me.txt_Mae.TabIndex = 6
        Me.txt_Mae.Tag = "tag_Mae"
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(12, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(191, 13)
        Me.Label33.TabIndex = 94
        Me.Label33.Tag = "tag_Mae"
        Me.Label33.Text = "Mãe"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel86
        '
        Me.Panel86.Controls.Add(Me.txt_Pai)
        Me.Panel86.Controls.Add(Me.Label34)
        Me.Panel86.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel86.Location = New System.Drawing.Point(3, 89)
        Me.Panel86.Name = "Panel86"
        Me.Panel86.Size = New System.Drawing.Size(1222, 24)
        Me.Panel86.TabIndex = 262
        Me.Panel86.Tag = "tag_Pai"
        '
        'txt_Pai
        '
        Me.txt_Pai.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pai.Location = New System.Drawing.Point(209, 1)
        Me.txt_Pai.MaxLength = 100
        Me.txt_Pai.Name = "txt_Pai"
        Me.txt_Pai.Size = New System.Drawing.Size(335, 21)
        Me.txt_Pai.TabIndex = 5
        Me.txt_Pai.Tag = "tag_Pai"
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(12, 5)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(191, 13)
        Me.Label34.TabIndex = 93
        Me.Label34.Tag = "tag_Pai"
        Me.Label34.Text = "Pai"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel85
        '
        Me.Panel85.Controls.Add(Me.txt_RG_DtEmissao)
        Me.Panel85.Controls.Add(Me.Label115)
        Me.Panel85.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel85.Location = New System.Drawing.Point(3, 65)
        Me.Panel85.Name = "Panel85"
        Me.Panel85.Size = New System.Drawing.Size(1222, 24)
        Me.Panel85.TabIndex = 261
        Me.Panel85.Tag = "tag_RGEmissao"
        '
        'txt_RG_DtEmissao
        '
        Me.txt_RG_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RG_DtEmissao.Location = New System.Drawing.Point(209, 1)
        Me.txt_RG_DtEmissao.MaxLength = 10
        Me.txt_RG_DtEmissao.Name = "txt_RG_DtEmissao"
        Me.txt_RG_DtEmissao.Size = New System.Drawing.Size(85, 21)
        Me.txt_RG_DtEmissao.TabIndex = 4
        Me.txt_RG_DtEmissao.Tag = "tag_RGEmissao"
        Me.txt_RG_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label115
        '
        Me.Label115.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.Location = New System.Drawing.Point(12, 5)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(191, 13)
        Me.Label115.TabIndex = 258
        Me.Label115.Tag = "tag_RGEmissao"
        Me.Label115.Text = "Dt. Emissão RG"
        Me.Label115.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel84
        '
        Me.Panel84.Controls.Add(Me.txt_RG_Orgao_Expedidor)
        Me.Panel84.Controls.Add(Me.txt_RG)
        Me.Panel84.Controls.Add(Me.Label28)
        Me.Panel84.Controls.Add(Me.Label112)
        Me.Panel84.Controls.Add(Me.txt_RG_UF)
        Me.Panel84.Controls.Add(Me.Label92)
        Me.Panel84.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel84.Location = New System.Drawing.Point(3, 41)
        Me.Panel84.Name = "Panel84"
        Me.Panel84.Size = New System.Drawing.Size(1222, 24)
        Me.Panel84.TabIndex = 260
        Me.Panel84.Tag = "tag_RG"
        '
        'txt_RG_Orgao_Expedidor
        '
        Me.txt_RG_Orgao_Expedidor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RG_Orgao_Expedidor.Location = New System.Drawing.Point(392, 1)
        Me.txt_RG_Orgao_Expedidor.MaxLength = 10
        Me.txt_RG_Orgao_Expedidor.Name = "txt_RG_Orgao_Expedidor"
        Me.txt_RG_Orgao_Expedidor.Size = New System.Drawing.Size(85, 21)
        Me.txt_RG_Orgao_Expedidor.TabIndex = 2
        Me.txt_RG_Orgao_Expedidor.Tag = "tag_RG"
        '
        'txt_RG
        '
        Me.txt_RG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RG.Location = New System.Drawing.Point(209, 1)
        Me.txt_RG.MaxLength = 20
        Me.txt_RG.Name = "txt_RG"
        Me.txt_RG.Size = New System.Drawing.Size(85, 21)
        Me.txt_RG.TabIndex = 1
        Me.txt_RG.Tag = "tag_RG"
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(12, 5)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(191, 13)
        Me.Label28.TabIndex = 102
        Me.Label28.Tag = "tag_RG"
        Me.Label28.Text = "RG"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.Location = New System.Drawing.Point(298, 5)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(88, 13)
        Me.Label112.TabIndex = 245
        Me.Label112.Tag = "tag_RG"
        Me.Label112.Text = "Órgão Expedidor"
        '
        'txt_RG_UF
        '
        Me.txt_RG_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RG_UF.Location = New System.Drawing.Point(508, 1)
        Me.txt_RG_UF.MaxLength = 2
        Me.txt_RG_UF.Name = "txt_RG_UF"
        Me.txt_RG_UF.Size = New System.Drawing.Size(35, 21)
        Me.txt_RG_UF.TabIndex = 3
        Me.txt_RG_UF.Tag = "tag_RG"
        Me.txt_RG_UF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.Location = New System.Drawing.Point(482, 5)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(20, 13)
        Me.Label92.TabIndex = 246
        Me.Label92.Tag = "tag_RG"
        Me.Label92.Text = "UF"
        '
        'Panel55
        '
        Me.Panel55.Controls.Add(Me.txt_DtAniversario)
        Me.Panel55.Controls.Add(Me.Label18)
        Me.Panel55.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel55.Location = New System.Drawing.Point(3, 17)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(1222, 24)
        Me.Panel55.TabIndex = 259
        Me.Panel55.Tag = "tag_Nascimento"
        '
        'txt_DtAniversario
        '
        Me.txt_DtAniversario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtAniversario.Location = New System.Drawing.Point(209, 2)
        Me.txt_DtAniversario.MaxLength = 10
        Me.txt_DtAniversario.Name = "txt_DtAniversario"
        Me.txt_DtAniversario.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtAniversario.TabIndex = 0
        Me.txt_DtAniversario.Tag = "tag_Nascimento"
        Me.txt_DtAniversario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(12, 5)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(191, 13)
        Me.Label18.TabIndex = 92
        Me.Label18.Tag = "tag_Nascimento"
        Me.Label18.Text = "Dt. Nascimento"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grb4EnderecoEntrega
        '
        Me.grb4EnderecoEntrega.Controls.Add(Me.Panel83)
        Me.grb4EnderecoEntrega.Controls.Add(Me.Panel82)
        Me.grb4EnderecoEntrega.Controls.Add(Me.Panel81)
        Me.grb4EnderecoEntrega.Controls.Add(Me.Panel80)
        Me.grb4EnderecoEntrega.Controls.Add(Me.Panel62)
        Me.grb4EnderecoEntrega.Controls.Add(Me.Panel61)
        Me.grb4EnderecoEntrega.Controls.Add(Me.Panel54)
        Me.grb4EnderecoEntrega.Controls.Add(Me.Panel44)
        Me.grb4EnderecoEntrega.Dock = System.Windows.Forms.DockStyle.Top
        Me.grb4EnderecoEntrega.Location = New System.Drawing.Point(0, 1403)
        Me.grb4EnderecoEntrega.Name = "grb4EnderecoEntrega"
        Me.grb4EnderecoEntrega.Size = New System.Drawing.Size(1228, 215)
        Me.grb4EnderecoEntrega.TabIndex = 348
        Me.grb4EnderecoEntrega.TabStop = False
        Me.grb4EnderecoEntrega.Tag = "tag_Endereco_Entrega"
        Me.grb4EnderecoEntrega.Text = " Endereço para Entrega"
        '
        'Panel83
        '
        Me.Panel83.Controls.Add(Me.txt_Bairro_Entrega)
        Me.Panel83.Controls.Add(Me.Label70)
        Me.Panel83.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel83.Location = New System.Drawing.Point(3, 185)
        Me.Panel83.Name = "Panel83"
        Me.Panel83.Size = New System.Drawing.Size(1222, 24)
        Me.Panel83.TabIndex = 125
        Me.Panel83.Tag = "tag_BairroEntrega"
        '
        'txt_Bairro_Entrega
        '
        Me.txt_Bairro_Entrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Bairro_Entrega.Location = New System.Drawing.Point(209, 1)
        Me.txt_Bairro_Entrega.MaxLength = 40
        Me.txt_Bairro_Entrega.Name = "txt_Bairro_Entrega"
        Me.txt_Bairro_Entrega.Size = New System.Drawing.Size(335, 21)
        Me.txt_Bairro_Entrega.TabIndex = 9
        Me.txt_Bairro_Entrega.Tag = "tag_BairroEntrega"
        '
        'Label70
        '
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(12, 5)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(191, 13)
        Me.Label70.TabIndex = 115
        Me.Label70.Tag = "tag_BairroEntrega"
        Me.Label70.Text = "Bairro Entrega"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel82
        '
        Me.Panel82.Controls.Add(Me.txt_Complemento_Entrega)
        Me.Panel82.Controls.Add(Me.Label69)
        Me.Panel82.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel82.Location = New System.Drawing.Point(3, 161)
        Me.Panel82.Name = "Panel82"
        Me.Panel82.Size = New System.Drawing.Size(1222, 24)
        Me.Panel82.TabIndex = 124
        Me.Panel82.Tag = "tag_ComplementoEntega"
        '
        'txt_Complemento_Entrega
        '
        Me.txt_Complemento_Entrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Complemento_Entrega.Location = New System.Drawing.Point(209, 1)
        Me.txt_Complemento_Entrega.MaxLength = 50
        Me.txt_Complemento_Entrega.Name = "txt_Complemento_Entrega"
        Me.txt_Complemento_Entrega.Size = New System.Drawing.Size(158, 21)
        Me.txt_Complemento_Entrega.TabIndex = 8
        Me.txt_Complemento_Entrega.Tag = "tag_ComplementoEntega"
        '
        'Label69
        '
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(12, 5)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(191, 13)
        Me.Label69.TabIndex = 114
        Me.Label69.Tag = "tag_ComplementoEntega"
        Me.Label69.Text = "Complemento Entrega"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel81
        '
        Me.Panel81.Controls.Add(Me.txt_CxPostal_Entrega)
        Me.Panel81.Controls.Add(Me.Label68)
        Me.Panel81.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel81.Location = New System.Drawing.Point(3, 137)
        Me.Panel81.Name = "Panel81"
        Me.Panel81.Size = New System.Drawing.Size(1222, 24)
        Me.Panel81.TabIndex = 123
        Me.Panel81.Tag = "tag_CaixaPostalEntrega"
        '
        'txt_CxPostal_Entrega
        '
        Me.txt_CxPostal_Entrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CxPostal_Entrega.Location = New System.Drawing.Point(209, 1)
        Me.txt_CxPostal_Entrega.Name = "txt_CxPostal_Entrega"
        Me.txt_CxPostal_Entrega.Size = New System.Drawing.Size(60, 21)
        Me.txt_CxPostal_Entrega.TabIndex = 7
        Me.txt_CxPostal_Entrega.Tag = "tag_CaixaPostalEntrega"
        '
        'Label68
        '
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(12, 5)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(191, 13)
        Me.Label68.TabIndex = 113
        Me.Label68.Tag = "tag_CaixaPostalEntrega"
        Me.Label68.Text = "Caixa Postal Entrega"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel80
        '
        Me.Panel80.Controls.Add(Me.txt_Letra_Entrega)
        Me.Panel80.Controls.Add(Me.Label67)
        Me.Panel80.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel80.Location = New System.Drawing.Point(3, 113)
        Me.Panel80.Name = "Panel80"
        Me.Panel80.Size = New System.Drawing.Size(1222, 24)
        Me.Panel80.TabIndex = 122
        Me.Panel80.Tag = "tag_LetraEntrega"
        '
        'txt_Letra_Entrega
        '
        Me.txt_Letra_Entrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Letra_Entrega.Location = New System.Drawing.Point(209, 2)
        Me.txt_Letra_Entrega.MaxLength = 3
        Me.txt_Letra_Entrega.Name = "txt_Letra_Entrega"
        Me.txt_Letra_Entrega.Size = New System.Drawing.Size(60, 21)
        Me.txt_Letra_Entrega.TabIndex = 6
        Me.txt_Letra_Entrega.Tag = "tag_LetraEntrega"
        '
        'Label67
        '
        Me.Label67.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(12, 6)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(191, 13)
        Me.Label67.TabIndex = 112
        Me.Label67.Tag = "tag_LetraEntrega"
        Me.Label67.Text = "Letra Entrega"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel62
        '
        Me.Panel62.Controls.Add(Me.txt_Numero_Entrega)
        Me.Panel62.Controls.Add(Me.Label66)
        Me.Panel62.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel62.Location = New System.Drawing.Point(3, 89)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(1222, 24)
        Me.Panel62.TabIndex = 121
        Me.Panel62.Tag = "tag_NumeroEntrega"
        '
        'txt_Numero_Entrega
        '
        Me.txt_Numero_Entrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Numero_Entrega.Location = New System.Drawing.Point(209, 1)
        Me.txt_Numero_Entrega.MaxLength = 9
        Me.txt_Numero_Entrega.Name = "txt_Numero_Entrega"
        Me.txt_Numero_Entrega.Size = New System.Drawing.Size(60, 21)
        Me.txt_Numero_Entrega.TabIndex = 5
        Me.txt_Numero_Entrega.Tag = "tag_NumeroEntrega"
        '
        'Label66
        '
        Me.Label66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(12, 5)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(191, 13)
        Me.Label66.TabIndex = 111
        Me.Label66.Tag = "tag_NumeroEntrega"
        Me.Label66.Text = "Número Entrega"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel61
        '
        Me.Panel61.Controls.Add(Me.txt_Endereco_Entrega)
        Me.Panel61.Controls.Add(Me.Label65)
        Me.Panel61.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel61.Location = New System.Drawing.Point(3, 65)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(1222, 24)
        Me.Panel61.TabIndex = 120
        Me.Panel61.Tag = "tag_EnderecoEntrega"
        '
        'txt_Endereco_Entrega
        '
        Me.txt_Endereco_Entrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Endereco_Entrega.Location = New System.Drawing.Point(209, 2)
        Me.txt_Endereco_Entrega.MaxLength = 60
        Me.txt_Endereco_Entrega.Name = "txt_Endereco_Entrega"
        Me.txt_Endereco_Entrega.Size = New System.Drawing.Size(532, 21)
        Me.txt_Endereco_Entrega.TabIndex = 4
        Me.txt_Endereco_Entrega.Tag = "tag_EnderecoEntrega"
        '
        'Label65
        '
        Me.Label65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(12, 6)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(191, 13)
        Me.Label65.TabIndex = 110
        Me.Label65.Tag = "tag_EnderecoEntrega"
        Me.Label65.Text = "Endereço Entrega"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.txt_Cidade_Entrega)
        Me.Panel54.Controls.Add(Me.Label63)
        Me.Panel54.Controls.Add(Me.btn_Cidade_Entrega)
        Me.Panel54.Controls.Add(Me.lbl_Cidade_Entrega)
        Me.Panel54.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel54.Location = New System.Drawing.Point(3, 41)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(1222, 24)
        Me.Panel54.TabIndex = 119
        Me.Panel54.Tag = "tag_CidadeEntrega"
        '
        'txt_Cidade_Entrega
        '
        Me.txt_Cidade_Entrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade_Entrega.Location = New System.Drawing.Point(209, 2)
        Me.txt_Cidade_Entrega.Name = "txt_Cidade_Entrega"
        Me.txt_Cidade_Entrega.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade_Entrega.TabIndex = 2
        Me.txt_Cidade_Entrega.Tag = "tag_CidadeEntrega"
        Me.txt_Cidade_Entrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label63
        '
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(12, 6)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(191, 13)
        Me.Label63.TabIndex = 116
        Me.Label63.Tag = "tag_CidadeEntrega"
        Me.Label63.Text = "Cidade Entrega"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Cidade_Entrega
        '
        Me.btn_Cidade_Entrega.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade_Entrega.Location = New System.Drawing.Point(270, 1)
        Me.btn_Cidade_Entrega.Name = "btn_Cidade_Entrega"
        Me.btn_Cidade_Entrega.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade_Entrega.TabIndex = 3
        Me.btn_Cidade_Entrega.TabStop = False
        Me.btn_Cidade_Entrega.Tag = "tag_CidadeEntrega"
        Me.btn_Cidade_Entrega.Text = "..."
        Me.btn_Cidade_Entrega.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade_Entrega.UseVisualStyleBackColor = True
        '
        'lbl_Cidade_Entrega
        '
        Me.lbl_Cidade_Entrega.AutoSize = True
        Me.lbl_Cidade_Entrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade_Entrega.Location = New System.Drawing.Point(299, 6)
        Me.lbl_Cidade_Entrega.Name = "lbl_Cidade_Entrega"
        Me.lbl_Cidade_Entrega.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade_Entrega.TabIndex = 117
        Me.lbl_Cidade_Entrega.Tag = "tag_CidadeEntrega"
        Me.lbl_Cidade_Entrega.Text = "CIDADE"
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.txt_CEP_Entrega)
        Me.Panel44.Controls.Add(Me.Label64)
        Me.Panel44.Controls.Add(Me.lkb_Endereco_Entrega)
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel44.Location = New System.Drawing.Point(3, 17)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(1222, 24)
        Me.Panel44.TabIndex = 118
        Me.Panel44.Tag = "tag_Cep"
        '
        'txt_CEP_Entrega
        '
        Me.txt_CEP_Entrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CEP_Entrega.Location = New System.Drawing.Point(209, 2)
        Me.txt_CEP_Entrega.MaxLength = 8
        Me.txt_CEP_Entrega.Name = "txt_CEP_Entrega"
        Me.txt_CEP_Entrega.Size = New System.Drawing.Size(60, 21)
        Me.txt_CEP_Entrega.TabIndex = 0
        Me.txt_CEP_Entrega.Tag = "tag_Cep"
        '
        'Label64
        '
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(12, 6)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(191, 13)
        Me.Label64.TabIndex = 109
        Me.Label64.Tag = "tag_Cep"
        Me.Label64.Text = "CEP Entrega"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lkb_Endereco_Entrega
        '
        Me.lkb_Endereco_Entrega.AutoSize = True
        Me.lkb_Endereco_Entrega.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lkb_Endereco_Entrega.Location = New System.Drawing.Point(273, 6)
        Me.lkb_Endereco_Entrega.Name = "lkb_Endereco_Entrega"
        Me.lkb_Endereco_Entrega.Size = New System.Drawing.Size(249, 13)
        Me.lkb_Endereco_Entrega.TabIndex = 1
        Me.lkb_Endereco_Entrega.TabStop = True
        Me.lkb_Endereco_Entrega.Tag = "tag_Cep"
        Me.lkb_Endereco_Entrega.Text = "Endereço de Entrega Igual ao Endereço do Cliente"
        '
        'grp3InfoOpcionaisConsentimento
        '
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel72)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel71)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel70)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel69)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel68)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel67)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel66)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel65)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel64)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel24)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.pnl_DtAbertura)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel23)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel22)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel53)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel46)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel63)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel33)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel57)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.pnl_EmailNfse)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel32)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel31)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel17)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel30)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel29)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel28)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel27)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel26)
        Me.grp3InfoOpcionaisConsentimento.Controls.Add(Me.Panel25)
        Me.grp3InfoOpcionaisConsentimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.grp3InfoOpcionaisConsentimento.Location = New System.Drawing.Point(0, 706)
        Me.grp3InfoOpcionaisConsentimento.Name = "grp3InfoOpcionaisConsentimento"
        Me.grp3InfoOpcionaisConsentimento.Size = New System.Drawing.Size(1228, 697)
        Me.grp3InfoOpcionaisConsentimento.TabIndex = 347
        Me.grp3InfoOpcionaisConsentimento.TabStop = False
        Me.grp3InfoOpcionaisConsentimento.Tag = "tag_InformacoesOpcionais"
        Me.grp3InfoOpcionaisConsentimento.Text = "Informações Opcionais - Mediante Consentimento"
        '
        'Panel72
        '
        Me.Panel72.Controls.Add(Me.txtEmailCobranca)
        Me.Panel72.Controls.Add(Me.Label166)
        Me.Panel72.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel72.Location = New System.Drawing.Point(3, 667)
        Me.Panel72.Name = "Panel72"
        Me.Panel72.Size = New System.Drawing.Size(1222, 24)
        Me.Panel72.TabIndex = 55
        Me.Panel72.Tag = "tag_Suframa"
        '
        'txtEmailCobranca
        '
        Me.txtEmailCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailCobranca.Location = New System.Drawing.Point(209, 2)
        Me.txtEmailCobranca.MaxLength = 500
        Me.txtEmailCobranca.Name = "txtEmailCobranca"
        Me.txtEmailCobranca.Size = New System.Drawing.Size(335, 21)
        Me.txtEmailCobranca.TabIndex = 121
        Me.txtEmailCobranca.Tag = ""
        '
        'Label166
        '
        Me.Label166.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.Location = New System.Drawing.Point(12, 5)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(191, 13)
        Me.Label166.TabIndex = 120
        Me.Label166.Tag = ""
        Me.Label166.Text = "E-mail Cobrança"
        Me.Label166.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel71
        '
        Me.Panel71.Controls.Add(Me.txt_Bairro_Cobranca)
        Me.Panel71.Controls.Add(Me.Label53)
        Me.Panel71.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel71.Location = New System.Drawing.Point(3, 643)
        Me.Panel71.Name = "Panel71"
        Me.Panel71.Size = New System.Drawing.Size(1222, 24)
        Me.Panel71.TabIndex = 54
        Me.Panel71.Tag = "tag_Suframa"
        '
        'txt_Bairro_Cobranca
        '
        Me.txt_Bairro_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Bairro_Cobranca.Location = New System.Drawing.Point(209, 2)
        Me.txt_Bairro_Cobranca.MaxLength = 40
        Me.txt_Bairro_Cobranca.Name = "txt_Bairro_Cobranca"
        Me.txt_Bairro_Cobranca.Size = New System.Drawing.Size(335, 21)
        Me.txt_Bairro_Cobranca.TabIndex = 116
        Me.txt_Bairro_Cobranca.Tag = ""
        '
        'Label53
        '
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(12, 6)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(191, 13)
        Me.Label53.TabIndex = 117
        Me.Label53.Tag = ""
        Me.Label53.Text = "Bairro Cobrança"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel70
        '
        Me.Panel70.Controls.Add(Me.txt_Complemento_Cobranca)
        Me.Panel70.Controls.Add(Me.Label52)
        Me.Panel70.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel70.Location = New System.Drawing.Point(3, 619)
        Me.Panel70.Name = "Panel70"
        Me.Panel70.Size = New System.Drawing.Size(1222, 24)
        Me.Panel70.TabIndex = 53
        Me.Panel70.Tag = "tag_Suframa"
        '
        'txt_Complemento_Cobranca
        '
        Me.txt_Complemento_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Complemento_Cobranca.Location = New System.Drawing.Point(209, 2)
        Me.txt_Complemento_Cobranca.MaxLength = 50
        Me.txt_Complemento_Cobranca.Name = "txt_Complemento_Cobranca"
        Me.txt_Complemento_Cobranca.Size = New System.Drawing.Size(158, 21)
        Me.txt_Complemento_Cobranca.TabIndex = 115
        Me.txt_Complemento_Cobranca.Tag = ""
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(12, 6)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(191, 13)
        Me.Label52.TabIndex = 116
        Me.Label52.Tag = ""
        Me.Label52.Text = "Complemento Cobrança"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel69
        '
        Me.Panel69.Controls.Add(Me.txt_CxPostal_Cobranca)
        Me.Panel69.Controls.Add(Me.Label51)
        Me.Panel69.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel69.Location = New System.Drawing.Point(3, 595)
        Me.Panel69.Name = "Panel69"
        Me.Panel69.Size = New System.Drawing.Size(1222, 24)
        Me.Panel69.TabIndex = 52
        Me.Panel69.Tag = "tag_Suframa"
        '
        'txt_CxPostal_Cobranca
        '
        Me.txt_CxPostal_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CxPostal_Cobranca.Location = New System.Drawing.Point(209, 2)
        Me.txt_CxPostal_Cobranca.Name = "txt_CxPostal_Cobranca"
        Me.txt_CxPostal_Cobranca.Size = New System.Drawing.Size(60, 21)
        Me.txt_CxPostal_Cobranca.TabIndex = 114
        Me.txt_CxPostal_Cobranca.Tag = ""
        '
        'Label51
        '
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(12, 6)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(191, 13)
        Me.Label51.TabIndex = 115
        Me.Label51.Tag = ""
        Me.Label51.Text = "Caixa Postal Cobrança"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel68
        '
        Me.Panel68.Controls.Add(Me.txt_Letra_Cobranca)
        Me.Panel68.Controls.Add(Me.Label50)
        Me.Panel68.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel68.Location = New System.Drawing.Point(3, 571)
        Me.Panel68.Name = "Panel68"
        Me.Panel68.Size = New System.Drawing.Size(1222, 24)
        Me.Panel68.TabIndex = 51
        Me.Panel68.Tag = "tag_Suframa"
        '
        'txt_Letra_Cobranca
        '
        Me.txt_Letra_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Letra_Cobranca.Location = New System.Drawing.Point(209, 2)
        Me.txt_Letra_Cobranca.MaxLength = 3
        Me.txt_Letra_Cobranca.Name = "txt_Letra_Cobranca"
        Me.txt_Letra_Cobranca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Letra_Cobranca.TabIndex = 113
        Me.txt_Letra_Cobranca.Tag = ""
        '
        'Label50
        '
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(12, 6)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(191, 13)
        Me.Label50.TabIndex = 114
        Me.Label50.Tag = ""
        Me.Label50.Text = "Letra Cobrança"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel67
        '
        Me.Panel67.Controls.Add(Me.txt_Numero_Cobranca)
        Me.Panel67.Controls.Add(Me.Label49)
        Me.Panel67.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel67.Location = New System.Drawing.Point(3, 547)
        Me.Panel67.Name = "Panel67"
        Me.Panel67.Size = New System.Drawing.Size(1222, 24)
        Me.Panel67.TabIndex = 50
        Me.Panel67.Tag = "tag_Suframa"
        '
        'txt_Numero_Cobranca
        '
        Me.txt_Numero_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Numero_Cobranca.Location = New System.Drawing.Point(209, 2)
        Me.txt_Numero_Cobranca.MaxLength = 9
        Me.txt_Numero_Cobranca.Name = "txt_Numero_Cobranca"
        Me.txt_Numero_Cobranca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Numero_Cobranca.TabIndex = 112
        Me.txt_Numero_Cobranca.Tag = ""
        '
        'Label49
        '
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(12, 6)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(191, 13)
        Me.Label49.TabIndex = 113
        Me.Label49.Tag = ""
        Me.Label49.Text = "Número Cobrança"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel66
        '
        Me.Panel66.Controls.Add(Me.txt_Endereco_Cobranca)
        Me.Panel66.Controls.Add(Me.Label47)
        Me.Panel66.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel66.Location = New System.Drawing.Point(3, 523)
        Me.Panel66.Name = "Panel66"
        Me.Panel66.Size = New System.Drawing.Size(1222, 24)
        Me.Panel66.TabIndex = 49
        Me.Panel66.Tag = "tag_Suframa"
        '
        'txt_Endereco_Cobranca
        '
        Me.txt_Endereco_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Endereco_Cobranca.Location = New System.Drawing.Point(209, 2)
        Me.txt_Endereco_Cobranca.MaxLength = 60
        Me.txt_Endereco_Cobranca.Name = "txt_Endereco_Cobranca"
        Me.txt_Endereco_Cobranca.Size = New System.Drawing.Size(532, 21)
        Me.txt_Endereco_Cobranca.TabIndex = 111
        Me.txt_Endereco_Cobranca.Tag = ""
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(12, 6)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(191, 13)
        Me.Label47.TabIndex = 112
        Me.Label47.Tag = ""
        Me.Label47.Text = "Endereço Cobrança"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel65
        '
        Me.Panel65.Controls.Add(Me.lbl_Cidade_Cobranca)
        Me.Panel65.Controls.Add(Me.btn_Cidade_Cobranca)
        Me.Panel65.Controls.Add(Me.Label43)
        Me.Panel65.Controls.Add(Me.txt_Cidade_Cobranca)
        Me.Panel65.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel65.Location = New System.Drawing.Point(3, 499)
        Me.Panel65.Name = "Panel65"
        Me.Panel65.Size = New System.Drawing.Size(1222, 24)
        Me.Panel65.TabIndex = 48
        Me.Panel65.Tag = "tag_Suframa"
        '
        'lbl_Cidade_Cobranca
        '
        Me.lbl_Cidade_Cobranca.AutoSize = True
        Me.lbl_Cidade_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade_Cobranca.Location = New System.Drawing.Point(299, 5)
        Me.lbl_Cidade_Cobranca.Name = "lbl_Cidade_Cobranca"
        Me.lbl_Cidade_Cobranca.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade_Cobranca.TabIndex = 121
        Me.lbl_Cidade_Cobranca.Tag = ""
        Me.lbl_Cidade_Cobranca.Text = "CIDADE"
        '
        'btn_Cidade_Cobranca
        '
        Me.btn_Cidade_Cobranca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade_Cobranca.Location = New System.Drawing.Point(270, 0)
        Me.btn_Cidade_Cobranca.Name = "btn_Cidade_Cobranca"
        Me.btn_Cidade_Cobranca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade_Cobranca.TabIndex = 119
        Me.btn_Cidade_Cobranca.TabStop = False
        Me.btn_Cidade_Cobranca.Tag = ""
        Me.btn_Cidade_Cobranca.Text = "..."
        Me.btn_Cidade_Cobranca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade_Cobranca.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(12, 5)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(191, 13)
        Me.Label43.TabIndex = 120
        Me.Label43.Tag = ""
        Me.Label43.Text = "Cidade Cobrança"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Cidade_Cobranca
        '
        Me.txt_Cidade_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade_Cobranca.Location = New System.Drawing.Point(209, 1)
        Me.txt_Cidade_Cobranca.Name = "txt_Cidade_Cobranca"
        Me.txt_Cidade_Cobranca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade_Cobranca.TabIndex = 118
        Me.txt_Cidade_Cobranca.Tag = ""
        Me.txt_Cidade_Cobranca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel64
        '
        Me.Panel64.Controls.Add(Me.lkb_EnderecoCobranca)
        Me.Panel64.Controls.Add(Me.txt_CEP_Cobranca)
        Me.Panel64.Controls.Add(Me.Label45)
        Me.Panel64.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel64.Location = New System.Drawing.Point(3, 475)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Size = New System.Drawing.Size(1222, 24)
        Me.Panel64.TabIndex = 47
        Me.Panel64.Tag = "tag_Suframa"
        '
        'lkb_EnderecoCobranca
        '
        Me.lkb_EnderecoCobranca.AutoSize = True
        Me.lkb_EnderecoCobranca.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lkb_EnderecoCobranca.Location = New System.Drawing.Point(273, 5)
        Me.lkb_EnderecoCobranca.Name = "lkb_EnderecoCobranca"
        Me.lkb_EnderecoCobranca.Size = New System.Drawing.Size(257, 13)
        Me.lkb_EnderecoCobranca.TabIndex = 111
        Me.lkb_EnderecoCobranca.TabStop = True
        Me.lkb_EnderecoCobranca.Tag = ""
        Me.lkb_EnderecoCobranca.Text = "Endereço de Cobrança Igual ao Endereço do Cliente"
        '
        'txt_CEP_Cobranca
        '
        Me.txt_CEP_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CEP_Cobranca.Location = New System.Drawing.Point(209, 1)
        Me.txt_CEP_Cobranca.MaxLength = 8
        Me.txt_CEP_Cobranca.Name = "txt_CEP_Cobranca"
        Me.txt_CEP_Cobranca.Size = New System.Drawing.Size(60, 21)
        Me.txt_CEP_Cobranca.TabIndex = 110
        Me.txt_CEP_Cobranca.Tag = ""
        '
        'Label45
        '
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(12, 5)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(191, 13)
        Me.Label45.TabIndex = 112
        Me.Label45.Tag = ""
        Me.Label45.Text = "CEP Cobrança"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.txt_Suframa)
        Me.Panel24.Controls.Add(Me.Label19)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(3, 451)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(1222, 24)
        Me.Panel24.TabIndex = 24
        Me.Panel24.Tag = "tag_Suframa"
        '
        'txt_Suframa
        '
        Me.txt_Suframa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Suframa.Location = New System.Drawing.Point(209, 2)
        Me.txt_Suframa.MaxLength = 20
        Me.txt_Suframa.Name = "txt_Suframa"
        Me.txt_Suframa.Size = New System.Drawing.Size(86, 21)
        Me.txt_Suframa.TabIndex = 27
        Me.txt_Suframa.Tag = "tag_Suframa"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(12, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(191, 13)
        Me.Label19.TabIndex = 107
        Me.Label19.Tag = "tag_Suframa"
        Me.Label19.Text = "Suframa"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_DtAbertura
        '
        Me.pnl_DtAbertura.Controls.Add(Me.txt_DtAbertura)
        Me.pnl_DtAbertura.Controls.Add(Me.Label136)
        Me.pnl_DtAbertura.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtAbertura.Location = New System.Drawing.Point(3, 427)
        Me.pnl_DtAbertura.Name = "pnl_DtAbertura"
        Me.pnl_DtAbertura.Size = New System.Drawing.Size(1222, 24)
        Me.pnl_DtAbertura.TabIndex = 46
        Me.pnl_DtAbertura.Tag = "tag_DtAbertura"
        '
        'txt_DtAbertura
        '
        Me.txt_DtAbertura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtAbertura.Location = New System.Drawing.Point(209, 2)
        Me.txt_DtAbertura.Name = "txt_DtAbertura"
        Me.txt_DtAbertura.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtAbertura.TabIndex = 53
        Me.txt_DtAbertura.Tag = "tag_DtAbertura"
        Me.txt_DtAbertura.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label136
        '
        Me.Label136.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label136.Location = New System.Drawing.Point(12, 6)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(191, 13)
        Me.Label136.TabIndex = 249
        Me.Label136.Tag = "tag_DtAbertura"
        Me.Label136.Text = "Data Abertura"
        Me.Label136.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txt_DtRegistro_Junta)
        Me.Panel23.Controls.Add(Me.Label116)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(3, 403)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1222, 24)
        Me.Panel23.TabIndex = 23
        Me.Panel23.Tag = "tag_DtRegistro_Junta"
        '
        'txt_DtRegistro_Junta
        '
        Me.txt_DtRegistro_Junta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtRegistro_Junta.Location = New System.Drawing.Point(209, 2)
        Me.txt_DtRegistro_Junta.MaxLength = 10
        Me.txt_DtRegistro_Junta.Name = "txt_DtRegistro_Junta"
        Me.txt_DtRegistro_Junta.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtRegistro_Junta.TabIndex = 26
        Me.txt_DtRegistro_Junta.Tag = "tag_DtRegistro_Junta"
        Me.txt_DtRegistro_Junta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label116
        '
        Me.Label116.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label116.Location = New System.Drawing.Point(12, 6)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(191, 13)
        Me.Label116.TabIndex = 252
        Me.Label116.Tag = "tag_DtRegistro_Junta"
        Me.Label116.Text = "Dt. Registro Junta Comercial"
        Me.Label116.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txt_NrRegistro_Junta)
        Me.Panel22.Controls.Add(Me.Label118)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(3, 379)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1222, 24)
        Me.Panel22.TabIndex = 22
        Me.Panel22.Tag = "tag_NrRegistro_Junta"
        '
        'txt_NrRegistro_Junta
        '
        Me.txt_NrRegistro_Junta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrRegistro_Junta.Location = New System.Drawing.Point(209, 2)
        Me.txt_NrRegistro_Junta.MaxLength = 50
        Me.txt_NrRegistro_Junta.Name = "txt_NrRegistro_Junta"
        Me.txt_NrRegistro_Junta.Size = New System.Drawing.Size(232, 21)
        Me.txt_NrRegistro_Junta.TabIndex = 25
        Me.txt_NrRegistro_Junta.Tag = "tag_NrRegistro_Junta"
        '
        'Label118
        '
        Me.Label118.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label118.Location = New System.Drawing.Point(12, 6)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(191, 13)
        Me.Label118.TabIndex = 254
        Me.Label118.Tag = "tag_NrRegistro_Junta"
        Me.Label118.Text = "Registro Junta Comercial"
        Me.Label118.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel53
        '
        Me.Panel53.Controls.Add(Me.Label143)
        Me.Panel53.Controls.Add(Me.txt_Email_Boletos)
        Me.Panel53.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel53.Location = New System.Drawing.Point(3, 355)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(1222, 24)
        Me.Panel53.TabIndex = 57
        Me.Panel53.Tag = "tag_EnvioDeBoletos"
        '
        'Label143
        '
        Me.Label143.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label143.Location = New System.Drawing.Point(12, 5)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(191, 13)
        Me.Label143.TabIndex = 72
        Me.Label143.Tag = "tag_EnvioDeBoletos"
        Me.Label143.Text = "Envio de Boletos"
        Me.Label143.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Email_Boletos
        '
        Me.txt_Email_Boletos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Email_Boletos.Location = New System.Drawing.Point(209, 1)
        Me.txt_Email_Boletos.MaxLength = 150
        Me.txt_Email_Boletos.Name = "txt_Email_Boletos"
        Me.txt_Email_Boletos.Size = New System.Drawing.Size(335, 21)
        Me.txt_Email_Boletos.TabIndex = 71
        Me.txt_Email_Boletos.Tag = "tag_EnvioDeBoletos"
        '
        'Panel46
        '
        Me.Panel46.Controls.Add(Me.Label142)
        Me.Panel46.Controls.Add(Me.txt_Email_Pedidos)
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel46.Location = New System.Drawing.Point(3, 331)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(1222, 24)
        Me.Panel46.TabIndex = 56
        Me.Panel46.Tag = "tag_EnvioDePedidos"
        '
        'Label142
        '
        Me.Label142.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label142.Location = New System.Drawing.Point(12, 5)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(191, 13)
        Me.Label142.TabIndex = 70
        Me.Label142.Tag = "tag_EnvioDePedidos"
        Me.Label142.Text = "Envio de Pedidos"
        Me.Label142.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Email_Pedidos
        '
        Me.txt_Email_Pedidos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Email_Pedidos.Location = New System.Drawing.Point(209, 1)
        Me.txt_Email_Pedidos.MaxLength = 150
        Me.txt_Email_Pedidos.Name = "txt_Email_Pedidos"
        Me.txt_Email_Pedidos.Size = New System.Drawing.Size(335, 21)
        Me.txt_Email_Pedidos.TabIndex = 69
        Me.txt_Email_Pedidos.Tag = "tag_EnvioDePedidos"
        '
        'Panel63
        '
        Me.Panel63.Controls.Add(Me.Label141)
        Me.Panel63.Controls.Add(Me.txt_Email_Orcamentos)
        Me.Panel63.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel63.Location = New System.Drawing.Point(3, 305)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(1222, 26)
        Me.Panel63.TabIndex = 35
        Me.Panel63.Tag = "tag_Email_Ordem_Compra"
        '
        'Label141
        '
        Me.Label141.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label141.Location = New System.Drawing.Point(12, 5)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(191, 13)
        Me.Label141.TabIndex = 68
        Me.Label141.Tag = "tag_Email_Orcamentos"
        Me.Label141.Text = "Envio de Orçamentos"
        Me.Label141.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Email_Orcamentos
        '
        Me.txt_Email_Orcamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Email_Orcamentos.Location = New System.Drawing.Point(209, 2)
        Me.txt_Email_Orcamentos.MaxLength = 150
        Me.txt_Email_Orcamentos.Name = "txt_Email_Orcamentos"
        Me.txt_Email_Orcamentos.Size = New System.Drawing.Size(335, 21)
        Me.txt_Email_Orcamentos.TabIndex = 67
        Me.txt_Email_Orcamentos.Tag = "tag_Email_Orcamentos"
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.txt_Email_Ordem_Compra)
        Me.Panel33.Controls.Add(Me.Label72)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(3, 281)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(1222, 24)
        Me.Panel33.TabIndex = 34
        Me.Panel33.Tag = "tag_Email_Ordem_Compra"
        '
        'txt_Email_Ordem_Compra
        '
        Me.txt_Email_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Email_Ordem_Compra.Location = New System.Drawing.Point(209, 2)
        Me.txt_Email_Ordem_Compra.MaxLength = 1000
        Me.txt_Email_Ordem_Compra.Name = "txt_Email_Ordem_Compra"
        Me.txt_Email_Ordem_Compra.Size = New System.Drawing.Size(335, 21)
        Me.txt_Email_Ordem_Compra.TabIndex = 36
        Me.txt_Email_Ordem_Compra.Tag = "tag_Email_Ordem_Compra"
        '
        'Label72
        '
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(12, 5)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(191, 13)
        Me.Label72.TabIndex = 181
        Me.Label72.Tag = "tag_Email_Ordem_Compra"
        Me.Label72.Text = "Email Ordem Compra"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel57
        '
        Me.Panel57.Controls.Add(Me.txtEmailCte)
        Me.Panel57.Controls.Add(Me.Label170)
        Me.Panel57.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel57.Location = New System.Drawing.Point(3, 257)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(1222, 24)
        Me.Panel57.TabIndex = 182
        Me.Panel57.Tag = "tag_Email_Cte"
        '
        'txtEmailCte
        '
        Me.txtEmailCte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailCte.Location = New System.Drawing.Point(209, 2)
        Me.txtEmailCte.MaxLength = 1000
        Me.txtEmailCte.Name = "txtEmailCte"
        Me.txtEmailCte.Size = New System.Drawing.Size(335, 21)
        Me.txtEmailCte.TabIndex = 36
        Me.txtEmailCte.Tag = "tag_Email_Cte"
        '
        'Label170
        '
        Me.Label170.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label170.Location = New System.Drawing.Point(12, 5)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(191, 13)
        Me.Label170.TabIndex = 181
        Me.Label170.Tag = "tag_Email_Cte"
        Me.Label170.Text = "Email CTe"
        Me.Label170.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_EmailNfse
        '
        Me.pnl_EmailNfse.Controls.Add(Me.txt_EmailNfse)
        Me.pnl_EmailNfse.Controls.Add(Me.lb_EmailNfse)
        Me.pnl_EmailNfse.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_EmailNfse.Location = New System.Drawing.Point(3, 233)
        Me.pnl_EmailNfse.Name = "pnl_EmailNfse"
        Me.pnl_EmailNfse.Size = New System.Drawing.Size(1222, 24)
        Me.pnl_EmailNfse.TabIndex = 183
        Me.pnl_EmailNfse.Tag = "tag_EmailNfse"
        '
        'txt_EmailNfse
        '
        Me.txt_EmailNfse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EmailNfse.Location = New System.Drawing.Point(209, 2)
        Me.txt_EmailNfse.MaxLength = 255
        Me.txt_EmailNfse.Name = "txt_EmailNfse"
        Me.txt_EmailNfse.Size = New System.Drawing.Size(335, 21)
        Me.txt_EmailNfse.TabIndex = 35
        Me.txt_EmailNfse.Tag = "tag_EmailNfse"
        '
        'lb_EmailNfse
        '
        Me.lb_EmailNfse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_EmailNfse.Location = New System.Drawing.Point(12, 5)
        Me.lb_EmailNfse.Name = "lb_EmailNfse"
        Me.lb_EmailNfse.Size = New System.Drawing.Size(191, 13)
        Me.lb_EmailNfse.TabIndex = 64
        Me.lb_EmailNfse.Tag = "tag_EmailNfse"
        Me.lb_EmailNfse.Text = "Email NFS-e"
        Me.lb_EmailNfse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    End Sub

End Class
