Partial Class frm_Clientes
    Inherits System.Windows.Forms.Form
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Me.Panel32.Controls.Add(Me.txt_Email)
        Me.Panel32.Controls.Add(Me.lb_Email)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(3, 209)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(1222, 24)
        Me.Panel32.TabIndex = 33
        Me.Panel32.Tag = "tag_Email"
        '
        'txt_Email
        '
        Me.txt_Email.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Email.Location = New System.Drawing.Point(209, 2)
        Me.txt_Email.MaxLength = 1000
        Me.txt_Email.Name = "txt_Email"
        Me.txt_Email.Size = New System.Drawing.Size(335, 21)
        Me.txt_Email.TabIndex = 35
        Me.txt_Email.Tag = "tag_Email"
        '
        'lb_Email
        '
        Me.lb_Email.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Email.Location = New System.Drawing.Point(12, 5)
        Me.lb_Email.Name = "lb_Email"
        Me.lb_Email.Size = New System.Drawing.Size(191, 13)
        Me.lb_Email.TabIndex = 64
        Me.lb_Email.Tag = "tag_Email"
        Me.lb_Email.Text = "Email"
        Me.lb_Email.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.txt_Site)
        Me.Panel31.Controls.Add(Me.Label23)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(3, 185)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(1222, 24)
        Me.Panel31.TabIndex = 32
        Me.Panel31.Tag = "tag_Site"
        '
        'txt_Site
        '
        Me.txt_Site.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Site.Location = New System.Drawing.Point(209, 2)
        Me.txt_Site.MaxLength = 50
        Me.txt_Site.Name = "txt_Site"
        Me.txt_Site.Size = New System.Drawing.Size(335, 21)
        Me.txt_Site.TabIndex = 34
        Me.txt_Site.Tag = "tag_Site"
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(12, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(191, 13)
        Me.Label23.TabIndex = 62
        Me.Label23.Tag = "tag_Site"
        Me.Label23.Text = "Site"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.btn_Operadora_Celular)
        Me.Panel17.Controls.Add(Me.lbl_Operadora_Celular)
        Me.Panel17.Controls.Add(Me.txt_Operadora_Celular)
        Me.Panel17.Controls.Add(Me.Label156)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(3, 161)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1222, 24)
        Me.Panel17.TabIndex = 31
        Me.Panel17.Tag = "tag_Celular"
        '
        'btn_Operadora_Celular
        '
        Me.btn_Operadora_Celular.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Operadora_Celular.Location = New System.Drawing.Point(252, 1)
        Me.btn_Operadora_Celular.Name = "btn_Operadora_Celular"
        Me.btn_Operadora_Celular.Size = New System.Drawing.Size(25, 23)
        Me.btn_Operadora_Celular.TabIndex = 167
        Me.btn_Operadora_Celular.TabStop = False
        Me.btn_Operadora_Celular.Tag = "tag_Operadora_Celular"
        Me.btn_Operadora_Celular.Text = "..."
        Me.btn_Operadora_Celular.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Operadora_Celular.UseVisualStyleBackColor = True
        '
        'lbl_Operadora_Celular
        '
        Me.lbl_Operadora_Celular.AutoSize = True
        Me.lbl_Operadora_Celular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Operadora_Celular.Location = New System.Drawing.Point(280, 6)
        Me.lbl_Operadora_Celular.Name = "lbl_Operadora_Celular"
        Me.lbl_Operadora_Celular.Size = New System.Drawing.Size(128, 13)
        Me.lbl_Operadora_Celular.TabIndex = 168
        Me.lbl_Operadora_Celular.Text = "OPERADORA CELULAR"
        '
        'txt_Operadora_Celular
        '
        Me.txt_Operadora_Celular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Operadora_Celular.Location = New System.Drawing.Point(209, 2)
        Me.txt_Operadora_Celular.MaxLength = 9
        Me.txt_Operadora_Celular.Name = "txt_Operadora_Celular"
        Me.txt_Operadora_Celular.Size = New System.Drawing.Size(42, 21)
        Me.txt_Operadora_Celular.TabIndex = 33
        Me.txt_Operadora_Celular.Tag = "tag_Operadora_Celular"
        '
        'Label156
        '
        Me.Label156.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label156.Location = New System.Drawing.Point(12, 6)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(191, 13)
        Me.Label156.TabIndex = 60
        Me.Label156.Tag = "tag_Operadora_Celular"
        Me.Label156.Text = "Operadora Celular"
        Me.Label156.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.txt_Celular)
        Me.Panel30.Controls.Add(Me.Label24)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(3, 137)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(1222, 24)
        Me.Panel30.TabIndex = 30
        Me.Panel30.Tag = "tag_Celular"
        '
        'txt_Celular
        '
        Me.txt_Celular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Celular.Location = New System.Drawing.Point(209, 2)
        Me.txt_Celular.MaxLength = 9
        Me.txt_Celular.Name = "txt_Celular"
        Me.txt_Celular.Size = New System.Drawing.Size(86, 21)
        Me.txt_Celular.TabIndex = 33
        Me.txt_Celular.Tag = "tag_Celular"
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(12, 5)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(191, 13)
        Me.Label24.TabIndex = 60
        Me.Label24.Tag = "tag_Celular"
        Me.Label24.Text = "Celular"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.txt_DDD_Celular)
        Me.Panel29.Controls.Add(Me.Label5)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(3, 113)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(1222, 24)
        Me.Panel29.TabIndex = 29
        Me.Panel29.Tag = "tag_DDD_Celular"
        '
        'txt_DDD_Celular
        '
        Me.txt_DDD_Celular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DDD_Celular.Location = New System.Drawing.Point(209, 2)
        Me.txt_DDD_Celular.MaxLength = 2
        Me.txt_DDD_Celular.Name = "txt_DDD_Celular"
        Me.txt_DDD_Celular.Size = New System.Drawing.Size(42, 21)
        Me.txt_DDD_Celular.TabIndex = 32
        Me.txt_DDD_Celular.Tag = "tag_DDD_Celular"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(191, 13)
        Me.Label5.TabIndex = 197
        Me.Label5.Tag = "tag_DDD_Celular"
        Me.Label5.Text = "DDD Celular"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.txt_Fax)
        Me.Panel28.Controls.Add(Me.Label25)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(3, 89)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(1222, 24)
        Me.Panel28.TabIndex = 28
        Me.Panel28.Tag = "tag_Fax"
        '
        'txt_Fax
        '
        Me.txt_Fax.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fax.Location = New System.Drawing.Point(209, 2)
        Me.txt_Fax.MaxLength = 9
        Me.txt_Fax.Name = "txt_Fax"
        Me.txt_Fax.Size = New System.Drawing.Size(86, 21)
        Me.txt_Fax.TabIndex = 31
        Me.txt_Fax.Tag = "tag_Fax"
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(12, 5)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(191, 13)
        Me.Label25.TabIndex = 58
        Me.Label25.Tag = "tag_Fax"
        Me.Label25.Text = "Fax"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.txt_DDD_Fax)
        Me.Panel27.Controls.Add(Me.Label4)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(3, 65)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(1222, 24)
        Me.Panel27.TabIndex = 27
        Me.Panel27.Tag = "tag_DDD_Fax"
        '
        'txt_DDD_Fax
        '
        Me.txt_DDD_Fax.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DDD_Fax.Location = New System.Drawing.Point(209, 2)
        Me.txt_DDD_Fax.MaxLength = 2
        Me.txt_DDD_Fax.Name = "txt_DDD_Fax"
        Me.txt_DDD_Fax.Size = New System.Drawing.Size(42, 21)
        Me.txt_DDD_Fax.TabIndex = 30
        Me.txt_DDD_Fax.Tag = "tag_DDD_Fax"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(191, 13)
        Me.Label4.TabIndex = 195
        Me.Label4.Tag = "tag_DDD_Fax"
        Me.Label4.Text = "DDD Fax"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.txt_Telefone)
        Me.Panel26.Controls.Add(Me.lb_Telefone)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(3, 41)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1222, 24)
        Me.Panel26.TabIndex = 26
        Me.Panel26.Tag = "tag_Telefone"
        '
        'txt_Telefone
        '
        Me.txt_Telefone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Telefone.Location = New System.Drawing.Point(209, 2)
        Me.txt_Telefone.MaxLength = 11
        Me.txt_Telefone.Name = "txt_Telefone"
        Me.txt_Telefone.Size = New System.Drawing.Size(86, 21)
        Me.txt_Telefone.TabIndex = 29
        Me.txt_Telefone.Tag = "tag_Telefone"
        '
        'lb_Telefone
        '
        Me.lb_Telefone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Telefone.Location = New System.Drawing.Point(12, 6)
        Me.lb_Telefone.Name = "lb_Telefone"
        Me.lb_Telefone.Size = New System.Drawing.Size(191, 13)
        Me.lb_Telefone.TabIndex = 56
        Me.lb_Telefone.Tag = "tag_Telefone"
        Me.lb_Telefone.Text = "Telefone"
        Me.lb_Telefone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txt_DDD)
        Me.Panel25.Controls.Add(Me.lb_DDD)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(3, 17)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(1222, 24)
        Me.Panel25.TabIndex = 25
        Me.Panel25.Tag = "tag_DDD"
        '
        'txt_DDD
        '
        Me.txt_DDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DDD.Location = New System.Drawing.Point(209, 2)
        Me.txt_DDD.MaxLength = 2
        Me.txt_DDD.Name = "txt_DDD"
        Me.txt_DDD.Size = New System.Drawing.Size(42, 21)
        Me.txt_DDD.TabIndex = 28
        Me.txt_DDD.Tag = "tag_DDD"
        '
        'lb_DDD
        '
        Me.lb_DDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_DDD.Location = New System.Drawing.Point(12, 6)
        Me.lb_DDD.Name = "lb_DDD"
        Me.lb_DDD.Size = New System.Drawing.Size(191, 13)
        Me.lb_DDD.TabIndex = 54
        Me.lb_DDD.Tag = "tag_DDD"
        Me.lb_DDD.Text = "DDD"
        Me.lb_DDD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp2InfoViajante
        '
        Me.grp2InfoViajante.Controls.Add(Me.Panel59)
        Me.grp2InfoViajante.Controls.Add(Me.Panel56)
        Me.grp2InfoViajante.Dock = System.Windows.Forms.DockStyle.Top
        Me.grp2InfoViajante.Location = New System.Drawing.Point(0, 632)
        Me.grp2InfoViajante.Name = "grp2InfoViajante"
        Me.grp2InfoViajante.Size = New System.Drawing.Size(1228, 74)
        Me.grp2InfoViajante.TabIndex = 346
        Me.grp2InfoViajante.TabStop = False
        Me.grp2InfoViajante.Tag = "tag_InformacoesDeViajante"
        Me.grp2InfoViajante.Text = "Informações de Viajantes"
        '
        'Panel59
        '
        Me.Panel59.Controls.Add(Me.txtNumeroDocumento)
        Me.Panel59.Controls.Add(Me.Label165)
        Me.Panel59.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel59.Location = New System.Drawing.Point(3, 44)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(1222, 24)
        Me.Panel59.TabIndex = 346
        Me.Panel59.Tag = "tag_NumeroDocumentoViajante"
        '
        'txtNumeroDocumento
        '
        Me.txtNumeroDocumento.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumeroDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroDocumento.Location = New System.Drawing.Point(209, 2)
        Me.txtNumeroDocumento.MaxLength = 200
        Me.txtNumeroDocumento.Name = "txtNumeroDocumento"
        Me.txtNumeroDocumento.Size = New System.Drawing.Size(387, 21)
        Me.txtNumeroDocumento.TabIndex = 200
        Me.txtNumeroDocumento.Tag = "tag_NumeroDocumentoViajante"
        '
        'Label165
        '
        Me.Label165.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label165.Location = New System.Drawing.Point(12, 6)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(191, 13)
        Me.Label165.TabIndex = 40
        Me.Label165.Tag = "tag_NumeroDocumentoViajante"
        Me.Label165.Text = "Número Documento Viajante"
        Me.Label165.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel56
        '
        Me.Panel56.Controls.Add(Me.txtTipoDocumentoViajante)
        Me.Panel56.Controls.Add(Me.btnTipoDocumentoViajante)
        Me.Panel56.Controls.Add(Me.lblTipoDocumentoViajante)
        Me.Panel56.Controls.Add(Me.Label164)
        Me.Panel56.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel56.Location = New System.Drawing.Point(3, 17)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(1222, 27)
        Me.Panel56.TabIndex = 345
        Me.Panel56.Tag = "tag_TipoDocumentoViajante"
        '
        'txtTipoDocumentoViajante
        '
        Me.txtTipoDocumentoViajante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoDocumentoViajante.Location = New System.Drawing.Point(209, 4)
        Me.txtTipoDocumentoViajante.Name = "txtTipoDocumentoViajante"
        Me.txtTipoDocumentoViajante.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoDocumentoViajante.TabIndex = 194
        Me.txtTipoDocumentoViajante.Tag = "tag_TipoDocumentoViajante"
        Me.txtTipoDocumentoViajante.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnTipoDocumentoViajante
        '
        Me.btnTipoDocumentoViajante.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoDocumentoViajante.Location = New System.Drawing.Point(270, 3)
        Me.btnTipoDocumentoViajante.Name = "btnTipoDocumentoViajante"
        Me.btnTipoDocumentoViajante.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoDocumentoViajante.TabIndex = 195
        Me.btnTipoDocumentoViajante.TabStop = False
        Me.btnTipoDocumentoViajante.Tag = "tag_TipoDocumentoViajante"
        Me.btnTipoDocumentoViajante.Text = "..."
        Me.btnTipoDocumentoViajante.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoDocumentoViajante.UseVisualStyleBackColor = True
        '
        'lblTipoDocumentoViajante
        '
        Me.lblTipoDocumentoViajante.AutoSize = True
        Me.lblTipoDocumentoViajante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDocumentoViajante.Location = New System.Drawing.Point(300, 8)
        Me.lblTipoDocumentoViajante.Name = "lblTipoDocumentoViajante"
        Me.lblTipoDocumentoViajante.Size = New System.Drawing.Size(98, 13)
        Me.lblTipoDocumentoViajante.TabIndex = 196
        Me.lblTipoDocumentoViajante.Tag = "tag_TipoDocumentoViajante"
        Me.lblTipoDocumentoViajante.Text = "Tipo documento"
        '
        'Label164
        '
        Me.Label164.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label164.Location = New System.Drawing.Point(12, 8)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(191, 13)
        Me.Label164.TabIndex = 193
        Me.Label164.Tag = "tag_TipoDocumentoViajante"
        Me.Label164.Text = "Tipo Documento Viajante"
        Me.Label164.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp1InfoLivroAgrotoxico
        '
        Me.grp1InfoLivroAgrotoxico.Controls.Add(Me.pnl_Coordenadas)
        Me.grp1InfoLivroAgrotoxico.Controls.Add(Me.pnlNomePropriedade)
        Me.grp1InfoLivroAgrotoxico.Controls.Add(Me.pnlLocalidade)
        Me.grp1InfoLivroAgrotoxico.Controls.Add(Me.pnlTipoLogradouro)
        Me.grp1InfoLivroAgrotoxico.Dock = System.Windows.Forms.DockStyle.Top
        Me.grp1InfoLivroAgrotoxico.Location = New System.Drawing.Point(0, 502)
        Me.grp1InfoLivroAgrotoxico.Name = "grp1InfoLivroAgrotoxico"
        Me.grp1InfoLivroAgrotoxico.Size = New System.Drawing.Size(1228, 130)
        Me.grp1InfoLivroAgrotoxico.TabIndex = 345
        Me.grp1InfoLivroAgrotoxico.TabStop = False
        Me.grp1InfoLivroAgrotoxico.Tag = "tag_InformacoesParaLivros"
        Me.grp1InfoLivroAgrotoxico.Text = "Informações para Livro Agrotóxicos"
        '
        'pnl_Coordenadas
        '
        Me.pnl_Coordenadas.Controls.Add(Me.txt_Longitude)
        Me.pnl_Coordenadas.Controls.Add(Me.lb_Longitude)
        Me.pnl_Coordenadas.Controls.Add(Me.txt_Latitude)
        Me.pnl_Coordenadas.Controls.Add(Me.lb_Latitude)
        Me.pnl_Coordenadas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Coordenadas.Location = New System.Drawing.Point(3, 89)
        Me.pnl_Coordenadas.Name = "pnl_Coordenadas"
        Me.pnl_Coordenadas.Size = New System.Drawing.Size(1222, 24)
        Me.pnl_Coordenadas.TabIndex = 7
        Me.pnl_Coordenadas.Tag = "tag_Coordenadas"
        '
        'txt_Longitude
        '
        Me.txt_Longitude.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Longitude.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Longitude.Location = New System.Drawing.Point(521, 1)
        Me.txt_Longitude.MaxLength = 200
        Me.txt_Longitude.Name = "txt_Longitude"
        Me.txt_Longitude.Size = New System.Drawing.Size(220, 21)
        Me.txt_Longitude.TabIndex = 202
        Me.txt_Longitude.Tag = "tag_Coordenadas"
        '
        'lb_Longitude
        '
        Me.lb_Longitude.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Longitude.Location = New System.Drawing.Point(451, 5)
        Me.lb_Longitude.Name = "lb_Longitude"
        Me.lb_Longitude.Size = New System.Drawing.Size(64, 13)
        Me.lb_Longitude.TabIndex = 201
        Me.lb_Longitude.Tag = "tag_Coordenadas"
        Me.lb_Longitude.Text = "Longitude"
        Me.lb_Longitude.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Latitude
        '
        Me.txt_Latitude.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Latitude.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Latitude.Location = New System.Drawing.Point(209, 1)
        Me.txt_Latitude.MaxLength = 200
        Me.txt_Latitude.Name = "txt_Latitude"
        Me.txt_Latitude.Size = New System.Drawing.Size(220, 21)
        Me.txt_Latitude.TabIndex = 200
        Me.txt_Latitude.Tag = "tag_Coordenadas"
        '
        'lb_Latitude
        '
        Me.lb_Latitude.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Latitude.Location = New System.Drawing.Point(12, 5)
        Me.lb_Latitude.Name = "lb_Latitude"
        Me.lb_Latitude.Size = New System.Drawing.Size(191, 13)
        Me.lb_Latitude.TabIndex = 40
        Me.lb_Latitude.Tag = "tag_Coordenadas"
        Me.lb_Latitude.Text = "Latitude"
        Me.lb_Latitude.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlNomePropriedade
        '
        Me.pnlNomePropriedade.Controls.Add(Me.txtNomePropriedade)
        Me.pnlNomePropriedade.Controls.Add(Me.lbNomePropriedade)
        Me.pnlNomePropriedade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNomePropriedade.Location = New System.Drawing.Point(3, 65)
        Me.pnlNomePropriedade.Name = "pnlNomePropriedade"
        Me.pnlNomePropriedade.Size = New System.Drawing.Size(1222, 24)
        Me.pnlNomePropriedade.TabIndex = 6
        Me.pnlNomePropriedade.Tag = "tag_NomePropriedade"
        '
        'txtNomePropriedade
        '
        Me.txtNomePropriedade.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNomePropriedade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomePropriedade.Location = New System.Drawing.Point(209, 1)
        Me.txtNomePropriedade.MaxLength = 200
        Me.txtNomePropriedade.Name = "txtNomePropriedade"
        Me.txtNomePropriedade.Size = New System.Drawing.Size(532, 21)
        Me.txtNomePropriedade.TabIndex = 200
        Me.txtNomePropriedade.Tag = "tag_NomePropriedade"
        '
        'lbNomePropriedade
        '
        Me.lbNomePropriedade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNomePropriedade.Location = New System.Drawing.Point(12, 5)
        Me.lbNomePropriedade.Name = "lbNomePropriedade"
        Me.lbNomePropriedade.Size = New System.Drawing.Size(191, 13)
        Me.lbNomePropriedade.TabIndex = 40
        Me.lbNomePropriedade.Tag = "tag_NomePropriedade"
        Me.lbNomePropriedade.Text = "Nome Propriedade"
        Me.lbNomePropriedade.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlLocalidade
        '
        Me.pnlLocalidade.Controls.Add(Me.lblLocalidade)
        Me.pnlLocalidade.Controls.Add(Me.btnLocalidade)
        Me.pnlLocalidade.Controls.Add(Me.txtLocalidade)
        Me.pnlLocalidade.Controls.Add(Me.labLocalidade)
        Me.pnlLocalidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLocalidade.Location = New System.Drawing.Point(3, 41)
        Me.pnlLocalidade.Name = "pnlLocalidade"
        Me.pnlLocalidade.Size = New System.Drawing.Size(1222, 24)
        Me.pnlLocalidade.TabIndex = 5
        Me.pnlLocalidade.Tag = "tag_localidade_tag"
        '
        'lblLocalidade
        '
        Me.lblLocalidade.AutoSize = True
        Me.lblLocalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocalidade.Location = New System.Drawing.Point(298, 5)
        Me.lblLocalidade.Name = "lblLocalidade"
        Me.lblLocalidade.Size = New System.Drawing.Size(67, 13)
        Me.lblLocalidade.TabIndex = 42
        Me.lblLocalidade.Tag = "tag_localidade_tag"
        Me.lblLocalidade.Text = "Localidade"
        '
        'btnLocalidade
        '
        Me.btnLocalidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLocalidade.Location = New System.Drawing.Point(270, 0)
        Me.btnLocalidade.Name = "btnLocalidade"
        Me.btnLocalidade.Size = New System.Drawing.Size(25, 23)
        Me.btnLocalidade.TabIndex = 41
        Me.btnLocalidade.TabStop = False
        Me.btnLocalidade.Tag = "tag_localidade_tag"
        Me.btnLocalidade.Text = "..."
        Me.btnLocalidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLocalidade.UseVisualStyleBackColor = True
        '
        'txtLocalidade
        '
        Me.txtLocalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalidade.Location = New System.Drawing.Point(209, 1)
        Me.txtLocalidade.MaxLength = 9
        Me.txtLocalidade.Name = "txtLocalidade"
        Me.txtLocalidade.Size = New System.Drawing.Size(60, 21)
        Me.txtLocalidade.TabIndex = 4
        Me.txtLocalidade.Tag = "tag_localidade_tag"
        '
        'labLocalidade
        '
        Me.labLocalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labLocalidade.Location = New System.Drawing.Point(12, 5)
        Me.labLocalidade.Name = "labLocalidade"
        Me.labLocalidade.Size = New System.Drawing.Size(191, 13)
        Me.labLocalidade.TabIndex = 40
        Me.labLocalidade.Tag = "tag_localidade_tag"
        Me.labLocalidade.Text = "Localidade"
        Me.labLocalidade.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlTipoLogradouro
        '
        Me.pnlTipoLogradouro.Controls.Add(Me.lblTipoLogradouro)
        Me.pnlTipoLogradouro.Controls.Add(Me.btnTipoLogradouro)
        Me.pnlTipoLogradouro.Controls.Add(Me.txtTipoLogradouro)
        Me.pnlTipoLogradouro.Controls.Add(Me.lbTipoLogradouro)
        Me.pnlTipoLogradouro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoLogradouro.Location = New System.Drawing.Point(3, 17)
        Me.pnlTipoLogradouro.Name = "pnlTipoLogradouro"
        Me.pnlTipoLogradouro.Size = New System.Drawing.Size(1222, 24)
        Me.pnlTipoLogradouro.TabIndex = 4
        Me.pnlTipoLogradouro.Tag = "tag_TipoLogradouro"
        '
        'lblTipoLogradouro
        '
        Me.lblTipoLogradouro.AutoSize = True
        Me.lblTipoLogradouro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoLogradouro.Location = New System.Drawing.Point(299, 5)
        Me.lblTipoLogradouro.Name = "lblTipoLogradouro"
        Me.lblTipoLogradouro.Size = New System.Drawing.Size(96, 13)
        Me.lblTipoLogradouro.TabIndex = 42
        Me.lblTipoLogradouro.Tag = "tag_TipoLogradouro"
        Me.lblTipoLogradouro.Text = "TipoLogradouro"
        '
        'btnTipoLogradouro
        '
        Me.btnTipoLogradouro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoLogradouro.Location = New System.Drawing.Point(270, 0)
        Me.btnTipoLogradouro.Name = "btnTipoLogradouro"
        Me.btnTipoLogradouro.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoLogradouro.TabIndex = 41
        Me.btnTipoLogradouro.TabStop = False
        Me.btnTipoLogradouro.Tag = "tag_TipoLogradouro"
        Me.btnTipoLogradouro.Text = "..."
        Me.btnTipoLogradouro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoLogradouro.UseVisualStyleBackColor = True
        '
        'txtTipoLogradouro
        '
        Me.txtTipoLogradouro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoLogradouro.Location = New System.Drawing.Point(209, 1)
        Me.txtTipoLogradouro.MaxLength = 9
        Me.txtTipoLogradouro.Name = "txtTipoLogradouro"
        Me.txtTipoLogradouro.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoLogradouro.TabIndex = 4
        Me.txtTipoLogradouro.Tag = "tag_TipoLogradouro"
        '
        'lbTipoLogradouro
        '
        Me.lbTipoLogradouro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipoLogradouro.Location = New System.Drawing.Point(12, 5)
        Me.lbTipoLogradouro.Name = "lbTipoLogradouro"
        Me.lbTipoLogradouro.Size = New System.Drawing.Size(191, 13)
        Me.lbTipoLogradouro.TabIndex = 40
        Me.lbTipoLogradouro.Tag = "tag_TipoLogradouro"
        Me.lbTipoLogradouro.Text = "Tipo Logradouro"
        Me.lbTipoLogradouro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp0InfoNotaFiscal
        '
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel19)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.panel_TipoClienteServicoComunicacao)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel20)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.pnl_IEProdutor_Rural)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel15)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.pnlTipoBairro)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.pnlTipoLogradouroNfse)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.panel_Indicador_Inscricao_Estadual)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel8)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel7)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel6)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel5)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel4)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel3)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel2)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel1)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.lay_CEP)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel74)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel75)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel76)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel77)
        Me.grp0InfoNotaFiscal.Controls.Add(Me.Panel78)
        Me.grp0InfoNotaFiscal.Dock = System.Windows.Forms.DockStyle.Top
        Me.grp0InfoNotaFiscal.Location = New System.Drawing.Point(0, 0)
        Me.grp0InfoNotaFiscal.Name = "grp0InfoNotaFiscal"
        Me.grp0InfoNotaFiscal.Size = New System.Drawing.Size(1228, 502)
        Me.grp0InfoNotaFiscal.TabIndex = 344
        Me.grp0InfoNotaFiscal.TabStop = False
        Me.grp0InfoNotaFiscal.Text = "Informações para Nota Fiscal"
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.Label157)
        Me.Panel19.Controls.Add(Me.cmb_Local_Tomador)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(3, 521)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(1222, 24)
        Me.Panel19.TabIndex = 342
        Me.Panel19.Tag = "tag_local_tomador"
        '
        'Label157
        '
        Me.Label157.Location = New System.Drawing.Point(12, 6)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(191, 13)
        Me.Label157.TabIndex = 287
        Me.Label157.Tag = "tag_local_tomador"
        Me.Label157.Text = "Local do Tomador"
        Me.Label157.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Local_Tomador
        '
        Me.cmb_Local_Tomador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Local_Tomador.FormattingEnabled = True
        Me.cmb_Local_Tomador.Items.AddRange(New Object() {"0 - Cadastrado no Município", "1 - Fora do Município", "2 - Não Cadastrado no Município", "3 - Consumidor Final", "99 - Não Configurado"})
        Me.cmb_Local_Tomador.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Local_Tomador.Name = "cmb_Local_Tomador"
        Me.cmb_Local_Tomador.Size = New System.Drawing.Size(184, 21)
        Me.cmb_Local_Tomador.TabIndex = 286
        Me.cmb_Local_Tomador.Tag = "tag_local_tomador"
        '
        'panel_TipoClienteServicoComunicacao
        '
        Me.panel_TipoClienteServicoComunicacao.Controls.Add(Me.cmb_Tipo_Cliente_Servico_Comunicacao)
        Me.panel_TipoClienteServicoComunicacao.Controls.Add(Me.Label161)
        Me.panel_TipoClienteServicoComunicacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_TipoClienteServicoComunicacao.Location = New System.Drawing.Point(3, 497)
        Me.panel_TipoClienteServicoComunicacao.Name = "panel_TipoClienteServicoComunicacao"
        Me.panel_TipoClienteServicoComunicacao.Size = New System.Drawing.Size(1222, 24)
        Me.panel_TipoClienteServicoComunicacao.TabIndex = 10
        Me.panel_TipoClienteServicoComunicacao.Tag = "tag_tipo_cliente"
        '
        'cmb_Tipo_Cliente_Servico_Comunicacao
        '
        Me.cmb_Tipo_Cliente_Servico_Comunicacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Cliente_Servico_Comunicacao.FormattingEnabled = True
        Me.cmb_Tipo_Cliente_Servico_Comunicacao.Items.AddRange(New Object() {"00 - Nenhum", "01 - Comercial", "02 - Industrial", "03 - Residencial/Pessoa Física ", "04 - Produtor Rural", "05 - Órgão da administração pública estadual", "06 - Prestador de serviço de telecomunicação Convênio ICMS 17/13", "07 - Convênio ICMS 158/94=07", "08 - Igrejas e Templos de qualquer natureza", "99 - Outros não especificados anteriormente"})
        Me.cmb_Tipo_Cliente_Servico_Comunicacao.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Tipo_Cliente_Servico_Comunicacao.Name = "cmb_Tipo_Cliente_Servico_Comunicacao"
        Me.cmb_Tipo_Cliente_Servico_Comunicacao.Size = New System.Drawing.Size(396, 21)
        Me.cmb_Tipo_Cliente_Servico_Comunicacao.TabIndex = 201
        Me.cmb_Tipo_Cliente_Servico_Comunicacao.Tag = "tag_tipo_cliente"
        '
        'Label161
        '
        Me.Label161.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label161.Location = New System.Drawing.Point(12, 6)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(191, 13)
        Me.Label161.TabIndex = 274
        Me.Label161.Tag = "tag_tipo_cliente"
        Me.Label161.Text = "Tipo de Cliente Serviço Comunicação"
        Me.Label161.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.txt_InscMunicipal)
        Me.Panel20.Controls.Add(Me.Label29)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(3, 473)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1222, 24)
        Me.Panel20.TabIndex = 20
        Me.Panel20.Tag = "tag_InscMunicipal"
        '
        'txt_InscMunicipal
        '
        Me.txt_InscMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_InscMunicipal.Location = New System.Drawing.Point(209, 2)
        Me.txt_InscMunicipal.MaxLength = 20
        Me.txt_InscMunicipal.Name = "txt_InscMunicipal"
        Me.txt_InscMunicipal.Size = New System.Drawing.Size(85, 21)
        Me.txt_InscMunicipal.TabIndex = 23
        Me.txt_InscMunicipal.Tag = "tag_InscMunicipal"
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(12, 6)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(191, 13)
        Me.Label29.TabIndex = 50
        Me.Label29.Tag = "tag_InscMunicipal"
        Me.Label29.Text = "Inscrição Municipal"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_IEProdutor_Rural
        '
        Me.pnl_IEProdutor_Rural.Controls.Add(Me.txt_IEProdutor_Rural)
        Me.pnl_IEProdutor_Rural.Controls.Add(Me.lab_IEProdutor_Rural)
        Me.pnl_IEProdutor_Rural.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_IEProdutor_Rural.Location = New System.Drawing.Point(3, 449)
        Me.pnl_IEProdutor_Rural.Name = "pnl_IEProdutor_Rural"
        Me.pnl_IEProdutor_Rural.Size = New System.Drawing.Size(1222, 24)
        Me.pnl_IEProdutor_Rural.TabIndex = 19
        Me.pnl_IEProdutor_Rural.Tag = "tag_IEProdutor_Rural"
        '
        'txt_IEProdutor_Rural
        '
        Me.txt_IEProdutor_Rural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IEProdutor_Rural.Location = New System.Drawing.Point(209, 2)
        Me.txt_IEProdutor_Rural.MaxLength = 25
        Me.txt_IEProdutor_Rural.Name = "txt_IEProdutor_Rural"
        Me.txt_IEProdutor_Rural.Size = New System.Drawing.Size(158, 21)
        Me.txt_IEProdutor_Rural.TabIndex = 22
        Me.txt_IEProdutor_Rural.Tag = "tag_IEProdutor_Rural"
        '
        'lab_IEProdutor_Rural
        '
        Me.lab_IEProdutor_Rural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_IEProdutor_Rural.Location = New System.Drawing.Point(12, 6)
        Me.lab_IEProdutor_Rural.Name = "lab_IEProdutor_Rural"
        Me.lab_IEProdutor_Rural.Size = New System.Drawing.Size(191, 13)
        Me.lab_IEProdutor_Rural.TabIndex = 193
        Me.lab_IEProdutor_Rural.Tag = "tag_IEProdutor_Rural"
        Me.lab_IEProdutor_Rural.Text = "Inscrição Produtor"
        Me.lab_IEProdutor_Rural.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.cmb_Produtor)
        Me.Panel15.Controls.Add(Me.Label57)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(3, 425)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1222, 24)
        Me.Panel15.TabIndex = 16
        Me.Panel15.Tag = "tag_Produtor"
        '
        'cmb_Produtor
        '
        Me.cmb_Produtor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Produtor.FormattingEnabled = True
        Me.cmb_Produtor.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Produtor.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Produtor.Name = "cmb_Produtor"
        Me.cmb_Produtor.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Produtor.TabIndex = 18
        Me.cmb_Produtor.Tag = "tag_Produtor"
        '
        'Label57
        '
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(12, 6)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(191, 13)
        Me.Label57.TabIndex = 183
        Me.Label57.Tag = "tag_Produtor"
        Me.Label57.Text = "Produtor Rural"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlTipoBairro
        '
        Me.pnlTipoBairro.Controls.Add(Me.cmbTipoBairro)
        Me.pnlTipoBairro.Controls.Add(Me.Label169)
        Me.pnlTipoBairro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoBairro.Location = New System.Drawing.Point(3, 401)
        Me.pnlTipoBairro.Name = "pnlTipoBairro"
        Me.pnlTipoBairro.Size = New System.Drawing.Size(1222, 24)
        Me.pnlTipoBairro.TabIndex = 276
        Me.pnlTipoBairro.Tag = "tag_Tipo_Bairro"
        '
        'cmbTipoBairro
        '
        Me.cmbTipoBairro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoBairro.FormattingEnabled = True
        Me.cmbTipoBairro.Items.AddRange(New Object() {"", "Bairro", "Bosque", "Chácara", "Conjunto", "Desmembramento", "Distrito", "Favela", "Fazenda", "Gleba", "Horto", "Jardim", "Loteamento", "Núcleo", "Parque", "Residencial", "Sítio", "Tropical", "Vila", "Zona", "Centro", "Setor"})
        Me.cmbTipoBairro.Location = New System.Drawing.Point(209, 1)
        Me.cmbTipoBairro.Name = "cmbTipoBairro"
        Me.cmbTipoBairro.Size = New System.Drawing.Size(184, 21)
        Me.cmbTipoBairro.TabIndex = 21
        Me.cmbTipoBairro.Tag = "tag_Tipo_Bairro"
        '
        'Label169
        '
        Me.Label169.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label169.Location = New System.Drawing.Point(12, 5)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(191, 13)
        Me.Label169.TabIndex = 274
        Me.Label169.Tag = "tag_Tipo_Bairro"
        Me.Label169.Text = "Tipo Bairro NFSe"
        Me.Label169.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlTipoLogradouroNfse
        '
        Me.pnlTipoLogradouroNfse.Controls.Add(Me.cmbTipoLogradouro)
        Me.pnlTipoLogradouroNfse.Controls.Add(Me.Label119)
        Me.pnlTipoLogradouroNfse.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoLogradouroNfse.Location = New System.Drawing.Point(3, 377)
        Me.pnlTipoLogradouroNfse.Name = "pnlTipoLogradouroNfse"
        Me.pnlTipoLogradouroNfse.Size = New System.Drawing.Size(1222, 24)
        Me.pnlTipoLogradouroNfse.TabIndex = 275
        Me.pnlTipoLogradouroNfse.Tag = "tag_Tipo_Logradouro"
        '
        'cmbTipoLogradouro
        '
        Me.cmbTipoLogradouro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoLogradouro.FormattingEnabled = True
        Me.cmbTipoLogradouro.Items.AddRange(New Object() {"", "Alameda", "Avenida", "Chácara", "Colônia", "Condomínio", "Eqnp", "Estância", "Estrada", "Fazenda", "Praça", "Prolongamento", "Rodovia", "Rua", "Sítio", "Travessa", "Vicinal"})
        Me.cmbTipoLogradouro.Location = New System.Drawing.Point(209, 1)
        Me.cmbTipoLogradouro.Name = "cmbTipoLogradouro"
        Me.cmbTipoLogradouro.Size = New System.Drawing.Size(184, 21)
        Me.cmbTipoLogradouro.TabIndex = 21
        Me.cmbTipoLogradouro.Tag = "tag_Tipo_Logradouro"
        '
        'Label119
        '
        Me.Label119.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label119.Location = New System.Drawing.Point(12, 5)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(191, 13)
        Me.Label119.TabIndex = 274
        Me.Label119.Tag = "tag_Tipo_Logradouro"
        Me.Label119.Text = "Tipo Logradouro NFSe"
        Me.Label119.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panel_Indicador_Inscricao_Estadual
        '
        Me.panel_Indicador_Inscricao_Estadual.Controls.Add(Me.cmb_Indicador_Inscricao_Estadual)
        Me.panel_Indicador_Inscricao_Estadual.Controls.Add(Me.Label151)
        Me.panel_Indicador_Inscricao_Estadual.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Indicador_Inscricao_Estadual.Location = New System.Drawing.Point(3, 353)
        Me.panel_Indicador_Inscricao_Estadual.Name = "panel_Indicador_Inscricao_Estadual"
        Me.panel_Indicador_Inscricao_Estadual.Size = New System.Drawing.Size(1222, 24)
        Me.panel_Indicador_Inscricao_Estadual.TabIndex = 9
        Me.panel_Indicador_Inscricao_Estadual.Tag = "tag_Indicador_Inscricao_Estadual"
        '
        'cmb_Indicador_Inscricao_Estadual
        '
        Me.cmb_Indicador_Inscricao_Estadual.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Indicador_Inscricao_Estadual.FormattingEnabled = True
        Me.cmb_Indicador_Inscricao_Estadual.Items.AddRange(New Object() {"0 - Não Configurado", "1 - Contribuinte ICMS", "2 - Contribuinte Isento", "9 - Não Contribuinte"})
        Me.cmb_Indicador_Inscricao_Estadual.Location = New System.Drawing.Point(209, 1)
        Me.cmb_Indicador_Inscricao_Estadual.Name = "cmb_Indicador_Inscricao_Estadual"
        Me.cmb_Indicador_Inscricao_Estadual.Size = New System.Drawing.Size(184, 21)
        Me.cmb_Indicador_Inscricao_Estadual.TabIndex = 21
        Me.cmb_Indicador_Inscricao_Estadual.Tag = "tag_Indicador_Inscricao_Estadual"
        '
        'Label151
        '
        Me.Label151.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label151.Location = New System.Drawing.Point(12, 5)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(191, 13)
        Me.Label151.TabIndex = 274
        Me.Label151.Tag = "tag_Indicador_Inscricao_Estadual"
        Me.Label151.Text = "Indicador de Inscrição Estadual"
        Me.Label151.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_IE)
        Me.Panel8.Controls.Add(Me.Label2)
        Me.Panel8.Controls.Add(Me.btn_Validar)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(3, 329)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1222, 24)
        Me.Panel8.TabIndex = 8
        Me.Panel8.Tag = ""
        '
        'txt_IE
        '
        Me.txt_IE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IE.Location = New System.Drawing.Point(209, 1)
        Me.txt_IE.MaxLength = 25
        Me.txt_IE.Name = "txt_IE"
        Me.txt_IE.Size = New System.Drawing.Size(158, 21)
        Me.txt_IE.TabIndex = 9
        Me.txt_IE.Tag = ""
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(191, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Tag = ""
        Me.Label2.Text = "Inscrição Estadual"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Validar
        '
        Me.btn_Validar.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.btn_Validar.Location = New System.Drawing.Point(368, 0)
        Me.btn_Validar.Name = "btn_Validar"
        Me.btn_Validar.Size = New System.Drawing.Size(25, 23)
        Me.btn_Validar.TabIndex = 10
        Me.btn_Validar.Tag = ""
        Me.btn_Validar.Text = "..."
        Me.btn_Validar.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txt_Bairro)
        Me.Panel7.Controls.Add(Me.Label12)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(3, 305)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1222, 24)
        Me.Panel7.TabIndex = 7
        Me.Panel7.Tag = ""
        '
        'txt_Bairro
        '
        Me.txt_Bairro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Bairro.Location = New System.Drawing.Point(209, 2)
        Me.txt_Bairro.MaxLength = 40
        Me.txt_Bairro.Name = "txt_Bairro"
        Me.txt_Bairro.Size = New System.Drawing.Size(335, 21)
        Me.txt_Bairro.TabIndex = 8
        Me.txt_Bairro.Tag = ""
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(191, 13)
        Me.Label12.TabIndex = 48
        Me.Label12.Tag = ""
        Me.Label12.Text = "Bairro"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txt_Complemento)
        Me.Panel6.Controls.Add(Me.Label13)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(3, 281)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1222, 24)
        Me.Panel6.TabIndex = 6
        Me.Panel6.Tag = "tag_Complemento"
        '
        'txt_Complemento
        '
        Me.txt_Complemento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Complemento.Location = New System.Drawing.Point(209, 2)
        Me.txt_Complemento.MaxLength = 50
        Me.txt_Complemento.Name = "txt_Complemento"
        Me.txt_Complemento.Size = New System.Drawing.Size(158, 21)
        Me.txt_Complemento.TabIndex = 7
        Me.txt_Complemento.Tag = "tag_Complemento"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(12, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(191, 13)
        Me.Label13.TabIndex = 46
        Me.Label13.Tag = "tag_Complemento"
        Me.Label13.Text = "Complemento"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_CxPostal)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 257)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1222, 24)
        Me.Panel5.TabIndex = 8
        Me.Panel5.Tag = "tag_Caixa_Postal"
        '
        'txt_CxPostal
        '
        Me.txt_CxPostal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CxPostal.Location = New System.Drawing.Point(209, 2)
        Me.txt_CxPostal.MaxLength = 10
        Me.txt_CxPostal.Name = "txt_CxPostal"
        Me.txt_CxPostal.Size = New System.Drawing.Size(60, 21)
        Me.txt_CxPostal.TabIndex = 6
        Me.txt_CxPostal.Tag = "tag_Caixa_Postal"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(12, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(191, 13)
        Me.Label14.TabIndex = 44
        Me.Label14.Tag = "tag_Caixa_Postal"
        Me.Label14.Text = "Caixa Postal"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_Letra)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 233)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1222, 24)
        Me.Panel4.TabIndex = 7
        Me.Panel4.Tag = "tag_Letra"
        '
        'txt_Letra
        '
        Me.txt_Letra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Letra.Location = New System.Drawing.Point(209, 2)
        Me.txt_Letra.MaxLength = 3
        Me.txt_Letra.Name = "txt_Letra"
        Me.txt_Letra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Letra.TabIndex = 5
        Me.txt_Letra.Tag = "tag_Letra"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(12, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(191, 13)
        Me.Label15.TabIndex = 42
        Me.Label15.Tag = "tag_Letra"
        Me.Label15.Text = "Letra"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_Numero)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 209)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1222, 24)
        Me.Panel3.TabIndex = 3
        Me.Panel3.Tag = ""
        '
        'txt_Numero
        '
        Me.txt_Numero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Numero.Location = New System.Drawing.Point(209, 2)
        Me.txt_Numero.MaxLength = 9
        Me.txt_Numero.Name = "txt_Numero"
        Me.txt_Numero.Size = New System.Drawing.Size(60, 21)
        Me.txt_Numero.TabIndex = 4
        Me.txt_Numero.Tag = ""
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(9, 3)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(194, 16)
        Me.Label16.TabIndex = 40
        Me.Label16.Tag = ""
        Me.Label16.Text = "Número"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnBuscarCep)
        Me.Panel2.Controls.Add(Me.txt_Endereco)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 185)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1222, 24)
        Me.Panel2.TabIndex = 2
        Me.Panel2.Tag = ""
        '
        'btnBuscarCep
        '
        Me.btnBuscarCep.Enabled = False
        Me.btnBuscarCep.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarCep.Location = New System.Drawing.Point(676, 1)
        Me.btnBuscarCep.Name = "btnBuscarCep"
        Me.btnBuscarCep.Size = New System.Drawing.Size(76, 23)
        Me.btnBuscarCep.TabIndex = 39
        Me.btnBuscarCep.TabStop = False
        Me.btnBuscarCep.Tag = ""
        Me.btnBuscarCep.Text = "Buscar CEP"
        Me.btnBuscarCep.UseVisualStyleBackColor = True
        '
        'txt_Endereco
        '
        Me.txt_Endereco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Endereco.Location = New System.Drawing.Point(209, 2)
        Me.txt_Endereco.MaxLength = 120
        Me.txt_Endereco.Name = "txt_Endereco"
        Me.txt_Endereco.Size = New System.Drawing.Size(466, 21)
        Me.txt_Endereco.TabIndex = 3
        Me.txt_Endereco.Tag = ""
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(9, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(194, 13)
        Me.Label17.TabIndex = 38
        Me.Label17.Tag = ""
        Me.Label17.Text = "Endereço"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_Cidade)
        Me.Panel1.Controls.Add(Me.lbl_Cidade)
        Me.Panel1.Controls.Add(Me.btn_Cidade)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 161)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1222, 24)
        Me.Panel1.TabIndex = 1
        Me.Panel1.Tag = ""
        '
        'txt_Cidade
        '
        Me.txt_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade.Location = New System.Drawing.Point(209, 2)
        Me.txt_Cidade.Name = "txt_Cidade"
        Me.txt_Cidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade.TabIndex = 1
        Me.txt_Cidade.Tag = ""
        Me.txt_Cidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
    End Sub
End Class
