Partial Class frm_Clientes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.Label78.Location = New System.Drawing.Point(12, 6)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(191, 13)
        Me.Label78.TabIndex = 191
        Me.Label78.Tag = "tag_DescontaRetencoesTotalNF"
        Me.Label78.Text = "Desconta Retenções Total NF Clientes"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp7ConfiguracoesPadrao
        '
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel154)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel153)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel152)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel151)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel150)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel149)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel148)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel79)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel50)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel49)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel48)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.pnl_Filial)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel52)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel51)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel47)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel146)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel13)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel73)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel10)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.panel_tipo_cliente)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel43)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel42)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel41)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.txtPercentualRat)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel40)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel147)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel145)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel144)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel143)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel142)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel141)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel140)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel139)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel138)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel137)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel39)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel38)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel37)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel36)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel35)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel34)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel136)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel135)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel134)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel133)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel132)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel131)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel130)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel129)
        Me.grp7ConfiguracoesPadrao.Controls.Add(Me.Panel58)
        Me.grp7ConfiguracoesPadrao.Dock = System.Windows.Forms.DockStyle.Top
        Me.grp7ConfiguracoesPadrao.Location = New System.Drawing.Point(0, 2767)
        Me.grp7ConfiguracoesPadrao.Name = "grp7ConfiguracoesPadrao"
        Me.grp7ConfiguracoesPadrao.Size = New System.Drawing.Size(1228, 1366)
        Me.grp7ConfiguracoesPadrao.TabIndex = 351
        Me.grp7ConfiguracoesPadrao.TabStop = False
        Me.grp7ConfiguracoesPadrao.Tag = "tag_Dados_Padroes"
        Me.grp7ConfiguracoesPadrao.Text = "Configurações Padrão"
        '
        'Panel154
        '
        Me.Panel154.Controls.Add(Me.Label154)
        Me.Panel154.Controls.Add(Me.Label152)
        Me.Panel154.Controls.Add(Me.cmb_Documento_Duplicata_Xml_Nfe)
        Me.Panel154.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel154.Location = New System.Drawing.Point(3, 1334)
        Me.Panel154.Name = "Panel154"
        Me.Panel154.Size = New System.Drawing.Size(1222, 24)
        Me.Panel154.TabIndex = 353
        Me.Panel154.Tag = "tag_DuplicatasXmlNfe"
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label154.Location = New System.Drawing.Point(273, 6)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(819, 13)
        Me.Label154.TabIndex = 192
        Me.Label154.Tag = "tag_DuplicatasXmlNfe"
        Me.Label154.Text = "No Grupo de Duplicatas da NF-e (nDup) Gerar Informação de [Documento-Parcela]. Ex" &
    "emplo: 999 - 1/3 ( Documento - Parcela/Total de Parcelas)"
        '
        'Label152
        '
        Me.Label152.Location = New System.Drawing.Point(12, 6)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(191, 13)
        Me.Label152.TabIndex = 191
        Me.Label152.Tag = "tag_DuplicatasXmlNfe"
        Me.Label152.Text = "Duplicatas Xml NF-e"
        Me.Label152.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Documento_Duplicata_Xml_Nfe
        '
        Me.cmb_Documento_Duplicata_Xml_Nfe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Documento_Duplicata_Xml_Nfe.FormattingEnabled = True
        Me.cmb_Documento_Duplicata_Xml_Nfe.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Documento_Duplicata_Xml_Nfe.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Documento_Duplicata_Xml_Nfe.Name = "cmb_Documento_Duplicata_Xml_Nfe"
        Me.cmb_Documento_Duplicata_Xml_Nfe.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Documento_Duplicata_Xml_Nfe.TabIndex = 190
        Me.cmb_Documento_Duplicata_Xml_Nfe.Tag = "tag_DuplicatasXmlNfe"
        '
        'Panel153
        '
        Me.Panel153.Controls.Add(Me.Label74)
        Me.Panel153.Controls.Add(Me.cmb_Enviar_Boleto_PDF)
        Me.Panel153.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel153.Location = New System.Drawing.Point(3, 1310)
        Me.Panel153.Name = "Panel153"
        Me.Panel153.Size = New System.Drawing.Size(1222, 24)
        Me.Panel153.TabIndex = 352
        Me.Panel153.Tag = "tag_PDFBoleto"
        '
        'Label74
        '
        Me.Label74.Location = New System.Drawing.Point(12, 6)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(191, 13)
        Me.Label74.TabIndex = 188
        Me.Label74.Tag = "tag_PDFBoleto"
        Me.Label74.Text = "PDF Boleto"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Enviar_Boleto_PDF
        '
        Me.cmb_Enviar_Boleto_PDF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Enviar_Boleto_PDF.FormattingEnabled = True
        Me.cmb_Enviar_Boleto_PDF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Enviar_Boleto_PDF.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Enviar_Boleto_PDF.Name = "cmb_Enviar_Boleto_PDF"
        Me.cmb_Enviar_Boleto_PDF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Enviar_Boleto_PDF.TabIndex = 187
        Me.cmb_Enviar_Boleto_PDF.Tag = "tag_PDFBoleto"
        '
        'Panel152
        '
        Me.Panel152.Controls.Add(Me.cmb_Enviar_Danfe_PDF)
        Me.Panel152.Controls.Add(Me.Label73)
        Me.Panel152.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel152.Location = New System.Drawing.Point(3, 1286)
        Me.Panel152.Name = "Panel152"
        Me.Panel152.Size = New System.Drawing.Size(1222, 24)
        Me.Panel152.TabIndex = 351
        Me.Panel152.Tag = "tag_PDFDanfe"
        '
        'cmb_Enviar_Danfe_PDF
        '
        Me.cmb_Enviar_Danfe_PDF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Enviar_Danfe_PDF.FormattingEnabled = True
        Me.cmb_Enviar_Danfe_PDF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Enviar_Danfe_PDF.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Enviar_Danfe_PDF.Name = "cmb_Enviar_Danfe_PDF"
        Me.cmb_Enviar_Danfe_PDF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Enviar_Danfe_PDF.TabIndex = 185
        Me.cmb_Enviar_Danfe_PDF.Tag = "tag_PDFDanfe"
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(12, 6)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(191, 13)
        Me.Label73.TabIndex = 186
        Me.Label73.Tag = "tag_PDFDanfe"
        Me.Label73.Text = "PDF Danfe"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel151
        '
        Me.Panel151.Controls.Add(Me.ed_Vl_Credito_Utilizado)
        Me.Panel151.Controls.Add(Me.Label163)
        Me.Panel151.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel151.Location = New System.Drawing.Point(3, 1262)
        Me.Panel151.Name = "Panel151"
        Me.Panel151.Size = New System.Drawing.Size(1222, 24)
        Me.Panel151.TabIndex = 349
        Me.Panel151.Tag = "tag_ValorCreditoUtilizado"
        '
        'ed_Vl_Credito_Utilizado
        '
        Me.ed_Vl_Credito_Utilizado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Vl_Credito_Utilizado.Location = New System.Drawing.Point(209, 2)
        Me.ed_Vl_Credito_Utilizado.MaxLength = 9
        Me.ed_Vl_Credito_Utilizado.Name = "ed_Vl_Credito_Utilizado"
        Me.ed_Vl_Credito_Utilizado.Size = New System.Drawing.Size(86, 21)
        Me.ed_Vl_Credito_Utilizado.TabIndex = 6
        Me.ed_Vl_Credito_Utilizado.Tag = "tag_ValorCreditoUtilizado"
        Me.ed_Vl_Credito_Utilizado.Text = "0,00"
        Me.ed_Vl_Credito_Utilizado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label163
        '
        Me.Label163.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label163.Location = New System.Drawing.Point(12, 6)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(191, 13)
        Me.Label163.TabIndex = 222
        Me.Label163.Tag = "tag_ValorCreditoUtilizado"
        Me.Label163.Text = "Valor Crédito Utilizado"
        Me.Label163.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel150
        '
        Me.Panel150.Controls.Add(Me.txt_VlLimite_Credito)
        Me.Panel150.Controls.Add(Me.Label160)
        Me.Panel150.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel150.Location = New System.Drawing.Point(3, 1238)
        Me.Panel150.Name = "Panel150"
        Me.Panel150.Size = New System.Drawing.Size(1222, 24)
        Me.Panel150.TabIndex = 348
        Me.Panel150.Tag = "tag_ValorLimiteCredito"
        '
        'txt_VlLimite_Credito
        '
        Me.txt_VlLimite_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlLimite_Credito.Location = New System.Drawing.Point(209, 2)
        Me.txt_VlLimite_Credito.MaxLength = 9
        Me.txt_VlLimite_Credito.Name = "txt_VlLimite_Credito"
        Me.txt_VlLimite_Credito.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlLimite_Credito.TabIndex = 5
        Me.txt_VlLimite_Credito.Tag = "tag_ValorLimiteCredito"
        Me.txt_VlLimite_Credito.Text = "0,00"
        Me.txt_VlLimite_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label160
        '
        Me.Label160.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label160.Location = New System.Drawing.Point(12, 6)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(191, 13)
        Me.Label160.TabIndex = 216
        Me.Label160.Tag = "tag_ValorLimiteCredito"
        Me.Label160.Text = "Valor do Limite de Crédito"
        Me.Label160.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel149
        '
        Me.Panel149.Controls.Add(Me.txt_Empresa_Convenio)
        Me.Panel149.Controls.Add(Me.lbl_Empresa_Convenio)
        Me.Panel149.Controls.Add(Me.btn_Empresa_Convenio)
        Me.Panel149.Controls.Add(Me.Label153)
        Me.Panel149.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel149.Location = New System.Drawing.Point(3, 1214)
        Me.Panel149.Name = "Panel149"
        Me.Panel149.Size = New System.Drawing.Size(1222, 24)
        Me.Panel149.TabIndex = 347
        Me.Panel149.Tag = "tag_EmpresaConvenio"
        '
        'txt_Empresa_Convenio
        '
        Me.txt_Empresa_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa_Convenio.Location = New System.Drawing.Point(209, 2)
        Me.txt_Empresa_Convenio.Name = "txt_Empresa_Convenio"
        Me.txt_Empresa_Convenio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa_Convenio.TabIndex = 3
        Me.txt_Empresa_Convenio.Tag = "tag_EmpresaConvenio"
        Me.txt_Empresa_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa_Convenio
        '
        Me.lbl_Empresa_Convenio.AutoSize = True
        Me.lbl_Empresa_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa_Convenio.Location = New System.Drawing.Point(299, 6)
        Me.lbl_Empresa_Convenio.Name = "lbl_Empresa_Convenio"
        Me.lbl_Empresa_Convenio.Size = New System.Drawing.Size(117, 13)
        Me.lbl_Empresa_Convenio.TabIndex = 205
        Me.lbl_Empresa_Convenio.Tag = "tag_EmpresaConvenio"
        Me.lbl_Empresa_Convenio.Text = "EMPRESA CONVENIO"
        '
        'btn_Empresa_Convenio
        '
        Me.btn_Empresa_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa_Convenio.Location = New System.Drawing.Point(270, 1)
        Me.btn_Empresa_Convenio.Name = "btn_Empresa_Convenio"
        Me.btn_Empresa_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa_Convenio.TabIndex = 4
        Me.btn_Empresa_Convenio.TabStop = False
        Me.btn_Empresa_Convenio.Tag = "tag_EmpresaConvenio"
        Me.btn_Empresa_Convenio.Text = "..."
        Me.btn_Empresa_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa_Convenio.UseVisualStyleBackColor = True
        '
        'Label153
        '
        Me.Label153.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label153.Location = New System.Drawing.Point(12, 6)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(191, 13)
        Me.Label153.TabIndex = 206
        Me.Label153.Tag = "tag_EmpresaConvenio"
        Me.Label153.Text = "Empresa Convênio"
        Me.Label153.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel148
        '
        Me.Panel148.Controls.Add(Me.txt_DtLimite_Credito)
        Me.Panel148.Controls.Add(Me.Label147)
        Me.Panel148.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel148.Location = New System.Drawing.Point(3, 1190)
        Me.Panel148.Name = "Panel148"
        Me.Panel148.Size = New System.Drawing.Size(1222, 24)
        Me.Panel148.TabIndex = 346
        Me.Panel148.Tag = "tag_DataLimiteCredito"
        '
        'txt_DtLimite_Credito
        '
        Me.txt_DtLimite_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtLimite_Credito.Location = New System.Drawing.Point(209, 2)
        Me.txt_DtLimite_Credito.MaxLength = 10
        Me.txt_DtLimite_Credito.Name = "txt_DtLimite_Credito"
        Me.txt_DtLimite_Credito.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtLimite_Credito.TabIndex = 2
        Me.txt_DtLimite_Credito.Tag = "tag_DataLimiteCredito"
        Me.txt_DtLimite_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label147
        '
        Me.Label147.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label147.Location = New System.Drawing.Point(12, 6)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(191, 13)
        Me.Label147.TabIndex = 192
        Me.Label147.Tag = "tag_DataLimiteCredito"
        Me.Label147.Text = "Data Limite de Crédito"
        Me.Label147.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel79
        '
        Me.Panel79.Controls.Add(Me.txt_Convenio)
        Me.Panel79.Controls.Add(Me.lbl_Convenio)
        Me.Panel79.Controls.Add(Me.Label146)
        Me.Panel79.Controls.Add(Me.btn_Convenio)
        Me.Panel79.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel79.Location = New System.Drawing.Point(3, 1166)
        Me.Panel79.Name = "Panel79"
        Me.Panel79.Size = New System.Drawing.Size(1222, 24)
        Me.Panel79.TabIndex = 345
        Me.Panel79.Tag = "tag_Convenio"
        '
        'txt_Convenio
        '
        Me.txt_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio.Location = New System.Drawing.Point(209, 2)
        Me.txt_Convenio.Name = "txt_Convenio"
        Me.txt_Convenio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio.TabIndex = 0
        Me.txt_Convenio.Tag = "tag_Convenio"
        Me.txt_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(299, 6)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 277
        Me.lbl_Convenio.Tag = "tag_Convenio"
        Me.lbl_Convenio.Text = "CONVENIO"
        '
        'Label146
        '
        Me.Label146.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label146.Location = New System.Drawing.Point(12, 6)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(191, 13)
        Me.Label146.TabIndex = 276
        Me.Label146.Tag = "tag_Convenio"
        Me.Label146.Text = "Convênio"
        Me.Label146.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Convenio
        '
        Me.btn_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio.Location = New System.Drawing.Point(270, 1)
        Me.btn_Convenio.Name = "btn_Convenio"
        Me.btn_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio.TabIndex = 1
        Me.btn_Convenio.TabStop = False
        Me.btn_Convenio.Tag = "tag_Convenio"
        Me.btn_Convenio.Text = "..."
        Me.btn_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio.UseVisualStyleBackColor = True
        '
        'Panel50
        '
        Me.Panel50.Controls.Add(Me.txt_Comentarios)
        Me.Panel50.Controls.Add(Me.Label62)
        Me.Panel50.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel50.Location = New System.Drawing.Point(3, 1074)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(1222, 92)
        Me.Panel50.TabIndex = 343
        Me.Panel50.Tag = "tag_Comentarios"
        '
        'txt_Comentarios
        '
        Me.txt_Comentarios.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Comentarios.Location = New System.Drawing.Point(209, 2)
        Me.txt_Comentarios.MaxLength = 5000
        Me.txt_Comentarios.Multiline = True
        Me.txt_Comentarios.Name = "txt_Comentarios"
        Me.txt_Comentarios.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Comentarios.Size = New System.Drawing.Size(621, 89)
        Me.txt_Comentarios.TabIndex = 59
        Me.txt_Comentarios.Tag = "tag_Comentarios"
        '
        'Label62
        '
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(12, 5)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(191, 13)
        Me.Label62.TabIndex = 177
        Me.Label62.Tag = "tag_Comentarios"
        Me.Label62.Text = "Comentários"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.txt_OBS)
        Me.Panel49.Controls.Add(Me.Label37)
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel49.Location = New System.Drawing.Point(3, 1005)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(1222, 69)
        Me.Panel49.TabIndex = 341
        Me.Panel49.Tag = "tag_OBS"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(209, 2)
        Me.txt_OBS.MaxLength = 500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(621, 66)
        Me.txt_OBS.TabIndex = 58
        Me.txt_OBS.Tag = "tag_OBS"
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(12, 2)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(191, 13)
        Me.Label37.TabIndex = 156
        Me.Label37.Tag = "tag_OBS"
        Me.Label37.Text = "Observações"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel48
        '
        Me.Panel48.Controls.Add(Me.txt_OBS_NF)
        Me.Panel48.Controls.Add(Me.Label71)
        Me.Panel48.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel48.Location = New System.Drawing.Point(3, 953)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(1222, 52)
        Me.Panel48.TabIndex = 340
        Me.Panel48.Tag = "tag_OBS_NF"
        '
        'txt_OBS_NF
        '
        Me.txt_OBS_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS_NF.Location = New System.Drawing.Point(209, 1)
        Me.txt_OBS_NF.MaxLength = 500
        Me.txt_OBS_NF.Multiline = True
        Me.txt_OBS_NF.Name = "txt_OBS_NF"
        Me.txt_OBS_NF.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS_NF.Size = New System.Drawing.Size(621, 50)
        Me.txt_OBS_NF.TabIndex = 57
        Me.txt_OBS_NF.Tag = "tag_OBS_NF"
        '
        'Label71
        '
        Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(12, 4)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(191, 13)
        Me.Label71.TabIndex = 179
        Me.Label71.Tag = "tag_OBS_NF"
        Me.Label71.Text = "Observações na Nota Fiscal"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.txt_Filiais)
        Me.pnl_Filial.Controls.Add(Me.Label148)
        Me.pnl_Filial.Controls.Add(Me.Label149)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(3, 929)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(1222, 24)
        Me.pnl_Filial.TabIndex = 337
        Me.pnl_Filial.Tag = "tag_Filiais"
        '
        'txt_Filiais
        '
        Me.txt_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filiais.Location = New System.Drawing.Point(209, 2)
        Me.txt_Filiais.Name = "txt_Filiais"
        Me.txt_Filiais.Size = New System.Drawing.Size(135, 21)
        Me.txt_Filiais.TabIndex = 307
        Me.txt_Filiais.Tag = "tag_Filiais"
        '
        'Label148
        '
        Me.Label148.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label148.Location = New System.Drawing.Point(12, 6)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(191, 13)
        Me.Label148.TabIndex = 309
        Me.Label148.Tag = "tag_Filiais"
        Me.Label148.Text = "Filiais Permitidas"
        Me.Label148.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label149.Location = New System.Drawing.Point(348, 6)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(579, 13)
        Me.Label149.TabIndex = 308
        Me.Label149.Tag = "tag_Filiais"
        Me.Label149.Text = "Exemplo: Informar o Código da Filial Permitida. Para Permitir mais Filiais Utiliz" &
    "ar (Código separado por ;). Exemplo: 1;2;3"
        '
        'Panel52
        '
        Me.Panel52.Controls.Add(Me.txt_NrRegistro_Internacional)
        Me.Panel52.Controls.Add(Me.Label144)
        Me.Panel52.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel52.Location = New System.Drawing.Point(3, 905)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(1222, 24)
        Me.Panel52.TabIndex = 336
        Me.Panel52.Tag = "tag_NrRegistro_Internacional"
        '
        'txt_NrRegistro_Internacional
        '
        Me.txt_NrRegistro_Internacional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrRegistro_Internacional.Location = New System.Drawing.Point(209, 2)
        Me.txt_NrRegistro_Internacional.MaxLength = 30
        Me.txt_NrRegistro_Internacional.Name = "txt_NrRegistro_Internacional"
        Me.txt_NrRegistro_Internacional.Size = New System.Drawing.Size(194, 21)
        Me.txt_NrRegistro_Internacional.TabIndex = 61
        Me.txt_NrRegistro_Internacional.Tag = "tag_NrRegistro_Internacional"
        Me.txt_NrRegistro_Internacional.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label144
        '
        Me.Label144.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label144.Location = New System.Drawing.Point(12, 6)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(191, 13)
        Me.Label144.TabIndex = 278
        Me.Label144.Tag = "tag_NrRegistro_Internacional"
        Me.Label144.Text = "Código Registro Internacional"
        Me.Label144.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.txt_NrSequencial)
        Me.Panel51.Controls.Add(Me.Label125)
        Me.Panel51.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel51.Location = New System.Drawing.Point(3, 881)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(1222, 24)
        Me.Panel51.TabIndex = 335
        Me.Panel51.Tag = "tag_NrSequencial"
        '
        'txt_NrSequencial
        '
        Me.txt_NrSequencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrSequencial.Location = New System.Drawing.Point(209, 2)
        Me.txt_NrSequencial.Name = "txt_NrSequencial"
        Me.txt_NrSequencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrSequencial.TabIndex = 60
        Me.txt_NrSequencial.Tag = "tag_NrSequencial"
        Me.txt_NrSequencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label125
        '
        Me.Label125.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label125.Location = New System.Drawing.Point(12, 5)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(191, 13)
        Me.Label125.TabIndex = 262
        Me.Label125.Tag = "tag_NrSequencial"
        Me.Label125.Text = "Sequencial"
        Me.Label125.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel47
        '
        Me.Panel47.Controls.Add(Me.txt_Contato)
        Me.Panel47.Controls.Add(Me.Label55)
        Me.Panel47.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel47.Location = New System.Drawing.Point(3, 857)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(1222, 24)
        Me.Panel47.TabIndex = 350
        Me.Panel47.Tag = "tag_Contato"
        '
        'txt_Contato
        '
        Me.txt_Contato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contato.Location = New System.Drawing.Point(209, 2)
        Me.txt_Contato.MaxLength = 50
        Me.txt_Contato.Name = "txt_Contato"
        Me.txt_Contato.Size = New System.Drawing.Size(335, 21)
        Me.txt_Contato.TabIndex = 56
        Me.txt_Contato.Tag = "tag_Contato"
        '
        'Label55
        '
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(12, 5)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(191, 13)
        Me.Label55.TabIndex = 160
        Me.Label55.Tag = "tag_Contato"
        Me.Label55.Text = "Nome Contato"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel146
        '
        Me.Panel146.Controls.Add(Me.cmb_Exibir_Historico_Movimentacao)
        Me.Panel146.Controls.Add(Me.Label123)
        Me.Panel146.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel146.Location = New System.Drawing.Point(3, 833)
        Me.Panel146.Name = "Panel146"
        Me.Panel146.Size = New System.Drawing.Size(1222, 24)
        Me.Panel146.TabIndex = 334
        Me.Panel146.Tag = "tag_ExibirHistoricoMovimentacao"
        '
        'cmb_Exibir_Historico_Movimentacao
        '
        Me.cmb_Exibir_Historico_Movimentacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Historico_Movimentacao.FormattingEnabled = True
        Me.cmb_Exibir_Historico_Movimentacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Historico_Movimentacao.Location = New System.Drawing.Point(209, 1)
        Me.cmb_Exibir_Historico_Movimentacao.Name = "cmb_Exibir_Historico_Movimentacao"
        Me.cmb_Exibir_Historico_Movimentacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Historico_Movimentacao.TabIndex = 28
        Me.cmb_Exibir_Historico_Movimentacao.Tag = "tag_ExibirHistoricoMovimentacao"
        '
        'Label123
        '
        Me.Label123.Location = New System.Drawing.Point(12, 5)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(191, 13)
        Me.Label123.TabIndex = 243
        Me.Label123.Tag = "tag_ExibirHistoricoMovimentacao"
        Me.Label123.Text = "Exibir Histórico Movimentação"
        Me.Label123.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.cmbBloquearNFVenda)
        Me.Panel13.Controls.Add(Me.Label159)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(3, 809)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1222, 24)
        Me.Panel13.TabIndex = 333
        Me.Panel13.Tag = "tag_bloquear_nf_venda"
        '
        'cmbBloquearNFVenda
        '
        Me.cmbBloquearNFVenda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBloquearNFVenda.FormattingEnabled = True
        Me.cmbBloquearNFVenda.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbBloquearNFVenda.Location = New System.Drawing.Point(209, 1)
        Me.cmbBloquearNFVenda.Name = "cmbBloquearNFVenda"
        Me.cmbBloquearNFVenda.Size = New System.Drawing.Size(60, 21)
        Me.cmbBloquearNFVenda.TabIndex = 278
        Me.cmbBloquearNFVenda.Tag = "tag_bloquear_nf_venda"
        '
        'Label159
        '
        Me.Label159.Location = New System.Drawing.Point(12, 4)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(191, 13)
        Me.Label159.TabIndex = 277
        Me.Label159.Tag = "tag_bloquear_nf_venda"
        Me.Label159.Text = "Bloquear NF Venda"
        Me.Label159.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel73
        '
        Me.Panel73.Controls.Add(Me.cmb_Vender_Preco_Custo_Medio)
        Me.Panel73.Controls.Add(Me.Label59)
        Me.Panel73.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel73.Location = New System.Drawing.Point(3, 785)
        Me.Panel73.Name = "Panel73"
        Me.Panel73.Size = New System.Drawing.Size(1222, 24)
        Me.Panel73.TabIndex = 332
        Me.Panel73.Tag = "tag_Vender_Preco_Custo_Medio"
        '
        'cmb_Vender_Preco_Custo_Medio
        '
        Me.cmb_Vender_Preco_Custo_Medio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Vender_Preco_Custo_Medio.FormattingEnabled = True
        Me.cmb_Vender_Preco_Custo_Medio.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Vender_Preco_Custo_Medio.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Vender_Preco_Custo_Medio.Name = "cmb_Vender_Preco_Custo_Medio"
        Me.cmb_Vender_Preco_Custo_Medio.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Vender_Preco_Custo_Medio.TabIndex = 15
        Me.cmb_Vender_Preco_Custo_Medio.Tag = "tag_Vender_Preco_Custo_Medio"
        '
        'Label59
        '
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(12, 6)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(191, 13)
        Me.Label59.TabIndex = 256
        Me.Label59.Tag = "tag_Vender_Preco_Custo_Medio"
        Me.Label59.Text = "Vender pelo Custo Médio"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.cmb_ExigeOC)
        Me.Panel10.Controls.Add(Me.Label75)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(3, 761)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1222, 24)
        Me.Panel10.TabIndex = 331
        Me.Panel10.Tag = "tag_ExigeOC"
        '
        'cmb_ExigeOC
        '
        Me.cmb_ExigeOC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ExigeOC.FormattingEnabled = True
        Me.cmb_ExigeOC.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ExigeOC.Location = New System.Drawing.Point(209, 2)
        Me.cmb_ExigeOC.Name = "cmb_ExigeOC"
        Me.cmb_ExigeOC.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ExigeOC.TabIndex = 12
        Me.cmb_ExigeOC.Tag = "tag_ExigeOC"
        '
        'Label75
        '
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(12, 5)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(191, 13)
        Me.Label75.TabIndex = 185
        Me.Label75.Tag = "tag_ExigeOC"
        Me.Label75.Text = "Exige Ordem de Compra Venda"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panel_tipo_cliente
        '
        Me.panel_tipo_cliente.Controls.Add(Me.cmb_FaturamentoBloqueado)
        Me.panel_tipo_cliente.Controls.Add(Me.Label56)
        Me.panel_tipo_cliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_tipo_cliente.Location = New System.Drawing.Point(3, 737)
        Me.panel_tipo_cliente.Name = "panel_tipo_cliente"
        Me.panel_tipo_cliente.Size = New System.Drawing.Size(1222, 24)
        Me.panel_tipo_cliente.TabIndex = 330
        Me.panel_tipo_cliente.Tag = "tag_FaturamentoBloqueado"
        '
        'cmb_FaturamentoBloqueado
        '
        Me.cmb_FaturamentoBloqueado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FaturamentoBloqueado.FormattingEnabled = True
        Me.cmb_FaturamentoBloqueado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_FaturamentoBloqueado.Location = New System.Drawing.Point(209, 2)
        Me.cmb_FaturamentoBloqueado.Name = "cmb_FaturamentoBloqueado"
        Me.cmb_FaturamentoBloqueado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_FaturamentoBloqueado.TabIndex = 11
        Me.cmb_FaturamentoBloqueado.Tag = "tag_FaturamentoBloqueado"
        '
        'Label56
        '
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(12, 5)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(191, 13)
        Me.Label56.TabIndex = 162
        Me.Label56.Tag = "tag_FaturamentoBloqueado"
        Me.Label56.Text = "Bloquear Vendas a Prazo"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.txt_NrPeriodicidade_Compras)
        Me.Panel43.Controls.Add(Me.Label140)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(3, 713)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(1222, 24)
        Me.Panel43.TabIndex = 329
        Me.Panel43.Tag = "tag_NrPeriodicidade_Compras"
        '
        'txt_NrPeriodicidade_Compras
        '
        Me.txt_NrPeriodicidade_Compras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeriodicidade_Compras.Location = New System.Drawing.Point(209, 2)
        Me.txt_NrPeriodicidade_Compras.Name = "txt_NrPeriodicidade_Compras"
        Me.txt_NrPeriodicidade_Compras.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrPeriodicidade_Compras.TabIndex = 52
        Me.txt_NrPeriodicidade_Compras.Tag = "tag_NrPeriodicidade_Compras"
        Me.txt_NrPeriodicidade_Compras.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label140
        '
        Me.Label140.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label140.Location = New System.Drawing.Point(12, 6)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(191, 13)
        Me.Label140.TabIndex = 276
        Me.Label140.Tag = "tag_NrPeriodicidade_Compras"
        Me.Label140.Text = "Periodicidade Compras"
        Me.Label140.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel42
        '
        Me.Panel42.Controls.Add(Me.txt_NrDias_Validade_Orcamento)
        Me.Panel42.Controls.Add(Me.Label135)
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel42.Location = New System.Drawing.Point(3, 689)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(1222, 24)
        Me.Panel42.TabIndex = 328
        Me.Panel42.Tag = "tag_NrDias_Validade_Orcamento"
        '
        'txt_NrDias_Validade_Orcamento
        '
        Me.txt_NrDias_Validade_Orcamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDias_Validade_Orcamento.Location = New System.Drawing.Point(209, 2)
        Me.txt_NrDias_Validade_Orcamento.Name = "txt_NrDias_Validade_Orcamento"
        Me.txt_NrDias_Validade_Orcamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDias_Validade_Orcamento.TabIndex = 51
        Me.txt_NrDias_Validade_Orcamento.Tag = "tag_NrDias_Validade_Orcamento"
        Me.txt_NrDias_Validade_Orcamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label135
        '
        Me.Label135.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label135.Location = New System.Drawing.Point(12, 6)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(191, 13)
        Me.Label135.TabIndex = 272
        Me.Label135.Tag = "tag_NrDias_Validade_Orcamento"
        Me.Label135.Text = "Dias Validade Orçamento"
        Me.Label135.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.txt_NrDiasLibera_Venda)
        Me.Panel41.Controls.Add(Me.Label130)
        Me.Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel41.Location = New System.Drawing.Point(3, 665)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(1222, 24)
        Me.Panel41.TabIndex = 327
        Me.Panel41.Tag = "tag_NrDiasLibera_Venda"
        '
        'txt_NrDiasLibera_Venda
        '
        Me.txt_NrDiasLibera_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDiasLibera_Venda.Location = New System.Drawing.Point(209, 2)
        Me.txt_NrDiasLibera_Venda.Name = "txt_NrDiasLibera_Venda"
        Me.txt_NrDiasLibera_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDiasLibera_Venda.TabIndex = 50
        Me.txt_NrDiasLibera_Venda.Tag = "tag_NrDiasLibera_Venda"
        Me.txt_NrDiasLibera_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label130
        '
        Me.Label130.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label130.Location = New System.Drawing.Point(12, 6)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(191, 13)
        Me.Label130.TabIndex = 270
        Me.Label130.Tag = "tag_NrDiasLibera_Venda"
        Me.Label130.Text = "Número de Dias Liberar Vendas"
        Me.Label130.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPercentualRat
        '
        Me.txtPercentualRat.Controls.Add(Me.txt_NrDia_Padrao_Virada)
        Me.txtPercentualRat.Controls.Add(Me.Label150)
        Me.txtPercentualRat.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtPercentualRat.Location = New System.Drawing.Point(3, 641)
        Me.txtPercentualRat.Name = "txtPercentualRat"
        Me.txtPercentualRat.Size = New System.Drawing.Size(1222, 24)
        Me.txtPercentualRat.TabIndex = 326
        Me.txtPercentualRat.Tag = "tag_Dia_Padrao_Da_Virada"
        '
        'txt_NrDia_Padrao_Virada
        '
        Me.txt_NrDia_Padrao_Virada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDia_Padrao_Virada.Location = New System.Drawing.Point(209, 2)
        Me.txt_NrDia_Padrao_Virada.MaxLength = 2
        Me.txt_NrDia_Padrao_Virada.Name = "txt_NrDia_Padrao_Virada"
        Me.txt_NrDia_Padrao_Virada.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDia_Padrao_Virada.TabIndex = 49
        Me.txt_NrDia_Padrao_Virada.Tag = "tag_Dia_Padrao_Da_Virada"
        Me.txt_NrDia_Padrao_Virada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label150
        '
        Me.Label150.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label150.Location = New System.Drawing.Point(12, 5)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(191, 13)
        Me.Label150.TabIndex = 158
        Me.Label150.Tag = "tag_Dia_Padrao_Da_Virada"
        Me.Label150.Text = "Dia Padrão da Virada"
        Me.Label150.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.txt_NrMelhor_Dia)
        Me.Panel40.Controls.Add(Me.Label54)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(3, 617)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(1222, 24)
        Me.Panel40.TabIndex = 325
        Me.Panel40.Tag = "tag_NrMelhor_Dia"
        '
        'txt_NrMelhor_Dia
        '
        Me.txt_NrMelhor_Dia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMelhor_Dia.Location = New System.Drawing.Point(209, 2)
        Me.txt_NrMelhor_Dia.MaxLength = 2
        Me.txt_NrMelhor_Dia.Name = "txt_NrMelhor_Dia"
        Me.txt_NrMelhor_Dia.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrMelhor_Dia.TabIndex = 49
        Me.txt_NrMelhor_Dia.Tag = "tag_NrMelhor_Dia"
        Me.txt_NrMelhor_Dia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label54
        '
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(12, 5)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(191, 13)
        Me.Label54.TabIndex = 158
        Me.Label54.Tag = "tag_NrMelhor_Dia"
        Me.Label54.Text = "Melhor dia de Vencimento"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel147
        '
        Me.Panel147.Controls.Add(Me.cmb_Permite_Gerar_Remessa_Boleto)
        Me.Panel147.Controls.Add(Me.Label138)
        Me.Panel147.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel147.Location = New System.Drawing.Point(3, 593)
        Me.Panel147.Name = "Panel147"
        Me.Panel147.Size = New System.Drawing.Size(1222, 24)
        Me.Panel147.TabIndex = 324
        Me.Panel147.Tag = "tag_GeraRemessaBoletos"
        '
        'cmb_Permite_Gerar_Remessa_Boleto
        '
        Me.cmb_Permite_Gerar_Remessa_Boleto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permite_Gerar_Remessa_Boleto.FormattingEnabled = True
        Me.cmb_Permite_Gerar_Remessa_Boleto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permite_Gerar_Remessa_Boleto.Location = New System.Drawing.Point(209, 1)
        Me.cmb_Permite_Gerar_Remessa_Boleto.Name = "cmb_Permite_Gerar_Remessa_Boleto"
        Me.cmb_Permite_Gerar_Remessa_Boleto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permite_Gerar_Remessa_Boleto.TabIndex = 29
        Me.cmb_Permite_Gerar_Remessa_Boleto.Tag = "tag_GeraRemessaBoletos"
        '
        'Label138
        '
        Me.Label138.Location = New System.Drawing.Point(12, 5)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(191, 13)
        Me.Label138.TabIndex = 249
        Me.Label138.Tag = "tag_GeraRemessaBoletos"
        Me.Label138.Text = "Gera Remessa Boletos"
        Me.Label138.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel145
        '
        Me.Panel145.Controls.Add(Me.txt_NrDias_Desconto_Boleto)
        Me.Panel145.Controls.Add(Me.Label122)
        Me.Panel145.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel145.Location = New System.Drawing.Point(3, 569)
        Me.Panel145.Name = "Panel145"
        Me.Panel145.Size = New System.Drawing.Size(1222, 24)
        Me.Panel145.TabIndex = 322
        Me.Panel145.Tag = "tag_DiasParaDescontoBoleto"
        '
        'txt_NrDias_Desconto_Boleto
        '
        Me.txt_NrDias_Desconto_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDias_Desconto_Boleto.Location = New System.Drawing.Point(209, 1)
        Me.txt_NrDias_Desconto_Boleto.Name = "txt_NrDias_Desconto_Boleto"
        Me.txt_NrDias_Desconto_Boleto.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDias_Desconto_Boleto.TabIndex = 27
        Me.txt_NrDias_Desconto_Boleto.Tag = "tag_DiasParaDescontoBoleto"
        Me.txt_NrDias_Desconto_Boleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label122
        '
        Me.Label122.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label122.Location = New System.Drawing.Point(12, 5)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(191, 13)
        Me.Label122.TabIndex = 192
        Me.Label122.Tag = "tag_DiasParaDescontoBoleto"
        Me.Label122.Text = "Dias para Desconto Boleto"
        Me.Label122.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel144
        '
        Me.Panel144.Controls.Add(Me.lab_NrProtesto)
        Me.Panel144.Controls.Add(Me.txt_NrProtesto)
        Me.Panel144.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel144.Location = New System.Drawing.Point(3, 545)
        Me.Panel144.Name = "Panel144"
        Me.Panel144.Size = New System.Drawing.Size(1222, 24)
        Me.Panel144.TabIndex = 321
        Me.Panel144.Tag = "tag_DiasParaProtestoBoleto"
        '
        'lab_NrProtesto
        '
        Me.lab_NrProtesto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrProtesto.Location = New System.Drawing.Point(12, 5)
        Me.lab_NrProtesto.Name = "lab_NrProtesto"
        Me.lab_NrProtesto.Size = New System.Drawing.Size(191, 13)
        Me.lab_NrProtesto.TabIndex = 188
        Me.lab_NrProtesto.Tag = "tag_DiasParaProtestoBoleto"
        Me.lab_NrProtesto.Text = "Dias para Protesto Boleto"
        Me.lab_NrProtesto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_NrProtesto
        '
        Me.txt_NrProtesto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrProtesto.Location = New System.Drawing.Point(209, 1)
        Me.txt_NrProtesto.Name = "txt_NrProtesto"
        Me.txt_NrProtesto.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrProtesto.TabIndex = 26
        Me.txt_NrProtesto.Tag = "tag_DiasParaProtestoBoleto"
        Me.txt_NrProtesto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel143
        '
        Me.Panel143.Controls.Add(Me.txt_PrComissaoVendedor)
        Me.Panel143.Controls.Add(Me.Label145)
        Me.Panel143.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel143.Location = New System.Drawing.Point(3, 521)
        Me.Panel143.Name = "Panel143"
        Me.Panel143.Size = New System.Drawing.Size(1222, 24)
        Me.Panel143.TabIndex = 320
        Me.Panel143.Tag = "tag_ComissaoVendedor"
        '
        'txt_PrComissaoVendedor
        '
        Me.txt_PrComissaoVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrComissaoVendedor.Location = New System.Drawing.Point(209, 2)
        Me.txt_PrComissaoVendedor.Name = "txt_PrComissaoVendedor"
        Me.txt_PrComissaoVendedor.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrComissaoVendedor.TabIndex = 25
        Me.txt_PrComissaoVendedor.Tag = "tag_ComissaoVendedor"
        Me.txt_PrComissaoVendedor.Text = "0,00"
        Me.txt_PrComissaoVendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label145
        '
        Me.Label145.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label145.Location = New System.Drawing.Point(12, 6)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(191, 13)
        Me.Label145.TabIndex = 275
        Me.Label145.Tag = "tag_ComissaoVendedor"
        Me.Label145.Text = "% Comissão Vendedor"
        Me.Label145.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel142
        '
        Me.Panel142.Controls.Add(Me.Label134)
        Me.Panel142.Controls.Add(Me.txt_PrCota_Capital_Funrural)
        Me.Panel142.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel142.Location = New System.Drawing.Point(3, 497)
        Me.Panel142.Name = "Panel142"
        Me.Panel142.Size = New System.Drawing.Size(1222, 24)
        Me.Panel142.TabIndex = 319
        Me.Panel142.Tag = "tag_CotaCapitalFunrural"
        '
        'Label134
        '
        Me.Label134.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label134.Location = New System.Drawing.Point(12, 6)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(191, 13)
        Me.Label134.TabIndex = 247
        Me.Label134.Tag = "tag_CotaCapitalFunrural"
        Me.Label134.Text = "% Cota Capital Funrural"
        Me.Label134.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_PrCota_Capital_Funrural
        '
        Me.txt_PrCota_Capital_Funrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCota_Capital_Funrural.Location = New System.Drawing.Point(209, 2)
        Me.txt_PrCota_Capital_Funrural.Name = "txt_PrCota_Capital_Funrural"
        Me.txt_PrCota_Capital_Funrural.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCota_Capital_Funrural.TabIndex = 24
        Me.txt_PrCota_Capital_Funrural.Tag = "tag_CotaCapitalFunrural"
        Me.txt_PrCota_Capital_Funrural.Text = "0,00"
        Me.txt_PrCota_Capital_Funrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel141
        '
        Me.Panel141.Controls.Add(Me.txt_PrDesconto_Financeiro)
        Me.Panel141.Controls.Add(Me.Label126)
        Me.Panel141.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel141.Location = New System.Drawing.Point(3, 473)
        Me.Panel141.Name = "Panel141"
        Me.Panel141.Size = New System.Drawing.Size(1222, 24)
        Me.Panel141.TabIndex = 318
        Me.Panel141.Tag = "tag_DescontoFinanceiroNF"
        '
        'txt_PrDesconto_Financeiro
        '
        Me.txt_PrDesconto_Financeiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto_Financeiro.Location = New System.Drawing.Point(209, 1)
        Me.txt_PrDesconto_Financeiro.Name = "txt_PrDesconto_Financeiro"
        Me.txt_PrDesconto_Financeiro.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDesconto_Financeiro.TabIndex = 23
        Me.txt_PrDesconto_Financeiro.Tag = "tag_DescontoFinanceiroNF"
        Me.txt_PrDesconto_Financeiro.Text = "0,00"
        Me.txt_PrDesconto_Financeiro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label126
        '
        Me.Label126.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label126.Location = New System.Drawing.Point(12, 5)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(191, 13)
        Me.Label126.TabIndex = 245
        Me.Label126.Tag = "tag_DescontoFinanceiroNF"
        Me.Label126.Text = "% Desconto Financeiro NF"
        Me.Label126.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel140
        '
        Me.Panel140.Controls.Add(Me.txt_PrDesconto_Boleto)
        Me.Panel140.Controls.Add(Me.Label121)
        Me.Panel140.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel140.Location = New System.Drawing.Point(3, 449)
        Me.Panel140.Name = "Panel140"
        Me.Panel140.Size = New System.Drawing.Size(1222, 24)
        Me.Panel140.TabIndex = 317
        Me.Panel140.Tag = "tag_DescontoBoleto"
        '
        'txt_PrDesconto_Boleto
        '
        Me.txt_PrDesconto_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto_Boleto.Location = New System.Drawing.Point(209, 2)
        Me.txt_PrDesconto_Boleto.Name = "txt_PrDesconto_Boleto"
        Me.txt_PrDesconto_Boleto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDesconto_Boleto.TabIndex = 22
        Me.txt_PrDesconto_Boleto.Tag = "tag_DescontoBoleto"
        Me.txt_PrDesconto_Boleto.Text = "0,00"
        Me.txt_PrDesconto_Boleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    End Sub

End Class
