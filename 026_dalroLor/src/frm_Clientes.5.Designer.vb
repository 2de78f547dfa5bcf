Partial Class frm_Clientes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        txt_NrDDD_Trabalho_Conjuge.TabIndex = 11
        txt_NrDDD_Trabalho_Conjuge.Tag = "tag_DDDTrabalhoConjuge"
        '
        'Label97
        '
        Label97.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label97.Location = New System.Drawing.Point(12, 5)
        Label97.Name = "Label97"
        Label97.Size = New System.Drawing.Size(191, 13)
        Label97.TabIndex = 211
        Label97.Tag = "tag_DDDTrabalhoConjuge"
        Label97.Text = "DDD Trabalho"
        Label97.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel122
        '
        Panel122.Controls.Add(txt_DtAdmissao_Conjuge)
        Panel122.Controls.Add(Label95)
        Panel122.Dock = System.Windows.Forms.DockStyle.Top
        Panel122.Location = New System.Drawing.Point(3, 233)
        Panel122.Name = "Panel122"
        Panel122.Size = New System.Drawing.Size(1222, 24)
        Panel122.TabIndex = 298
        Panel122.Tag = "tag_DataAdmissaoConjuge"
        '
        'txt_DtAdmissao_Conjuge
        '
        txt_DtAdmissao_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_DtAdmissao_Conjuge.Location = New System.Drawing.Point(209, 1)
        txt_DtAdmissao_Conjuge.MaxLength = 10
        txt_DtAdmissao_Conjuge.Name = "txt_DtAdmissao_Conjuge"
        txt_DtAdmissao_Conjuge.Size = New System.Drawing.Size(85, 21)
        txt_DtAdmissao_Conjuge.TabIndex = 10
        txt_DtAdmissao_Conjuge.Tag = "tag_DataAdmissaoConjuge"
        txt_DtAdmissao_Conjuge.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label95
        '
        Label95.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label95.Location = New System.Drawing.Point(12, 5)
        Label95.Name = "Label95"
        Label95.Size = New System.Drawing.Size(191, 13)
        Label95.TabIndex = 208
        Label95.Tag = "tag_DataAdmissaoConjuge"
        Label95.Text = "Dt. Admissão"
        Label95.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel121
        '
        Panel121.Controls.Add(txt_Bairro_Trabalho_Conjuge)
        Panel121.Controls.Add(Label91)
        Panel121.Dock = System.Windows.Forms.DockStyle.Top
        Panel121.Location = New System.Drawing.Point(3, 209)
        Panel121.Name = "Panel121"
        Panel121.Size = New System.Drawing.Size(1222, 24)
        Panel121.TabIndex = 297
        Panel121.Tag = "tag_BairroTrabalhoConjuge"
        '
        'txt_Bairro_Trabalho_Conjuge
        '
        txt_Bairro_Trabalho_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Bairro_Trabalho_Conjuge.Location = New System.Drawing.Point(209, 2)
        txt_Bairro_Trabalho_Conjuge.MaxLength = 40
        txt_Bairro_Trabalho_Conjuge.Name = "txt_Bairro_Trabalho_Conjuge"
        txt_Bairro_Trabalho_Conjuge.Size = New System.Drawing.Size(335, 21)
        txt_Bairro_Trabalho_Conjuge.TabIndex = 9
        txt_Bairro_Trabalho_Conjuge.Tag = "tag_BairroTrabalhoConjuge"
        '
        'Label91
        '
        Label91.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label91.Location = New System.Drawing.Point(12, 6)
        Label91.Name = "Label91"
        Label91.Size = New System.Drawing.Size(191, 13)
        Label91.TabIndex = 202
        Label91.Tag = "tag_BairroTrabalhoConjuge"
        Label91.Text = "Bairro Trabalho"
        Label91.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel120
        '
        Panel120.Controls.Add(txt_Complemento_Trabalho_Conjuge)
        Panel120.Controls.Add(Label90)
        Panel120.Dock = System.Windows.Forms.DockStyle.Top
        Panel120.Location = New System.Drawing.Point(3, 185)
        Panel120.Name = "Panel120"
        Panel120.Size = New System.Drawing.Size(1222, 24)
        Panel120.TabIndex = 296
        Panel120.Tag = "tag_ComplementoTrabalhConjugeo"
        '
        'txt_Complemento_Trabalho_Conjuge
        '
        txt_Complemento_Trabalho_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Complemento_Trabalho_Conjuge.Location = New System.Drawing.Point(209, 2)
        txt_Complemento_Trabalho_Conjuge.MaxLength = 50
        txt_Complemento_Trabalho_Conjuge.Name = "txt_Complemento_Trabalho_Conjuge"
        txt_Complemento_Trabalho_Conjuge.Size = New System.Drawing.Size(158, 21)
        txt_Complemento_Trabalho_Conjuge.TabIndex = 8
        txt_Complemento_Trabalho_Conjuge.Tag = "tag_ComplementoTrabalhConjugeo"
        '
        'Label90
        '
        Label90.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label90.Location = New System.Drawing.Point(12, 6)
        Label90.Name = "Label90"
        Label90.Size = New System.Drawing.Size(191, 13)
        Label90.TabIndex = 201
        Label90.Tag = "tag_ComplementoTrabalhConjugeo"
        Label90.Text = "Complemento Trabalho"
        Label90.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel119
        '
        Panel119.Controls.Add(txt_Endereco_Trabalho_Conjuge)
        Panel119.Controls.Add(Label89)
        Panel119.Dock = System.Windows.Forms.DockStyle.Top
        Panel119.Location = New System.Drawing.Point(3, 161)
        Panel119.Name = "Panel119"
        Panel119.Size = New System.Drawing.Size(1222, 24)
        Panel119.TabIndex = 295
        Panel119.Tag = "tag_ConjugeEnderecoTrabalho"
        '
        'txt_Endereco_Trabalho_Conjuge
        '
        txt_Endereco_Trabalho_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Endereco_Trabalho_Conjuge.Location = New System.Drawing.Point(209, 2)
        txt_Endereco_Trabalho_Conjuge.MaxLength = 60
        txt_Endereco_Trabalho_Conjuge.Name = "txt_Endereco_Trabalho_Conjuge"
        txt_Endereco_Trabalho_Conjuge.Size = New System.Drawing.Size(532, 21)
        txt_Endereco_Trabalho_Conjuge.TabIndex = 7
        txt_Endereco_Trabalho_Conjuge.Tag = "tag_ConjugeEnderecoTrabalho"
        '
        'Label89
        '
        Label89.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label89.Location = New System.Drawing.Point(12, 6)
        Label89.Name = "Label89"
        Label89.Size = New System.Drawing.Size(191, 13)
        Label89.TabIndex = 198
        Label89.Tag = "tag_ConjugeEnderecoTrabalho"
        Label89.Text = "Endereço Trabalho"
        Label89.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel118
        '
        Panel118.Controls.Add(txt_Cidade_Trabalho_Conjuge)
        Panel118.Controls.Add(lbl_Cidade_Trabalho_Conjuge)
        Panel118.Controls.Add(btn_Cidade_Trabalho_Conjuge)
        Panel118.Controls.Add(Label93)
        Panel118.Dock = System.Windows.Forms.DockStyle.Top
        Panel118.Location = New System.Drawing.Point(3, 137)
        Panel118.Name = "Panel118"
        Panel118.Size = New System.Drawing.Size(1222, 24)
        Panel118.TabIndex = 294
        Panel118.Tag = "tag_ConjugeCidadeTrabalho"
        '
        'txt_Cidade_Trabalho_Conjuge
        '
        txt_Cidade_Trabalho_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Cidade_Trabalho_Conjuge.Location = New System.Drawing.Point(209, 2)
        txt_Cidade_Trabalho_Conjuge.Name = "txt_Cidade_Trabalho_Conjuge"
        txt_Cidade_Trabalho_Conjuge.Size = New System.Drawing.Size(60, 21)
        txt_Cidade_Trabalho_Conjuge.TabIndex = 5
        txt_Cidade_Trabalho_Conjuge.Tag = "tag_ConjugeCidadeTrabalho"
        txt_Cidade_Trabalho_Conjuge.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cidade_Trabalho_Conjuge
        '
        lbl_Cidade_Trabalho_Conjuge.AutoSize = True
        lbl_Cidade_Trabalho_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Cidade_Trabalho_Conjuge.Location = New System.Drawing.Point(299, 6)
        lbl_Cidade_Trabalho_Conjuge.Name = "lbl_Cidade_Trabalho_Conjuge"
        lbl_Cidade_Trabalho_Conjuge.Size = New System.Drawing.Size(165, 13)
        lbl_Cidade_Trabalho_Conjuge.TabIndex = 205
        lbl_Cidade_Trabalho_Conjuge.Tag = "tag_ConjugeCidadeTrabalho"
        lbl_Cidade_Trabalho_Conjuge.Text = "CIDADE TRABALHO CONJUGE"
        '
        'btn_Cidade_Trabalho_Conjuge
        '
        btn_Cidade_Trabalho_Conjuge.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Cidade_Trabalho_Conjuge.Location = New System.Drawing.Point(270, 1)
        btn_Cidade_Trabalho_Conjuge.Name = "btn_Cidade_Trabalho_Conjuge"
        btn_Cidade_Trabalho_Conjuge.Size = New System.Drawing.Size(25, 23)
        btn_Cidade_Trabalho_Conjuge.TabIndex = 6
        btn_Cidade_Trabalho_Conjuge.TabStop = False
        btn_Cidade_Trabalho_Conjuge.Tag = "tag_ConjugeCidadeTrabalho"
        btn_Cidade_Trabalho_Conjuge.Text = "..."
        btn_Cidade_Trabalho_Conjuge.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Cidade_Trabalho_Conjuge.UseVisualStyleBackColor = True
        '
        'Label93
        '
        Label93.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label93.Location = New System.Drawing.Point(12, 6)
        Label93.Name = "Label93"
        Label93.Size = New System.Drawing.Size(191, 13)
        Label93.TabIndex = 206
        Label93.Tag = "tag_ConjugeCidadeTrabalho"
        Label93.Text = "Cidade Trabalho"
        Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel117
        '
        Panel117.Controls.Add(txt_CEP_Trabalho_Conjuge)
        Panel117.Controls.Add(Label94)
        Panel117.Dock = System.Windows.Forms.DockStyle.Top
        Panel117.Location = New System.Drawing.Point(3, 113)
        Panel117.Name = "Panel117"
        Panel117.Size = New System.Drawing.Size(1222, 24)
        Panel117.TabIndex = 293
        Panel117.Tag = "tag_ConjugeCEPTrabalho"
        '
        'txt_CEP_Trabalho_Conjuge
        '
        txt_CEP_Trabalho_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_CEP_Trabalho_Conjuge.Location = New System.Drawing.Point(209, 2)
        txt_CEP_Trabalho_Conjuge.MaxLength = 8
        txt_CEP_Trabalho_Conjuge.Name = "txt_CEP_Trabalho_Conjuge"
        txt_CEP_Trabalho_Conjuge.Size = New System.Drawing.Size(60, 21)
        txt_CEP_Trabalho_Conjuge.TabIndex = 4
        txt_CEP_Trabalho_Conjuge.Tag = "tag_ConjugeCEPTrabalho"
        '
        'Label94
        '
        Label94.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label94.Location = New System.Drawing.Point(12, 6)
        Label94.Name = "Label94"
        Label94.Size = New System.Drawing.Size(191, 13)
        Label94.TabIndex = 119
        Label94.Tag = "tag_ConjugeCEPTrabalho"
        Label94.Text = "Conjuge CEP Trabaho"
        Label94.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel116
        '
        Panel116.Controls.Add(txt_Empresa_Conjuge)
        Panel116.Controls.Add(Label88)
        Panel116.Dock = System.Windows.Forms.DockStyle.Top
        Panel116.Location = New System.Drawing.Point(3, 89)
        Panel116.Name = "Panel116"
        Panel116.Size = New System.Drawing.Size(1222, 24)
        Panel116.TabIndex = 292
        Panel116.Tag = "tag_ConjugeEmpresaTrabalho"
        '
        'txt_Empresa_Conjuge
        '
        txt_Empresa_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Empresa_Conjuge.Location = New System.Drawing.Point(209, 1)
        txt_Empresa_Conjuge.MaxLength = 50
        txt_Empresa_Conjuge.Name = "txt_Empresa_Conjuge"
        txt_Empresa_Conjuge.Size = New System.Drawing.Size(335, 21)
        txt_Empresa_Conjuge.TabIndex = 3
        txt_Empresa_Conjuge.Tag = "tag_ConjugeEmpresaTrabalho"
        '
        'Label88
        '
        Label88.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label88.Location = New System.Drawing.Point(12, 5)
        Label88.Name = "Label88"
        Label88.Size = New System.Drawing.Size(191, 13)
        Label88.TabIndex = 196
        Label88.Tag = "tag_ConjugeEmpresaTrabalho"
        Label88.Text = "Empresa Trabalho"
        Label88.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel115
        '
        Panel115.Controls.Add(txt_Profissao_Conjuge)
        Panel115.Controls.Add(Label87)
        Panel115.Dock = System.Windows.Forms.DockStyle.Top
        Panel115.Location = New System.Drawing.Point(3, 65)
        Panel115.Name = "Panel115"
        Panel115.Size = New System.Drawing.Size(1222, 24)
        Panel115.TabIndex = 291
        Panel115.Tag = "tag_ConjugeProfissao"
        '
        'txt_Profissao_Conjuge
        '
        txt_Profissao_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Profissao_Conjuge.Location = New System.Drawing.Point(209, 1)
        txt_Profissao_Conjuge.MaxLength = 50
        txt_Profissao_Conjuge.Name = "txt_Profissao_Conjuge"
        txt_Profissao_Conjuge.Size = New System.Drawing.Size(335, 21)
        txt_Profissao_Conjuge.TabIndex = 2
        txt_Profissao_Conjuge.Tag = "tag_ConjugeProfissao"
        '
        'Label87
        '
        Label87.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label87.Location = New System.Drawing.Point(12, 5)
        Label87.Name = "Label87"
        Label87.Size = New System.Drawing.Size(191, 13)
        Label87.TabIndex = 194
        Label87.Tag = "tag_ConjugeProfissao"
        Label87.Text = "Profissão"
        Label87.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel114
        '
        Panel114.Controls.Add(txt_DtNascimento_Conjuge)
        Panel114.Controls.Add(Label79)
        Panel114.Dock = System.Windows.Forms.DockStyle.Top
        Panel114.Location = New System.Drawing.Point(3, 41)
        Panel114.Name = "Panel114"
        Panel114.Size = New System.Drawing.Size(1222, 24)
        Panel114.TabIndex = 290
        Panel114.Tag = "tag_DataNascimentoConjuge"
        '
        'txt_DtNascimento_Conjuge
        '
        txt_DtNascimento_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_DtNascimento_Conjuge.Location = New System.Drawing.Point(209, 1)
        txt_DtNascimento_Conjuge.MaxLength = 10
        txt_DtNascimento_Conjuge.Name = "txt_DtNascimento_Conjuge"
        txt_DtNascimento_Conjuge.Size = New System.Drawing.Size(85, 21)
        txt_DtNascimento_Conjuge.TabIndex = 1
        txt_DtNascimento_Conjuge.Tag = "tag_DataNascimentoConjuge"
        txt_DtNascimento_Conjuge.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label79
        '
        Label79.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label79.Location = New System.Drawing.Point(12, 5)
        Label79.Name = "Label79"
        Label79.Size = New System.Drawing.Size(191, 13)
        Label79.TabIndex = 192
        Label79.Tag = "tag_DataNascimentoConjuge"
        Label79.Text = "Dt. Nascimento"
        Label79.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel113
        '
        Panel113.Controls.Add(txt_Conjuge)
        Panel113.Controls.Add(Label32)
        Panel113.Dock = System.Windows.Forms.DockStyle.Top
        Panel113.Location = New System.Drawing.Point(3, 17)
        Panel113.Name = "Panel113"
        Panel113.Size = New System.Drawing.Size(1222, 24)
        Panel113.TabIndex = 289
        Panel113.Tag = "tag_NomeConjuge"
        '
        'txt_Conjuge
        '
        txt_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Conjuge.Location = New System.Drawing.Point(209, 2)
        txt_Conjuge.MaxLength = 100
        txt_Conjuge.Name = "txt_Conjuge"
        txt_Conjuge.Size = New System.Drawing.Size(335, 21)
        txt_Conjuge.TabIndex = 0
        txt_Conjuge.Tag = "tag_NomeConjuge"
        '
        'Label32
        '
        Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label32.Location = New System.Drawing.Point(12, 6)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(191, 13)
        Label32.TabIndex = 95
        Label32.Tag = "tag_NomeConjuge"
        Label32.Text = "Nome Cônjuge"
        Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grb5PessoaFisica
        '
        grb5PessoaFisica.Controls.Add(Panel112)
        grb5PessoaFisica.Controls.Add(Panel111)
        grb5PessoaFisica.Controls.Add(Panel110)
        grb5PessoaFisica.Controls.Add(Panel109)
        grb5PessoaFisica.Controls.Add(Panel108)
        grb5PessoaFisica.Controls.Add(Panel107)
        grb5PessoaFisica.Controls.Add(Panel106)
        grb5PessoaFisica.Controls.Add(Panel105)
        grb5PessoaFisica.Controls.Add(Panel104)
        grb5PessoaFisica.Controls.Add(Panel103)
        grb5PessoaFisica.Controls.Add(Panel102)
        grb5PessoaFisica.Controls.Add(Panel101)
        grb5PessoaFisica.Controls.Add(Panel100)
        grb5PessoaFisica.Controls.Add(Panel99)
        grb5PessoaFisica.Controls.Add(Panel98)
        grb5PessoaFisica.Controls.Add(Panel97)
        grb5PessoaFisica.Controls.Add(Panel96)
        grb5PessoaFisica.Controls.Add(Panel95)
        grb5PessoaFisica.Controls.Add(Panel94)
        grb5PessoaFisica.Controls.Add(Panel93)
        grb5PessoaFisica.Controls.Add(Panel92)
        grb5PessoaFisica.Controls.Add(Panel91)
        grb5PessoaFisica.Controls.Add(Panel90)
        grb5PessoaFisica.Controls.Add(Panel89)
        grb5PessoaFisica.Controls.Add(Panel88)
        grb5PessoaFisica.Controls.Add(Panel87)
        grb5PessoaFisica.Controls.Add(Panel86)
        grb5PessoaFisica.Controls.Add(Panel85)
        grb5PessoaFisica.Controls.Add(Panel84)
        grb5PessoaFisica.Controls.Add(Panel55)
        grb5PessoaFisica.Dock = System.Windows.Forms.DockStyle.Top
        grb5PessoaFisica.Location = New System.Drawing.Point(0, 1618)
        grb5PessoaFisica.Name = "grb5PessoaFisica"
        grb5PessoaFisica.Size = New System.Drawing.Size(1228, 741)
        grb5PessoaFisica.TabIndex = 349
        grb5PessoaFisica.TabStop = False
        grb5PessoaFisica.Tag = "tag_Pessoa_Fisica"
        grb5PessoaFisica.Text = " Pessoa Física "
        '
        'Panel112
        '
        Panel112.Controls.Add(cmb_Enviar_SPC)
        Panel112.Controls.Add(Label111)
        Panel112.Dock = System.Windows.Forms.DockStyle.Top
        Panel112.Location = New System.Drawing.Point(3, 713)
        Panel112.Name = "Panel112"
        Panel112.Size = New System.Drawing.Size(1222, 24)
        Panel112.TabIndex = 288
        Panel112.Tag = "tag_EnviarParaSPC"
        '
        'cmb_Enviar_SPC
        '
        cmb_Enviar_SPC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Enviar_SPC.FormattingEnabled = True
        cmb_Enviar_SPC.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Enviar_SPC.Location = New System.Drawing.Point(209, 1)
        cmb_Enviar_SPC.Name = "cmb_Enviar_SPC"
        cmb_Enviar_SPC.Size = New System.Drawing.Size(60, 21)
        cmb_Enviar_SPC.TabIndex = 32
        cmb_Enviar_SPC.Tag = "tag_EnviarParaSPC"
        '
        'Label111
        '
        Label111.Location = New System.Drawing.Point(12, 5)
        Label111.Name = "Label111"
        Label111.Size = New System.Drawing.Size(191, 13)
        Label111.TabIndex = 241
        Label111.Tag = "tag_EnviarParaSPC"
        Label111.Text = "Enviar para SPC"
        Label111.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel111
        '
        Panel111.Controls.Add(txt_Tipo_Residencia)
        Panel111.Controls.Add(Label105)
        Panel111.Dock = System.Windows.Forms.DockStyle.Top
        Panel111.Location = New System.Drawing.Point(3, 689)
        Panel111.Name = "Panel111"
        Panel111.Size = New System.Drawing.Size(1222, 24)
        Panel111.TabIndex = 287
        Panel111.Tag = "tag_TipoResidencia"
        '
        'txt_Tipo_Residencia
        '
        txt_Tipo_Residencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Tipo_Residencia.Location = New System.Drawing.Point(209, 2)
        txt_Tipo_Residencia.MaxLength = 40
        txt_Tipo_Residencia.Name = "txt_Tipo_Residencia"
        txt_Tipo_Residencia.Size = New System.Drawing.Size(335, 21)
        txt_Tipo_Residencia.TabIndex = 31
        txt_Tipo_Residencia.Tag = "tag_TipoResidencia"
        '
        'Label105
        '
        Label105.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label105.Location = New System.Drawing.Point(12, 6)
        Label105.Name = "Label105"
        Label105.Size = New System.Drawing.Size(191, 13)
        Label105.TabIndex = 228
        Label105.Tag = "tag_TipoResidencia"
        Label105.Text = "Tipo de Residência"
        Label105.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel110
        '
        Panel110.Controls.Add(txt_Tempo_Residencia)
        Panel110.Controls.Add(Label103)
        Panel110.Dock = System.Windows.Forms.DockStyle.Top
        Panel110.Location = New System.Drawing.Point(3, 665)
        Panel110.Name = "Panel110"
        Panel110.Size = New System.Drawing.Size(1222, 24)
        Panel110.TabIndex = 286
        Panel110.Tag = "tag_TempoResidencia"
        '
        'txt_Tempo_Residencia
        '
        txt_Tempo_Residencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Tempo_Residencia.Location = New System.Drawing.Point(209, 2)
        txt_Tempo_Residencia.MaxLength = 40
        txt_Tempo_Residencia.Name = "txt_Tempo_Residencia"
        txt_Tempo_Residencia.Size = New System.Drawing.Size(335, 21)
        txt_Tempo_Residencia.TabIndex = 30
        txt_Tempo_Residencia.Tag = "tag_TempoResidencia"
        '
        'Label103
        '
        Label103.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label103.Location = New System.Drawing.Point(12, 6)
        Label103.Name = "Label103"
        Label103.Size = New System.Drawing.Size(191, 13)
        Label103.TabIndex = 224
        Label103.Tag = "tag_TempoResidencia"
        Label103.Text = "Tempo de Residência"
        Label103.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel109
        '
        Panel109.Controls.Add(txt_Emprego_Anterior)
        Panel109.Controls.Add(Label104)
        Panel109.Dock = System.Windows.Forms.DockStyle.Top
        Panel109.Location = New System.Drawing.Point(3, 641)
        Panel109.Name = "Panel109"
        Panel109.Size = New System.Drawing.Size(1222, 24)
        Panel109.TabIndex = 285
        Panel109.Tag = "tag_EntregoAnterior"
        '
        'txt_Emprego_Anterior
        '
        txt_Emprego_Anterior.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Emprego_Anterior.Location = New System.Drawing.Point(209, 2)
        txt_Emprego_Anterior.MaxLength = 40
        txt_Emprego_Anterior.Name = "txt_Emprego_Anterior"
        txt_Emprego_Anterior.Size = New System.Drawing.Size(335, 21)
        txt_Emprego_Anterior.TabIndex = 29
        txt_Emprego_Anterior.Tag = "tag_EntregoAnterior"
        '
        'Label104
        '
        Label104.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label104.Location = New System.Drawing.Point(12, 6)
        Label104.Name = "Label104"
        Label104.Size = New System.Drawing.Size(191, 13)
        Label104.TabIndex = 226
        Label104.Tag = "tag_EntregoAnterior"
        Label104.Text = "Emprego Anterior"
        Label104.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel108
        '
        Panel108.Controls.Add(txt_VlFinanciamento)
        Panel108.Controls.Add(Label106)
        Panel108.Dock = System.Windows.Forms.DockStyle.Top
        Panel108.Location = New System.Drawing.Point(3, 617)
        Panel108.Name = "Panel108"
        Panel108.Size = New System.Drawing.Size(1222, 24)
        Panel108.TabIndex = 284
        Panel108.Tag = "tag_ValorFinanciamento"
        '
        'txt_VlFinanciamento
        '
        txt_VlFinanciamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_VlFinanciamento.Location = New System.Drawing.Point(209, 1)
        txt_VlFinanciamento.MaxLength = 9
        txt_VlFinanciamento.Name = "txt_VlFinanciamento"
        txt_VlFinanciamento.Size = New System.Drawing.Size(83, 21)
        txt_VlFinanciamento.TabIndex = 28
        txt_VlFinanciamento.Tag = "tag_ValorFinanciamento"
        txt_VlFinanciamento.Text = "0,00"
        txt_VlFinanciamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label106
        '
        Label106.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label106.Location = New System.Drawing.Point(12, 5)
        Label106.Name = "Label106"
        Label106.Size = New System.Drawing.Size(191, 13)
        Label106.TabIndex = 233
        Label106.Tag = "tag_ValorFinanciamento"
        Label106.Text = "Valor Financiamento"
        Label106.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel107
        '
        Panel107.Controls.Add(txt_VlAluguel)
        Panel107.Controls.Add(Label107)
        Panel107.Dock = System.Windows.Forms.DockStyle.Top
        Panel107.Location = New System.Drawing.Point(3, 593)
        Panel107.Name = "Panel107"
        Panel107.Size = New System.Drawing.Size(1222, 24)
        Panel107.TabIndex = 283
        Panel107.Tag = "tag_ValorAluguel"
        '
        'txt_VlAluguel
        '
        txt_VlAluguel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_VlAluguel.Location = New System.Drawing.Point(209, 2)
        txt_VlAluguel.MaxLength = 9
        txt_VlAluguel.Name = "txt_VlAluguel"
        txt_VlAluguel.Size = New System.Drawing.Size(83, 21)
        txt_VlAluguel.TabIndex = 27
        txt_VlAluguel.Tag = "tag_ValorAluguel"
        txt_VlAluguel.Text = "0,00"
        txt_VlAluguel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label107
        '
        Label107.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label107.Location = New System.Drawing.Point(12, 6)
        Label107.Name = "Label107"
        Label107.Size = New System.Drawing.Size(191, 13)
        Label107.TabIndex = 231
        Label107.Tag = "tag_ValorAluguel"
        Label107.Text = "Valor Aluguel"
        Label107.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel106
        '
        Panel106.Controls.Add(txt_VlOutras_Rendas)
        Panel106.Controls.Add(Label102)
        Panel106.Dock = System.Windows.Forms.DockStyle.Top
        Panel106.Location = New System.Drawing.Point(3, 569)
        Panel106.Name = "Panel106"
        Panel106.Size = New System.Drawing.Size(1222, 24)
        Panel106.TabIndex = 282
        Panel106.Tag = "tag_OutrasRendas"
        '
        'txt_VlOutras_Rendas
        '
        txt_VlOutras_Rendas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_VlOutras_Rendas.Location = New System.Drawing.Point(209, 2)
        txt_VlOutras_Rendas.MaxLength = 9
        txt_VlOutras_Rendas.Name = "txt_VlOutras_Rendas"
        txt_VlOutras_Rendas.Size = New System.Drawing.Size(83, 21)
        txt_VlOutras_Rendas.TabIndex = 26
        txt_VlOutras_Rendas.Tag = "tag_OutrasRendas"
        txt_VlOutras_Rendas.Text = "0,00"
        txt_VlOutras_Rendas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label102
        '
        Label102.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label102.Location = New System.Drawing.Point(12, 6)
        Label102.Name = "Label102"
        Label102.Size = New System.Drawing.Size(191, 13)
        Label102.TabIndex = 222
        Label102.Tag = "tag_OutrasRendas"
        Label102.Text = "Outras Rendas"
        Label102.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel105
        '
        Panel105.Controls.Add(Label85)
        Panel105.Controls.Add(txt_VlRenda_Familiar)
        Panel105.Dock = System.Windows.Forms.DockStyle.Top
        Panel105.Location = New System.Drawing.Point(3, 545)
        Panel105.Name = "Panel105"
        Panel105.Size = New System.Drawing.Size(1222, 24)
        Panel105.TabIndex = 281
        Panel105.Tag = "tag_RendaFamiliar"
        '
        'Label85
        '
        Label85.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label85.Location = New System.Drawing.Point(12, 6)
        Label85.Name = "Label85"
        Label85.Size = New System.Drawing.Size(191, 13)
        Label85.TabIndex = 192
        Label85.Tag = "tag_RendaFamiliar"
        Label85.Text = "Renda Familiar"
        Label85.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_VlRenda_Familiar
        '
        txt_VlRenda_Familiar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_VlRenda_Familiar.Location = New System.Drawing.Point(209, 2)
        txt_VlRenda_Familiar.MaxLength = 9
        txt_VlRenda_Familiar.Name = "txt_VlRenda_Familiar"
        txt_VlRenda_Familiar.Size = New System.Drawing.Size(83, 21)
        txt_VlRenda_Familiar.TabIndex = 191
        txt_VlRenda_Familiar.Tag = "tag_RendaFamiliar"
        txt_VlRenda_Familiar.Text = "0,00"
        txt_VlRenda_Familiar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel104
        '
        Panel104.Controls.Add(txt_VlSalario)
        Panel104.Controls.Add(Label86)
        Panel104.Dock = System.Windows.Forms.DockStyle.Top
        Panel104.Location = New System.Drawing.Point(3, 521)
        Panel104.Name = "Panel104"
        Panel104.Size = New System.Drawing.Size(1222, 24)
        Panel104.TabIndex = 280
        Panel104.Tag = "tag_Salario"
        '
        'txt_VlSalario
        '
        txt_VlSalario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_VlSalario.Location = New System.Drawing.Point(209, 2)
        txt_VlSalario.MaxLength = 9
        txt_VlSalario.Name = "txt_VlSalario"
        txt_VlSalario.Size = New System.Drawing.Size(83, 21)
        txt_VlSalario.TabIndex = 24
        txt_VlSalario.Tag = "tag_Salario"
        txt_VlSalario.Text = "0,00"
        txt_VlSalario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label86
        '
        Label86.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label86.Location = New System.Drawing.Point(12, 6)
        Label86.Name = "Label86"
        Label86.Size = New System.Drawing.Size(191, 13)
        Label86.TabIndex = 189
        Label86.Tag = "tag_Salario"
        Label86.Text = "Salário"
        Label86.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel103
        '
        Panel103.Controls.Add(txt_Pessoa_Contato)
        Panel103.Controls.Add(Label110)
        Panel103.Dock = System.Windows.Forms.DockStyle.Top
        Panel103.Location = New System.Drawing.Point(3, 497)
        Panel103.Name = "Panel103"
        Panel103.Size = New System.Drawing.Size(1222, 24)
        Panel103.TabIndex = 279
        Panel103.Tag = "tag_PessoaParaContato"
        '
        'txt_Pessoa_Contato
        '
        txt_Pessoa_Contato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Pessoa_Contato.Location = New System.Drawing.Point(209, 2)
        txt_Pessoa_Contato.MaxLength = 50
        txt_Pessoa_Contato.Name = "txt_Pessoa_Contato"
        txt_Pessoa_Contato.Size = New System.Drawing.Size(335, 21)
        txt_Pessoa_Contato.TabIndex = 23
        txt_Pessoa_Contato.Tag = "tag_PessoaParaContato"
        '
        'Label110
        '
        Label110.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label110.Location = New System.Drawing.Point(12, 6)
        Label110.Name = "Label110"
        Label110.Size = New System.Drawing.Size(191, 13)
        Label110.TabIndex = 239
        Label110.Tag = "tag_PessoaParaContato"
        Label110.Text = "Pessoa para Contato"
        Label110.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel102
        '
        Panel102.Controls.Add(txt_Telefone_Residencia)
        Panel102.Controls.Add(Label108)
        Panel102.Dock = System.Windows.Forms.DockStyle.Top
        Panel102.Location = New System.Drawing.Point(3, 473)
        Panel102.Name = "Panel102"
        Panel102.Size = New System.Drawing.Size(1222, 24)
        Panel102.TabIndex = 278
        Panel102.Tag = "tag_TelefoneResidencial"
        '
        'txt_Telefone_Residencia
        '
        txt_Telefone_Residencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Telefone_Residencia.Location = New System.Drawing.Point(209, 2)
        txt_Telefone_Residencia.MaxLength = 11
        txt_Telefone_Residencia.Name = "txt_Telefone_Residencia"
        txt_Telefone_Residencia.Size = New System.Drawing.Size(83, 21)
        txt_Telefone_Residencia.TabIndex = 22
        txt_Telefone_Residencia.Tag = "tag_TelefoneResidencial"
        '
        'Label108
        '
        Label108.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label108.Location = New System.Drawing.Point(12, 6)
        Label108.Name = "Label108"
        Label108.Size = New System.Drawing.Size(191, 13)
        Label108.TabIndex = 237
        Label108.Tag = "tag_TelefoneResidencial"
        Label108.Text = "Telefone Residêncial"
        Label108.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel101
        '
        Panel101.Controls.Add(txt_NrDDD_Residencia)
        Panel101.Controls.Add(Label109)
        Panel101.Dock = System.Windows.Forms.DockStyle.Top
        Panel101.Location = New System.Drawing.Point(3, 449)
        Panel101.Name = "Panel101"
        Panel101.Size = New System.Drawing.Size(1222, 24)
        Panel101.TabIndex = 277
        Panel101.Tag = "tag_DDDResidencial"
        '
        'txt_NrDDD_Residencia
        '
        txt_NrDDD_Residencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_NrDDD_Residencia.Location = New System.Drawing.Point(209, 2)
        txt_NrDDD_Residencia.MaxLength = 2
        txt_NrDDD_Residencia.Name = "txt_NrDDD_Residencia"
        txt_NrDDD_Residencia.Size = New System.Drawing.Size(42, 21)
        txt_NrDDD_Residencia.TabIndex = 21
        txt_NrDDD_Residencia.Tag = "tag_DDDResidencial"
        '
        'Label109
        '
        Label109.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label109.Location = New System.Drawing.Point(12, 6)
        Label109.Name = "Label109"
        Label109.Size = New System.Drawing.Size(191, 13)
        Label109.TabIndex = 236
        Label109.Tag = "tag_DDDResidencial"
        Label109.Text = "DDD Residêncial"
        Label109.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel100
        '
        Panel100.Controls.Add(txt_Telefone_Trabalho)
        Panel100.Controls.Add(Label83)
        Panel100.Dock = System.Windows.Forms.DockStyle.Top
        Panel100.Location = New System.Drawing.Point(3, 425)
        Panel100.Name = "Panel100"
        Panel100.Size = New System.Drawing.Size(1222, 24)
        Panel100.TabIndex = 276
        Panel100.Tag = "tag_TelefoneTrabalho"
        '
        'txt_Telefone_Trabalho
        '
        txt_Telefone_Trabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Telefone_Trabalho.Location = New System.Drawing.Point(209, 2)
        txt_Telefone_Trabalho.MaxLength = 11
        txt_Telefone_Trabalho.Name = "txt_Telefone_Trabalho"
        txt_Telefone_Trabalho.Size = New System.Drawing.Size(83, 21)
        txt_Telefone_Trabalho.TabIndex = 20
        txt_Telefone_Trabalho.Tag = "tag_TelefoneTrabalho"
        '
        'Label83
        '
        Label83.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label83.Location = New System.Drawing.Point(12, 6)
        Label83.Name = "Label83"
        Label83.Size = New System.Drawing.Size(191, 13)
        Label83.TabIndex = 127
        Label83.Tag = "tag_TelefoneTrabalho"
        Label83.Text = "Telefone Trabalho"
        Label83.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel99
        '
        Panel99.Controls.Add(txt_DDD_Trabalho)
        Panel99.Controls.Add(Label84)
        Panel99.Dock = System.Windows.Forms.DockStyle.Top
        Panel99.Location = New System.Drawing.Point(3, 401)
        Panel99.Name = "Panel99"
        Panel99.Size = New System.Drawing.Size(1222, 24)
        Panel99.TabIndex = 275
        Panel99.Tag = "tag_DDDTrabalho"
        '
        'txt_DDD_Trabalho
        '
        txt_DDD_Trabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_DDD_Trabalho.Location = New System.Drawing.Point(209, 2)
        txt_DDD_Trabalho.MaxLength = 2
        txt_DDD_Trabalho.Name = "txt_DDD_Trabalho"
        txt_DDD_Trabalho.Size = New System.Drawing.Size(42, 21)
        txt_DDD_Trabalho.TabIndex = 19
        txt_DDD_Trabalho.Tag = "tag_DDDTrabalho"
        '
        'Label84
        '
        Label84.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label84.Location = New System.Drawing.Point(12, 6)
        Label84.Name = "Label84"
        Label84.Size = New System.Drawing.Size(191, 13)
        Label84.TabIndex = 126
        Label84.Tag = "tag_DDDTrabalho"
        Label84.Text = "DDD Trabalho"
        Label84.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel98
        '
        Panel98.Controls.Add(txt_CEP_Trabalho)
        Panel98.Controls.Add(Label117)
        Panel98.Dock = System.Windows.Forms.DockStyle.Top
        Panel98.Location = New System.Drawing.Point(3, 377)
        Panel98.Name = "Panel98"
        Panel98.Size = New System.Drawing.Size(1222, 24)
        Panel98.TabIndex = 274
        Panel98.Tag = "tag_CEPTrabalho"
        '
        'txt_CEP_Trabalho
        '
        txt_CEP_Trabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_CEP_Trabalho.Location = New System.Drawing.Point(209, 2)
        txt_CEP_Trabalho.MaxLength = 8
        txt_CEP_Trabalho.Name = "txt_CEP_Trabalho"
        txt_CEP_Trabalho.Size = New System.Drawing.Size(60, 21)
        txt_CEP_Trabalho.TabIndex = 18
        txt_CEP_Trabalho.Tag = "tag_CEPTrabalho"
        '
        'Label117
        '
        Label117.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label117.Location = New System.Drawing.Point(12, 6)
        Label117.Name = "Label117"
        Label117.Size = New System.Drawing.Size(191, 13)
        Label117.TabIndex = 254
        Label117.Tag = "tag_CEPTrabalho"
        Label117.Text = "CEP Trabaho"
        Label117.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel97
        '
        Panel97.Controls.Add(txt_Bairro_Trabalho)
        Panel97.Controls.Add(Label)
        Panel97.Dock = System.Windows.Forms.DockStyle.Top
        Panel97.Location = New System.Drawing.Point(3, 353)
        Panel97.Name = "Panel97"
        Panel97.Size = New System.Drawing.Size(1222, 24)
        Panel97.TabIndex = 273
        Panel97.Tag = "tag_BairroTrabalho"
        '
        'txt_Bairro_Trabalho
        '
        txt_Bairro_Trabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Bairro_Trabalho.Location = New System.Drawing.Point(209, 2)
        txt_Bairro_Trabalho.MaxLength = 40
        txt_Bairro_Trabalho.Name = "txt_Bairro_Trabalho"
        txt_Bairro_Trabalho.Size = New System.Drawing.Size(335, 21)
        txt_Bairro_Trabalho.TabIndex = 17
        txt_Bairro_Trabalho.Tag = "tag_BairroTrabalho"
        '
        'Label
        '
        Label.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label.Location = New System.Drawing.Point(12, 6)
        Label.Name = "Label"
        Label.Size = New System.Drawing.Size(191, 13)
        Label.TabIndex = 256
        Label.Tag = "tag_BairroTrabalho"
        Label.Text = "Bairro Trabalho"
        Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel96
        '
        Panel96.Controls.Add(txt_Complemento_Trabalho)
        Panel96.Controls.Add(Label222)
        Panel96.Dock = System.Windows.Forms.DockStyle.Top
        Panel96.Location = New System.Drawing.Point(3, 329)
        Panel96.Name = "Panel96"
        Panel96.Size = New System.Drawing.Size(1222, 24)
        Panel96.TabIndex = 272
        Panel96.Tag = "tag_ComplementoTrabalho"
        '
        'txt_Complemento_Trabalho
        '
        txt_Complemento_Trabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Complemento_Trabalho.Location = New System.Drawing.Point(209, 1)
        txt_Complemento_Trabalho.MaxLength = 50
        txt_Complemento_Trabalho.Name = "txt_Complemento_Trabalho"
        txt_Complemento_Trabalho.Size = New System.Drawing.Size(158, 21)
        txt_Complemento_Trabalho.TabIndex = 16
        txt_Complemento_Trabalho.Tag = "tag_ComplementoTrabalho"
        '
        'Label222
        '
        Label222.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label222.Location = New System.Drawing.Point(12, 5)
        Label222.Name = "Label222"
        Label222.Size = New System.Drawing.Size(191, 13)
        Label222.TabIndex = 255
        Label222.Tag = "tag_ComplementoTrabalho"
        Label222.Text = "Complemento Trabalho"
        Label222.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel95
        '
        Panel95.Controls.Add(txt_Endereco_Trabalho)
        Panel95.Controls.Add(Label82)
        Panel95.Dock = System.Windows.Forms.DockStyle.Top
        Panel95.Location = New System.Drawing.Point(3, 305)
        Panel95.Name = "Panel95"
        Panel95.Size = New System.Drawing.Size(1222, 24)
        Panel95.TabIndex = 271
        Panel95.Tag = "tag_EnderecoTrabalho"
        '
        'txt_Endereco_Trabalho
        '
        txt_Endereco_Trabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Endereco_Trabalho.Location = New System.Drawing.Point(209, 2)
        txt_Endereco_Trabalho.MaxLength = 60
        txt_Endereco_Trabalho.Name = "txt_Endereco_Trabalho"
        txt_Endereco_Trabalho.Size = New System.Drawing.Size(532, 21)
        txt_Endereco_Trabalho.TabIndex = 15
        txt_Endereco_Trabalho.Tag = "tag_EnderecoTrabalho"
        '
        'Label82
        '
        Label82.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label82.Location = New System.Drawing.Point(12, 6)
        Label82.Name = "Label82"
        Label82.Size = New System.Drawing.Size(191, 13)
        Label82.TabIndex = 121
        Label82.Tag = "tag_EnderecoTrabalho"
        Label82.Text = "Endereço Trabalho"
        Label82.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel94
        '
        Panel94.Controls.Add(txt_Cidade_Trabalho)
        Panel94.Controls.Add(Label81)
        Panel94.Controls.Add(btn_Cidade_Trabalho)
        Panel94.Controls.Add(lbl_Cidade_Trabalho)
        Panel94.Dock = System.Windows.Forms.DockStyle.Top
        Panel94.Location = New System.Drawing.Point(3, 281)
        Panel94.Name = "Panel94"
        Panel94.Size = New System.Drawing.Size(1222, 24)
        Panel94.TabIndex = 270
        Panel94.Tag = "tag_CidadeTrabalho"
        '
        'txt_Cidade_Trabalho
        '
        txt_Cidade_Trabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Cidade_Trabalho.Location = New System.Drawing.Point(209, 2)
        txt_Cidade_Trabalho.Name = "txt_Cidade_Trabalho"
        txt_Cidade_Trabalho.Size = New System.Drawing.Size(60, 21)
        txt_Cidade_Trabalho.TabIndex = 13
        txt_Cidade_Trabalho.Tag = "tag_CidadeTrabalho"
        txt_Cidade_Trabalho.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label81
        '
        Label81.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label81.Location = New System.Drawing.Point(12, 6)
        Label81.Name = "Label81"
        Label81.Size = New System.Drawing.Size(191, 13)
        Label81.TabIndex = 122
        Label81.Tag = "tag_CidadeTrabalho"
        Label81.Text = "Cidade Trabalho"
        Label81.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Cidade_Trabalho
        '
        btn_Cidade_Trabalho.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Cidade_Trabalho.Location = New System.Drawing.Point(270, 1)
        btn_Cidade_Trabalho.Name = "btn_Cidade_Trabalho"
        btn_Cidade_Trabalho.Size = New System.Drawing.Size(25, 23)
        btn_Cidade_Trabalho.TabIndex = 14
        btn_Cidade_Trabalho.TabStop = False
        btn_Cidade_Trabalho.Tag = "tag_CidadeTrabalho"
        btn_Cidade_Trabalho.Text = "..."
        btn_Cidade_Trabalho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Cidade_Trabalho.UseVisualStyleBackColor = True
        '
        'lbl_Cidade_Trabalho
        '
        lbl_Cidade_Trabalho.AutoSize = True
        lbl_Cidade_Trabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Cidade_Trabalho.Location = New System.Drawing.Point(299, 6)
        lbl_Cidade_Trabalho.Name = "lbl_Cidade_Trabalho"
        lbl_Cidade_Trabalho.Size = New System.Drawing.Size(112, 13)
        lbl_Cidade_Trabalho.TabIndex = 11
        lbl_Cidade_Trabalho.Tag = "tag_CidadeTrabalho"
        lbl_Cidade_Trabalho.Text = "CIDADE TRABALHO"
        '
        'Panel93
        '
        Panel93.Controls.Add(txt_Estado_Civil)
        Panel93.Controls.Add(Label113)
        Panel93.Dock = System.Windows.Forms.DockStyle.Top
        Panel93.Location = New System.Drawing.Point(3, 257)
        Panel93.Name = "Panel93"
        Panel93.Size = New System.Drawing.Size(1222, 24)
        Panel93.TabIndex = 269
        Panel93.Tag = "tag_EstadoCivil"
        '
        'txt_Estado_Civil
        '
        txt_Estado_Civil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Estado_Civil.Location = New System.Drawing.Point(209, 1)
        txt_Estado_Civil.MaxLength = 50
        txt_Estado_Civil.Name = "txt_Estado_Civil"
        txt_Estado_Civil.Size = New System.Drawing.Size(335, 21)
        txt_Estado_Civil.TabIndex = 12
        txt_Estado_Civil.Tag = "tag_EstadoCivil"
        '
        'Label113
        '
        Label113.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label113.Location = New System.Drawing.Point(12, 5)
        Label113.Name = "Label113"
        Label113.Size = New System.Drawing.Size(191, 13)
        Label113.TabIndex = 248
        Label113.Tag = "tag_EstadoCivil"
        Label113.Text = "Estado Civil"
        Label113.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel92
        '
        Panel92.Controls.Add(txt_Profissao)
        Panel92.Controls.Add(Label38)
        Panel92.Dock = System.Windows.Forms.DockStyle.Top
        Panel92.Location = New System.Drawing.Point(3, 233)
        Panel92.Name = "Panel92"
        Panel92.Size = New System.Drawing.Size(1222, 24)
        Panel92.TabIndex = 268
        Panel92.Tag = "tag_Profissao"
        '
        'txt_Profissao
        '
        txt_Profissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Profissao.Location = New System.Drawing.Point(209, 1)
        txt_Profissao.MaxLength = 50
        txt_Profissao.Name = "txt_Profissao"
        txt_Profissao.Size = New System.Drawing.Size(335, 21)
        txt_Profissao.TabIndex = 11
        txt_Profissao.Tag = "tag_Profissao"
        '
        'Label38
        '
        Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label38.Location = New System.Drawing.Point(12, 5)
        Label38.Name = "Label38"
        Label38.Size = New System.Drawing.Size(191, 13)
        Label38.TabIndex = 100
        Label38.Tag = "tag_Profissao"
        Label38.Text = "Profissão"
        Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel91
        '
        Panel91.Controls.Add(txt_Naturalidade)
        Panel91.Controls.Add(Label39)
        Panel91.Dock = System.Windows.Forms.DockStyle.Top
        Panel91.Location = New System.Drawing.Point(3, 209)
        Panel91.Name = "Panel91"
        Panel91.Size = New System.Drawing.Size(1222, 24)
        Panel91.TabIndex = 267
        Panel91.Tag = "tag_Naturalidade"
        '
        'txt_Naturalidade
        '
        txt_Naturalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Naturalidade.Location = New System.Drawing.Point(209, 2)
        txt_Naturalidade.MaxLength = 50
        txt_Naturalidade.Name = "txt_Naturalidade"
        txt_Naturalidade.Size = New System.Drawing.Size(335, 21)
        txt_Naturalidade.TabIndex = 10
        txt_Naturalidade.Tag = "tag_Naturalidade"
        '
        'Label39
        '
        Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label39.Location = New System.Drawing.Point(12, 6)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(191, 13)
        Label39.TabIndex = 98
        Label39.Tag = "tag_Naturalidade"
        Label39.Text = "Naturalidade"
        Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel90
        '
        Panel90.Controls.Add(txt_Escolaridade)
        Panel90.Controls.Add(Label30)
        Panel90.Dock = System.Windows.Forms.DockStyle.Top
        Panel90.Location = New System.Drawing.Point(3, 185)
        Panel90.Name = "Panel90"
        Panel90.Size = New System.Drawing.Size(1222, 24)
        Panel90.TabIndex = 266
        Panel90.Tag = "tag_Escolaridade"
        '
        'txt_Escolaridade
        '
        txt_Escolaridade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Escolaridade.Location = New System.Drawing.Point(209, 2)
        txt_Escolaridade.MaxLength = 50
        txt_Escolaridade.Name = "txt_Escolaridade"
        txt_Escolaridade.Size = New System.Drawing.Size(335, 21)
        txt_Escolaridade.TabIndex = 9
        txt_Escolaridade.Tag = "tag_Escolaridade"
        '
        'Label30
        '
        Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label30.Location = New System.Drawing.Point(12, 6)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(191, 13)
        Label30.TabIndex = 97
        Label30.Tag = "tag_Escolaridade"
        Label30.Text = "Escolaridade"
        Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel89
        '
        Panel89.Controls.Add(txt_DtAdmissao)
        Panel89.Controls.Add(Label114)
        Panel89.Dock = System.Windows.Forms.DockStyle.Top
        Panel89.Location = New System.Drawing.Point(3, 161)
        Panel89.Name = "Panel89"
        Panel89.Size = New System.Drawing.Size(1222, 24)
        Panel89.TabIndex = 265
        Panel89.Tag = "tag_DataAdmissao"
        '
        'txt_DtAdmissao
        '
        txt_DtAdmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_DtAdmissao.Location = New System.Drawing.Point(209, 2)
        txt_DtAdmissao.MaxLength = 10
        txt_DtAdmissao.Name = "txt_DtAdmissao"
        txt_DtAdmissao.Size = New System.Drawing.Size(85, 21)
        txt_DtAdmissao.TabIndex = 8
        txt_DtAdmissao.Tag = "tag_DataAdmissao"
        txt_DtAdmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label114
        '
        Label114.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label114.Location = New System.Drawing.Point(12, 6)
        Label114.Name = "Label114"
        Label114.Size = New System.Drawing.Size(191, 13)
        Label114.TabIndex = 250
        Label114.Tag = "tag_DataAdmissao"
        Label114.Text = "Dt. Admissão"
        Label114.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel88
        '
        Panel88.Controls.Add(txt_EmpresaTrabalho)
        Panel88.Controls.Add(Label31)
        Panel88.Dock = System.Windows.Forms.DockStyle.Top
        Panel88.Location = New System.Drawing.Point(3, 137)
    End Sub
End Class
