Partial Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'Panel24
        '
        Me.Panel24.Size = New System.Drawing.Size(1030, 51)
        Me.Panel24.TabIndex = 26
        Me.Panel24.Tag = "tag_OBS"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(148, 3)
        Me.txt_OBS.MaxLength = 500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(630, 46)
        Me.txt_OBS.TabIndex = 35
        Me.txt_OBS.Tag = "tag_OBS"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(63, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 188
        Me.Label5.Tag = "tag_OBS"
        Me.Label5.Text = "Observações"
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txt_Ordem_Servico)
        Me.Panel25.Controls.Add(Me.lbl_Ordem_Servico)
        Me.Panel25.Controls.Add(Me.btn_Ordem_Servico)
        Me.Panel25.Controls.Add(Me.Label42)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 1144)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(1030, 24)
        Me.Panel25.TabIndex = 25
        Me.Panel25.Tag = "tag_Ordem_Servico"
        '
        'txt_Ordem_Servico
        '
        Me.txt_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ordem_Servico.Location = New System.Drawing.Point(148, 3)
        Me.txt_Ordem_Servico.MaxLength = 9
        Me.txt_Ordem_Servico.Name = "txt_Ordem_Servico"
        Me.txt_Ordem_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ordem_Servico.TabIndex = 33
        Me.txt_Ordem_Servico.Tag = "tag_Ordem_Servico"
        Me.txt_Ordem_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Ordem_Servico
        '
        Me.lbl_Ordem_Servico.AutoSize = True
        Me.lbl_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ordem_Servico.Location = New System.Drawing.Point(235, 7)
        Me.lbl_Ordem_Servico.Name = "lbl_Ordem_Servico"
        Me.lbl_Ordem_Servico.Size = New System.Drawing.Size(98, 13)
        Me.lbl_Ordem_Servico.TabIndex = 196
        Me.lbl_Ordem_Servico.Tag = ""
        Me.lbl_Ordem_Servico.Text = "ORDEM SERVICO"
        '
        'btn_Ordem_Servico
        '
        Me.btn_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ordem_Servico.Location = New System.Drawing.Point(208, 2)
        Me.btn_Ordem_Servico.Name = "btn_Ordem_Servico"
        Me.btn_Ordem_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Ordem_Servico.TabIndex = 34
        Me.btn_Ordem_Servico.Tag = "tag_Ordem_Servico"
        Me.btn_Ordem_Servico.Text = "..."
        Me.btn_Ordem_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Ordem_Servico.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(41, 7)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(92, 13)
        Me.Label42.TabIndex = 195
        Me.Label42.Tag = "tag_Ordem_Servico"
        Me.Label42.Text = "Ordem de Serviço"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txt_Historico)
        Me.Panel23.Controls.Add(Me.lab_Historico)
        Me.Panel23.Controls.Add(Me.btn_Historico)
        Me.Panel23.Controls.Add(Me.lbl_Historico)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 1120)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1030, 24)
        Me.Panel23.TabIndex = 24
        Me.Panel23.Tag = "tag_Historico"
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txt_Conta_Contabil)
        Me.Panel22.Controls.Add(Me.lbl_Conta_Contabil)
        Me.Panel22.Controls.Add(Me.btn_Conta_Contabil)
        Me.Panel22.Controls.Add(Me.lab_Conta_Contabil)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 1096)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1030, 24)
        Me.Panel22.TabIndex = 23
        Me.Panel22.Tag = "tag_Conta_Contabil"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.txt_Almoxarifado)
        Me.Panel21.Controls.Add(Me.lab_Almoxarifado)
        Me.Panel21.Controls.Add(Me.btn_Almoxarifado)
        Me.Panel21.Controls.Add(Me.lbl_Almoxarifado)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 1072)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1030, 24)
        Me.Panel21.TabIndex = 22
        Me.Panel21.Tag = "tag_Almoxarifado"
        '
        'txt_Almoxarifado
        '
        Me.txt_Almoxarifado.Enabled = False
        Me.txt_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado.Location = New System.Drawing.Point(148, 3)
        Me.txt_Almoxarifado.Name = "txt_Almoxarifado"
        Me.txt_Almoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado.TabIndex = 27
        Me.txt_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.txt_Almoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Almoxarifado
        '
        Me.lab_Almoxarifado.Enabled = False
        Me.lab_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Almoxarifado.Location = New System.Drawing.Point(46, 7)
        Me.lab_Almoxarifado.Name = "lab_Almoxarifado"
        Me.lab_Almoxarifado.Size = New System.Drawing.Size(87, 13)
        Me.lab_Almoxarifado.TabIndex = 261
        Me.lab_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.lab_Almoxarifado.Text = "Almoxarifado"
        Me.lab_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btn_Almoxarifado
        '
        Me.btn_Almoxarifado.Enabled = False
        Me.btn_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado.Location = New System.Drawing.Point(208, 2)
        Me.btn_Almoxarifado.Name = "btn_Almoxarifado"
        Me.btn_Almoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado.TabIndex = 28
        Me.btn_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.btn_Almoxarifado.Text = "..."
        Me.btn_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado.UseVisualStyleBackColor = True
        '
        'lbl_Almoxarifado
        '
        Me.lbl_Almoxarifado.AutoSize = True
        Me.lbl_Almoxarifado.Enabled = False
        Me.lbl_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Almoxarifado.Location = New System.Drawing.Point(235, 7)
        Me.lbl_Almoxarifado.Name = "lbl_Almoxarifado"
        Me.lbl_Almoxarifado.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Almoxarifado.TabIndex = 262
        Me.lbl_Almoxarifado.Tag = ""
        Me.lbl_Almoxarifado.Text = "ALMOXARIFADO"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.txt_Lote)
        Me.Panel20.Controls.Add(Me.lbl_Lote)
        Me.Panel20.Controls.Add(Me.btn_Lote)
        Me.Panel20.Controls.Add(Me.lkb_Lote)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 1048)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1030, 24)
        Me.Panel20.TabIndex = 21
        Me.Panel20.Tag = "tag_Lote"
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.Label58)
        Me.Panel33.Controls.Add(Me.textVlIcmsUfRemet)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(0, 1024)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(1030, 24)
        Me.Panel33.TabIndex = 271
        Me.Panel33.Tag = "tag_VlIcmsUfRemet"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(35, 6)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(97, 13)
        Me.Label58.TabIndex = 264
        Me.Label58.Tag = "tag_VlIcmsUfRemet"
        Me.Label58.Text = "Vl. ICMS UF Remet"
        '
        'textVlIcmsUfRemet
        '
        Me.textVlIcmsUfRemet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textVlIcmsUfRemet.Location = New System.Drawing.Point(148, 3)
        Me.textVlIcmsUfRemet.Name = "textVlIcmsUfRemet"
        Me.textVlIcmsUfRemet.Size = New System.Drawing.Size(86, 21)
        Me.textVlIcmsUfRemet.TabIndex = 263
        Me.textVlIcmsUfRemet.Tag = "tag_VlIcmsUfRemet"
        Me.textVlIcmsUfRemet.Text = "0,00"
        Me.textVlIcmsUfRemet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.Label57)
        Me.Panel32.Controls.Add(Me.txt_VlIcmsUfDest)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(0, 1000)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(1030, 24)
        Me.Panel32.TabIndex = 270
        Me.Panel32.Tag = "tag_VlIcmsUfDest"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(44, 6)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(88, 13)
        Me.Label57.TabIndex = 265
        Me.Label57.Tag = "tag_VlIcmsUfDest"
        Me.Label57.Text = "Vl. ICMS UF Dest"
        '
        'txt_VlIcmsUfDest
        '
        Me.txt_VlIcmsUfDest.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlIcmsUfDest.Location = New System.Drawing.Point(148, 3)
        Me.txt_VlIcmsUfDest.Name = "txt_VlIcmsUfDest"
        Me.txt_VlIcmsUfDest.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlIcmsUfDest.TabIndex = 264
        Me.txt_VlIcmsUfDest.Tag = "tag_VlIcmsUfDest"
        Me.txt_VlIcmsUfDest.Text = "0,00"
        Me.txt_VlIcmsUfDest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.Label59)
        Me.Panel31.Controls.Add(Me.txt_VlFcpUfDest)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(0, 975)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(1030, 25)
        Me.Panel31.TabIndex = 269
        Me.Panel31.Tag = "tag_VlFcpUfDest"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(50, 6)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(82, 13)
        Me.Label59.TabIndex = 263
        Me.Label59.Tag = "tag_VlFcpUfDest"
        Me.Label59.Text = "Vl. FCP UF Dest"
        '
        'txt_VlFcpUfDest
        '
        Me.txt_VlFcpUfDest.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFcpUfDest.Location = New System.Drawing.Point(148, 3)
        Me.txt_VlFcpUfDest.Name = "txt_VlFcpUfDest"
        Me.txt_VlFcpUfDest.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFcpUfDest.TabIndex = 262
        Me.txt_VlFcpUfDest.Tag = "tag_VlFcpUfDest"
        Me.txt_VlFcpUfDest.Text = "0,00"
        Me.txt_VlFcpUfDest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.txt_BaseFcpUfDest)
        Me.Panel30.Controls.Add(Me.Label61)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 951)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(1030, 24)
        Me.Panel30.TabIndex = 268
        Me.Panel30.Tag = "tag_VlBaseFcpUfDest"
        '
        'txt_BaseFcpUfDest
        '
        Me.txt_BaseFcpUfDest.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_BaseFcpUfDest.Location = New System.Drawing.Point(148, 2)
        Me.txt_BaseFcpUfDest.Name = "txt_BaseFcpUfDest"
        Me.txt_BaseFcpUfDest.Size = New System.Drawing.Size(86, 21)
        Me.txt_BaseFcpUfDest.TabIndex = 258
        Me.txt_BaseFcpUfDest.Tag = "tag_VlBaseFcpUfDest"
        Me.txt_BaseFcpUfDest.Text = "0,00"
        Me.txt_BaseFcpUfDest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(39, 5)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(93, 13)
        Me.Label61.TabIndex = 259
        Me.Label61.Tag = "tag_VlBaseFcpUfDest"
        Me.Label61.Text = "Base FCP UF Dest"
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.txt_BaseIcmsUfDest)
        Me.Panel29.Controls.Add(Me.Label60)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 926)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(1030, 25)
        Me.Panel29.TabIndex = 267
        Me.Panel29.Tag = "tag_VlBaseIcmsUfDest"
        '
        'txt_BaseIcmsUfDest
        '
        Me.txt_BaseIcmsUfDest.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_BaseIcmsUfDest.Location = New System.Drawing.Point(148, 3)
        Me.txt_BaseIcmsUfDest.Name = "txt_BaseIcmsUfDest"
        Me.txt_BaseIcmsUfDest.Size = New System.Drawing.Size(86, 21)
        Me.txt_BaseIcmsUfDest.TabIndex = 23
        Me.txt_BaseIcmsUfDest.Tag = "tag_VlBaseIcmsUfDest"
        Me.txt_BaseIcmsUfDest.Text = "0,00"
        Me.txt_BaseIcmsUfDest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(34, 6)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(99, 13)
        Me.Label60.TabIndex = 257
        Me.Label60.Tag = "tag_VlBaseIcmsUfDest"
        Me.Label60.Text = "Base ICMS UF Dest"
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.txtValorICMSMono)
        Me.Panel27.Controls.Add(Me.Label54)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 902)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(1030, 24)
        Me.Panel27.TabIndex = 266
        Me.Panel27.Tag = "tag_VlOutros_Creditos"
        '
        'txtValorICMSMono
        '
        Me.txtValorICMSMono.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorICMSMono.Location = New System.Drawing.Point(148, 2)
        Me.txtValorICMSMono.Name = "txtValorICMSMono"
        Me.txtValorICMSMono.Size = New System.Drawing.Size(86, 21)
        Me.txtValorICMSMono.TabIndex = 24
        Me.txtValorICMSMono.Tag = ""
        Me.txtValorICMSMono.Text = "0,00"
        Me.txtValorICMSMono.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(57, 6)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(76, 13)
        Me.Label54.TabIndex = 264
        Me.Label54.Tag = ""
        Me.Label54.Text = "Vl. ICMS Mono"
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txt_VlOutros_Creditos)
        Me.Panel19.Controls.Add(Me.Label40)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 878)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(1030, 24)
        Me.Panel19.TabIndex = 20
        Me.Panel19.Tag = "tag_VlOutros_Creditos"
        '
        'txt_VlOutros_Creditos
        '
        Me.txt_VlOutros_Creditos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlOutros_Creditos.Location = New System.Drawing.Point(148, 2)
        Me.txt_VlOutros_Creditos.Name = "txt_VlOutros_Creditos"
        Me.txt_VlOutros_Creditos.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlOutros_Creditos.TabIndex = 24
        Me.txt_VlOutros_Creditos.Tag = "tag_VlOutros_Creditos"
        Me.txt_VlOutros_Creditos.Text = "0,00"
        Me.txt_VlOutros_Creditos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(35, 6)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(98, 13)
        Me.Label40.TabIndex = 264
        Me.Label40.Tag = "tag_VlOutros_Creditos"
        Me.Label40.Text = "Vl. Outros Créditos"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.Label53)
        Me.Panel26.Controls.Add(Me.txtICMSSubstituto)
        Me.Panel26.Controls.Add(Me.Label52)
        Me.Panel26.Controls.Add(Me.Label51)
        Me.Panel26.Controls.Add(Me.Label50)
        Me.Panel26.Controls.Add(Me.txt_Pr_ST_Retido)
        Me.Panel26.Controls.Add(Me.txt_Vl_ICMSST_Retido)
        Me.Panel26.Controls.Add(Me.txt_Base_ICMS_Retido)
        Me.Panel26.Controls.Add(Me.txt_PrFcpSt)
        Me.Panel26.Controls.Add(Me.Label45)
        Me.Panel26.Controls.Add(Me.txt_VlFcpSt)
        Me.Panel26.Controls.Add(Me.Label44)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 733)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1030, 145)
        Me.Panel26.TabIndex = 230
        Me.Panel26.Tag = "tag_VlST_Pago"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(9, 125)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(126, 13)
        Me.Label53.TabIndex = 265
        Me.Label53.Tag = "tag_VlFcpSt"
        Me.Label53.Text = "Valor de ICMS Substituto"
        '
        'txtICMSSubstituto
        '
        Me.txtICMSSubstituto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtICMSSubstituto.Location = New System.Drawing.Point(148, 123)
        Me.txtICMSSubstituto.Name = "txtICMSSubstituto"
        Me.txtICMSSubstituto.Size = New System.Drawing.Size(86, 21)
        Me.txtICMSSubstituto.TabIndex = 264
        Me.txtICMSSubstituto.Tag = "vICMSSubstituto"
        Me.txtICMSSubstituto.Text = "0,00"
        Me.txtICMSSubstituto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(67, 78)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(67, 13)
        Me.Label52.TabIndex = 263
        Me.Label52.Tag = "tag_VlFcpSt"
        Me.Label52.Text = "% ST Retido"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(12, 101)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(123, 13)
        Me.Label51.TabIndex = 262
        Me.Label51.Tag = "tag_VlFcpSt"
        Me.Label51.Text = "Valor de ICMS ST Retido"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(13, 54)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(122, 13)
        Me.Label50.TabIndex = 261
        Me.Label50.Tag = "tag_VlFcpSt"
        Me.Label50.Text = "Base de ICMS ST Retido"
        '
        'txt_Pr_ST_Retido
        '
        Me.txt_Pr_ST_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pr_ST_Retido.Location = New System.Drawing.Point(148, 75)
        Me.txt_Pr_ST_Retido.Name = "txt_Pr_ST_Retido"
        Me.txt_Pr_ST_Retido.Size = New System.Drawing.Size(86, 21)
        Me.txt_Pr_ST_Retido.TabIndex = 23
        Me.txt_Pr_ST_Retido.Tag = "tag_Pr_St_Retido"
        Me.txt_Pr_ST_Retido.Text = "0,00"
        Me.txt_Pr_ST_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Vl_ICMSST_Retido
        '
        Me.txt_Vl_ICMSST_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_ICMSST_Retido.Location = New System.Drawing.Point(148, 99)
        Me.txt_Vl_ICMSST_Retido.Name = "txt_Vl_ICMSST_Retido"
        Me.txt_Vl_ICMSST_Retido.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vl_ICMSST_Retido.TabIndex = 23
        Me.txt_Vl_ICMSST_Retido.Tag = "tag_Vl_Icms_St_retido"
        Me.txt_Vl_ICMSST_Retido.Text = "0,00"
        Me.txt_Vl_ICMSST_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Base_ICMS_Retido
        '
        Me.txt_Base_ICMS_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Base_ICMS_Retido.Location = New System.Drawing.Point(148, 51)
        Me.txt_Base_ICMS_Retido.Name = "txt_Base_ICMS_Retido"
        Me.txt_Base_ICMS_Retido.Size = New System.Drawing.Size(86, 21)
        Me.txt_Base_ICMS_Retido.TabIndex = 23
        Me.txt_Base_ICMS_Retido.Tag = "tag_base_IcmsSt_retido"
        Me.txt_Base_ICMS_Retido.Text = "0,00"
        Me.txt_Base_ICMS_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_PrFcpSt
        '
        Me.txt_PrFcpSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrFcpSt.Location = New System.Drawing.Point(148, 3)
        Me.txt_PrFcpSt.Name = "txt_PrFcpSt"
        Me.txt_PrFcpSt.Size = New System.Drawing.Size(85, 21)
        Me.txt_PrFcpSt.TabIndex = 23
        Me.txt_PrFcpSt.Tag = "tag_PrFcpSt"
        Me.txt_PrFcpSt.Text = "0,00"
        Me.txt_PrFcpSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(76, 6)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(57, 13)
        Me.Label45.TabIndex = 257
        Me.Label45.Tag = "tag_PrFcpSt"
        Me.Label45.Text = "%. Fcp ST"
        '
        'txt_VlFcpSt
        '
        Me.txt_VlFcpSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFcpSt.Location = New System.Drawing.Point(148, 27)
        Me.txt_VlFcpSt.Name = "txt_VlFcpSt"
        Me.txt_VlFcpSt.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFcpSt.TabIndex = 23
        Me.txt_VlFcpSt.Tag = "tag_VlFcpSt"
        Me.txt_VlFcpSt.Text = "0,00"
        Me.txt_VlFcpSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(79, 31)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(54, 13)
        Me.Label44.TabIndex = 257
        Me.Label44.Tag = "tag_VlFcpSt"
        Me.Label44.Text = "Vl. Fcp ST"
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.txtValorFCP)
        Me.Panel28.Controls.Add(Me.Label49)
        Me.Panel28.Controls.Add(Me.txtPorcentagemFCP)
        Me.Panel28.Controls.Add(Me.Label46)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 687)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(1030, 46)
        Me.Panel28.TabIndex = 258
        Me.Panel28.Tag = "tag_VlST_Pago"
        '
        'txtValorFCP
        '
        Me.txtValorFCP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorFCP.Location = New System.Drawing.Point(148, 25)
        Me.txtValorFCP.Name = "txtValorFCP"
        Me.txtValorFCP.Size = New System.Drawing.Size(85, 21)
        Me.txtValorFCP.TabIndex = 258
        Me.txtValorFCP.Tag = "tag_VlFcpSt"
        Me.txtValorFCP.Text = "0,00"
        Me.txtValorFCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(92, 28)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(39, 13)
        Me.Label49.TabIndex = 259
        Me.Label49.Tag = "tag_VlFcpSt"
        Me.Label49.Text = "Vl. Fcp"
        '
        'txtPorcentagemFCP
        '
        Me.txtPorcentagemFCP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPorcentagemFCP.Location = New System.Drawing.Point(148, 1)
        Me.txtPorcentagemFCP.Name = "txtPorcentagemFCP"
        Me.txtPorcentagemFCP.Size = New System.Drawing.Size(85, 21)
        Me.txtPorcentagemFCP.TabIndex = 23
        Me.txtPorcentagemFCP.Tag = "tag_PrFcpSt"
        Me.txtPorcentagemFCP.Text = "0,00"
        Me.txtPorcentagemFCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(90, 6)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(42, 13)
        Me.Label46.TabIndex = 257
        Me.Label46.Tag = "tag_PrFcpSt"
        Me.Label46.Text = "%. Fcp"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txt_VlST_Pago)
        Me.Panel18.Controls.Add(Me.Label39)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 660)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1030, 27)
        Me.Panel18.TabIndex = 19
        Me.Panel18.Tag = "tag_VlST_Pago"
        '
        'txt_VlST_Pago
        '
        Me.txt_VlST_Pago.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlST_Pago.Location = New System.Drawing.Point(148, 3)
        Me.txt_VlST_Pago.Name = "txt_VlST_Pago"
        Me.txt_VlST_Pago.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlST_Pago.TabIndex = 23
        Me.txt_VlST_Pago.Tag = "tag_VlST_Pago"
        Me.txt_VlST_Pago.Text = "0,00"
        Me.txt_VlST_Pago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(47, 7)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(86, 13)
        Me.Label39.TabIndex = 257
        Me.Label39.Tag = "tag_VlST_Pago"
        Me.Label39.Text = "Vl. Icms ST Pago"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txt_Vl_Despesas_Acessorias)
        Me.Panel17.Controls.Add(Me.Label30)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 636)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1030, 24)
        Me.Panel17.TabIndex = 18
        Me.Panel17.Tag = "tag_Vl_Despesas_Acessorias"
        '
        'txt_Vl_Despesas_Acessorias
        '
        Me.txt_Vl_Despesas_Acessorias.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_Despesas_Acessorias.Location = New System.Drawing.Point(148, 3)
        Me.txt_Vl_Despesas_Acessorias.Name = "txt_Vl_Despesas_Acessorias"
        Me.txt_Vl_Despesas_Acessorias.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vl_Despesas_Acessorias.TabIndex = 22
        Me.txt_Vl_Despesas_Acessorias.Tag = "tag_Vl_Despesas_Acessorias"
        Me.txt_Vl_Despesas_Acessorias.Text = "0,00"
        Me.txt_Vl_Despesas_Acessorias.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(11, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(122, 13)
        Me.Label30.TabIndex = 231
        Me.Label30.Tag = "tag_Vl_Despesas_Acessorias"
        Me.Label30.Text = "Vl. Despesas Acessórias"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txt_PrDesconto)
        Me.Panel16.Controls.Add(Me.Label31)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 612)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1030, 24)
        Me.Panel16.TabIndex = 17
        Me.Panel16.Tag = "tag_PrDesconto"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_VlDesconto)
        Me.Panel15.Controls.Add(Me.Label33)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 588)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1030, 24)
        Me.Panel15.TabIndex = 16
        Me.Panel15.Tag = "tag_VlDesconto"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.Label75)
        Me.Panel34.Controls.Add(Me.txtValorBaseImpostoSeletivo)
        Me.Panel34.Controls.Add(Me.txtValorBaseIbsCbs)
        Me.Panel34.Controls.Add(Me.Label74)
        Me.Panel34.Controls.Add(Me.Label63)
        Me.Panel34.Controls.Add(Me.Label56)
        Me.Panel34.Controls.Add(Me.txtAliquotaImpostoSeletivo)
        Me.Panel34.Controls.Add(Me.Label64)
        Me.Panel34.Controls.Add(Me.txtAliquotaIBSEstadual)
        Me.Panel34.Controls.Add(Me.txtAliquotaCBS)
        Me.Panel34.Controls.Add(Me.txtAliquotaIBSMunicipal)
        Me.Panel34.Controls.Add(Me.Label62)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(0, 443)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(1030, 145)
        Me.Panel34.TabIndex = 272
        Me.Panel34.Tag = "tag_VlST_Pago"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(22, 102)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(111, 13)
        Me.Label75.TabIndex = 264
        Me.Label75.Tag = "tag_VlBaseImpostoSeletivo"
        Me.Label75.Text = "Vl. Base Imp. Seletivo"
        '
        'txtValorBaseImpostoSeletivo
        '
        Me.txtValorBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorBaseImpostoSeletivo.Location = New System.Drawing.Point(148, 99)
        Me.txtValorBaseImpostoSeletivo.Name = "txtValorBaseImpostoSeletivo"
        Me.txtValorBaseImpostoSeletivo.Size = New System.Drawing.Size(86, 21)
        Me.txtValorBaseImpostoSeletivo.TabIndex = 263
        Me.txtValorBaseImpostoSeletivo.Tag = "tag_VlBaseImpostoSeletivo"
        Me.txtValorBaseImpostoSeletivo.Text = "0,00"
        Me.txtValorBaseImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValorBaseIbsCbs
        '
        Me.txtValorBaseIbsCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorBaseIbsCbs.Location = New System.Drawing.Point(148, 3)
        Me.txtValorBaseIbsCbs.Name = "txtValorBaseIbsCbs"
        Me.txtValorBaseIbsCbs.Size = New System.Drawing.Size(86, 21)
        Me.txtValorBaseIbsCbs.TabIndex = 261
        Me.txtValorBaseIbsCbs.Tag = "tag_VlBaseIbsCbs"
        Me.txtValorBaseIbsCbs.Text = "0,00"
        Me.txtValorBaseIbsCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(46, 6)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(87, 13)
        Me.Label74.TabIndex = 262
        Me.Label74.Tag = "tag_VlBaseIbsCbs"
        Me.Label74.Text = "Vl. Base IBS/CBS"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(65, 78)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(68, 13)
        Me.Label63.TabIndex = 260
        Me.Label63.Tag = "tag_AliquotaCBS"
        Me.Label63.Text = "Alíquota CBS"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(24, 54)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(109, 13)
        Me.Label56.TabIndex = 260
        Me.Label56.Tag = "tag_AliquotaIBSEstadual"
        Me.Label56.Text = "Alíquota IBS Estadual"
        '
        'txtAliquotaImpostoSeletivo
        '
        Me.txtAliquotaImpostoSeletivo.Enabled = False
        Me.txtAliquotaImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaImpostoSeletivo.Location = New System.Drawing.Point(148, 123)
        Me.txtAliquotaImpostoSeletivo.Name = "txtAliquotaImpostoSeletivo"
        Me.txtAliquotaImpostoSeletivo.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaImpostoSeletivo.TabIndex = 258
        Me.txtAliquotaImpostoSeletivo.Tag = "tag_AliquotaImpostoSeletivo"
        Me.txtAliquotaImpostoSeletivo.Text = "0,00"
        Me.txtAliquotaImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(4, 126)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(129, 13)
        Me.Label64.TabIndex = 259
        Me.Label64.Tag = "tag_AliquotaImpostoSeletivo"
        Me.Label64.Text = "Alíquota Imposto Seletivo"
        '
        'txtAliquotaIBSEstadual
        '
        Me.txtAliquotaIBSEstadual.Enabled = False
        Me.txtAliquotaIBSEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaIBSEstadual.Location = New System.Drawing.Point(148, 51)
        Me.txtAliquotaIBSEstadual.Name = "txtAliquotaIBSEstadual"
        Me.txtAliquotaIBSEstadual.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaIBSEstadual.TabIndex = 258
        Me.txtAliquotaIBSEstadual.Tag = "tag_AliquotaIBSEstadual"
        Me.txtAliquotaIBSEstadual.Text = "0,00"
        Me.txtAliquotaIBSEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAliquotaCBS
        '
        Me.txtAliquotaCBS.Enabled = False
        Me.txtAliquotaCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaCBS.Location = New System.Drawing.Point(148, 75)
        Me.txtAliquotaCBS.Name = "txtAliquotaCBS"
        Me.txtAliquotaCBS.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaCBS.TabIndex = 23
        Me.txtAliquotaCBS.Tag = "tag_AliquotaCBS"
        Me.txtAliquotaCBS.Text = "0,00"
        Me.txtAliquotaCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAliquotaIBSMunicipal
        '
        Me.txtAliquotaIBSMunicipal.Enabled = False
        Me.txtAliquotaIBSMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaIBSMunicipal.Location = New System.Drawing.Point(148, 27)
        Me.txtAliquotaIBSMunicipal.Name = "txtAliquotaIBSMunicipal"
        Me.txtAliquotaIBSMunicipal.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaIBSMunicipal.TabIndex = 23
        Me.txtAliquotaIBSMunicipal.Tag = "tag_AliquotaIBSMunicipal"
        Me.txtAliquotaIBSMunicipal.Text = "0,00"
        Me.txtAliquotaIBSMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(22, 30)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(111, 13)
        Me.Label62.TabIndex = 257
        Me.Label62.Tag = "tag_PrFcpSt"
        Me.Label62.Text = "Alíquota IBS Municipal"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txt_AliquotaIPI)
        Me.Panel12.Controls.Add(Me.Label15)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 419)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1030, 24)
        Me.Panel12.TabIndex = 13
        Me.Panel12.Tag = "tag_AliquotaIPI"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_PrReducaoST)
        Me.Panel14.Controls.Add(Me.Label38)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 395)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1030, 24)
        Me.Panel14.TabIndex = 15
        Me.Panel14.Tag = "tag_prreducaost"
        '
        'txt_PrReducaoST
        '
        Me.txt_PrReducaoST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrReducaoST.Location = New System.Drawing.Point(148, 3)
        Me.txt_PrReducaoST.Name = "txt_PrReducaoST"
        Me.txt_PrReducaoST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrReducaoST.TabIndex = 19
        Me.txt_PrReducaoST.Tag = "tag_prreducaost"
        Me.txt_PrReducaoST.Text = "0,00"
        Me.txt_PrReducaoST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(55, 7)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(78, 13)
        Me.Label38.TabIndex = 255
        Me.Label38.Tag = "tag_prreducaost"
        Me.Label38.Text = "% Redução ST"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_PrReducao)
        Me.Panel13.Controls.Add(Me.Label16)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 371)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1030, 24)
        Me.Panel13.TabIndex = 14
        Me.Panel13.Tag = "tag_PrReducao"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_PrMargem_ST)
        Me.Panel11.Controls.Add(Me.Label36)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 347)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1030, 24)
        Me.Panel11.TabIndex = 12
        Me.Panel11.Tag = "tag_PrMargem_ST"
        '
        'txt_PrMargem_ST
        '
        Me.txt_PrMargem_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMargem_ST.Location = New System.Drawing.Point(148, 3)
        Me.txt_PrMargem_ST.Name = "txt_PrMargem_ST"
        Me.txt_PrMargem_ST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMargem_ST.TabIndex = 16
        Me.txt_PrMargem_ST.Tag = "tag_PrMargem_ST"
        Me.txt_PrMargem_ST.Text = "0,00"
        Me.txt_PrMargem_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(28, 7)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(105, 13)
        Me.Label36.TabIndex = 227
        Me.Label36.Tag = "tag_PrMargem_ST"
        Me.Label36.Text = "% Margem ST - MVA"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txt_AliquotaICMS_ST)
        Me.Panel10.Controls.Add(Me.Label35)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 323)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1030, 24)
        Me.Panel10.TabIndex = 11
        Me.Panel10.Tag = "tag_AliquotaICMS_ST"
        '
        'txt_AliquotaICMS_ST
        '
        Me.txt_AliquotaICMS_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaICMS_ST.Location = New System.Drawing.Point(148, 3)
        Me.txt_AliquotaICMS_ST.Name = "txt_AliquotaICMS_ST"
        Me.txt_AliquotaICMS_ST.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaICMS_ST.TabIndex = 15
        Me.txt_AliquotaICMS_ST.Tag = "tag_AliquotaICMS_ST"
        Me.txt_AliquotaICMS_ST.Text = "0,00"
        Me.txt_AliquotaICMS_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(44, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(89, 13)
        Me.Label35.TabIndex = 200
        Me.Label35.Tag = "tag_AliquotaICMS_ST"
        Me.Label35.Text = "Aliquota ICMS ST"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_AliquotaICMS)
        Me.Panel9.Controls.Add(Me.Label13)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 299)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1030, 24)
        Me.Panel9.TabIndex = 10
        Me.Panel9.Tag = "tag_AliquotaICMS"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.ed_VlTotal_Moeda)
        Me.Panel8.Controls.Add(Me.lab_VlTotal_Moeda)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 275)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1030, 24)
        Me.Panel8.TabIndex = 9
        Me.Panel8.Tag = "tag_VlTotal_Moeda"
        '
        'ed_VlTotal_Moeda
        '
        Me.ed_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Moeda.Location = New System.Drawing.Point(148, 3)
        Me.ed_VlTotal_Moeda.Name = "ed_VlTotal_Moeda"
        Me.ed_VlTotal_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal_Moeda.TabIndex = 13
        Me.ed_VlTotal_Moeda.Tag = "tag_VlTotal_Moeda"
        Me.ed_VlTotal_Moeda.Text = "0,00"
        Me.ed_VlTotal_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlTotal_Moeda
        '
        Me.lab_VlTotal_Moeda.AutoSize = True
        Me.lab_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlTotal_Moeda.Location = New System.Drawing.Point(27, 7)
        Me.lab_VlTotal_Moeda.Name = "lab_VlTotal_Moeda"
        Me.lab_VlTotal_Moeda.Size = New System.Drawing.Size(106, 13)
        Me.lab_VlTotal_Moeda.TabIndex = 192
        Me.lab_VlTotal_Moeda.Tag = "tag_VlTotal_Moeda"
        Me.lab_VlTotal_Moeda.Text = "Vl. Total Item Moeda"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.ed_VlTotal)
        Me.Panel7.Controls.Add(Me.Label12)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 251)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1030, 24)
        Me.Panel7.TabIndex = 8
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txt_VlUnitario)
        Me.Panel6.Controls.Add(Me.btn_TabelaPreco)
        Me.Panel6.Controls.Add(Me.Label10)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 227)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1030, 24)
        Me.Panel6.TabIndex = 7
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_VlUnitario_Moeda)
        Me.Panel5.Controls.Add(Me.lab_VlUnitario_Moeda)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 203)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1030, 24)
        Me.Panel5.TabIndex = 6
        Me.Panel5.Tag = "tag_VlUnitario_Moeda"
        '
        'txt_VlUnitario_Moeda
        '
        Me.txt_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario_Moeda.Location = New System.Drawing.Point(148, 3)
        Me.txt_VlUnitario_Moeda.Name = "txt_VlUnitario_Moeda"
        Me.txt_VlUnitario_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario_Moeda.TabIndex = 10
        Me.txt_VlUnitario_Moeda.Tag = "tag_VlUnitario_Moeda"
        Me.txt_VlUnitario_Moeda.Text = "0,00"
        Me.txt_VlUnitario_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlUnitario_Moeda
        '
        Me.lab_VlUnitario_Moeda.AutoSize = True
        Me.lab_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlUnitario_Moeda.Location = New System.Drawing.Point(39, 7)
        Me.lab_VlUnitario_Moeda.Name = "lab_VlUnitario_Moeda"
        Me.lab_VlUnitario_Moeda.Size = New System.Drawing.Size(94, 13)
        Me.lab_VlUnitario_Moeda.TabIndex = 190
        Me.lab_VlUnitario_Moeda.Tag = "tag_VlUnitario_Moeda"
        Me.lab_VlUnitario_Moeda.Text = "Vl. Unitário Moeda"
        '
        'pnl_QuantidadeReal
        '
        Me.pnl_QuantidadeReal.Controls.Add(Me.txtQuantidadeReal)
        Me.pnl_QuantidadeReal.Controls.Add(Me.lbl_UnidadeQuantidadeReal)
        Me.pnl_QuantidadeReal.Controls.Add(Me.Label43)
        Me.pnl_QuantidadeReal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_QuantidadeReal.Location = New System.Drawing.Point(0, 179)
        Me.pnl_QuantidadeReal.Name = "pnl_QuantidadeReal"
        Me.pnl_QuantidadeReal.Size = New System.Drawing.Size(1030, 24)
        Me.pnl_QuantidadeReal.TabIndex = 229
        Me.pnl_QuantidadeReal.Tag = "tag_Quantidade_Real"
        Me.pnl_QuantidadeReal.Visible = False
        '
        'txtQuantidadeReal
        '
        Me.txtQuantidadeReal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidadeReal.Location = New System.Drawing.Point(148, 3)
        Me.txtQuantidadeReal.Name = "txtQuantidadeReal"
        Me.txtQuantidadeReal.Size = New System.Drawing.Size(86, 21)
        Me.txtQuantidadeReal.TabIndex = 9
        Me.txtQuantidadeReal.Tag = "tag_Quantidade_Real"
        Me.txtQuantidadeReal.Text = "0,00"
        Me.txtQuantidadeReal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQuantidadeReal.Visible = False
        '
        'lbl_UnidadeQuantidadeReal
        '
        Me.lbl_UnidadeQuantidadeReal.AutoSize = True
        Me.lbl_UnidadeQuantidadeReal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UnidadeQuantidadeReal.Location = New System.Drawing.Point(235, 8)
        Me.lbl_UnidadeQuantidadeReal.Name = "lbl_UnidadeQuantidadeReal"
        Me.lbl_UnidadeQuantidadeReal.Size = New System.Drawing.Size(57, 13)
        Me.lbl_UnidadeQuantidadeReal.TabIndex = 6
        Me.lbl_UnidadeQuantidadeReal.Tag = "tag_Quantidade_Real"
        Me.lbl_UnidadeQuantidadeReal.Text = "UNIDADE"
        Me.lbl_UnidadeQuantidadeReal.Visible = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(78, 7)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(54, 13)
        Me.Label43.TabIndex = 56
        Me.Label43.Tag = "tag_Quantidade_Real"
        Me.Label43.Text = "Peso Real"
        Me.Label43.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_NrQuantidade)
        Me.Panel4.Controls.Add(Me.lbl_Unidade)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 155)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1030, 24)
        Me.Panel4.TabIndex = 5
        '
        'pnl_TabelaContabil
        '
        Me.pnl_TabelaContabil.Controls.Add(Me.txt_TabelaContabil)
        Me.pnl_TabelaContabil.Controls.Add(Me.Label41)
        Me.pnl_TabelaContabil.Controls.Add(Me.btn_TabelaContabil)
        Me.pnl_TabelaContabil.Controls.Add(Me.lbl_TabelaContabil)
        Me.pnl_TabelaContabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_TabelaContabil.Location = New System.Drawing.Point(0, 131)
        Me.pnl_TabelaContabil.Name = "pnl_TabelaContabil"
        Me.pnl_TabelaContabil.Size = New System.Drawing.Size(1030, 24)
        Me.pnl_TabelaContabil.TabIndex = 191
        Me.pnl_TabelaContabil.Tag = "tag_tabelaContabil"
        '
        'txt_TabelaContabil
        '
        Me.txt_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TabelaContabil.Location = New System.Drawing.Point(148, 3)
        Me.txt_TabelaContabil.MaxLength = 7
        Me.txt_TabelaContabil.Name = "txt_TabelaContabil"
        Me.txt_TabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_TabelaContabil.TabIndex = 62
        Me.txt_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.txt_TabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(52, 6)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(81, 13)
        Me.Label41.TabIndex = 250
        Me.Label41.Tag = "tag_tabelaContabil"
        Me.Label41.Text = "Tabela Contábil"
        '
        'btn_TabelaContabil
        '
        Me.btn_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaContabil.Location = New System.Drawing.Point(208, 2)
        Me.btn_TabelaContabil.Name = "btn_TabelaContabil"
        Me.btn_TabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaContabil.TabIndex = 63
        Me.btn_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.btn_TabelaContabil.Text = "..."
        Me.btn_TabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaContabil.UseVisualStyleBackColor = True
        '
        'lbl_TabelaContabil
        '
        Me.lbl_TabelaContabil.AutoSize = True
        Me.lbl_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TabelaContabil.Location = New System.Drawing.Point(235, 7)
    End Sub

End Class
