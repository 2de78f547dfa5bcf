Partial Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtCarteiraParcela.Tag = "tag_Carteira"
        Me.txtCarteiraParcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnCarteiraParcela
        '
        Me.btnCarteiraParcela.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteiraParcela.Location = New System.Drawing.Point(202, 1)
        Me.btnCarteiraParcela.Name = "btnCarteiraParcela"
        Me.btnCarteiraParcela.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteiraParcela.TabIndex = 23
        Me.btnCarteiraParcela.TabStop = False
        Me.btnCarteiraParcela.Tag = "tag_Carteira"
        Me.btnCarteiraParcela.Text = "..."
        Me.btnCarteiraParcela.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteiraParcela.UseVisualStyleBackColor = True
        '
        'lblCarteiraParcela
        '
        Me.lblCarteiraParcela.AutoSize = True
        Me.lblCarteiraParcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarteiraParcela.Location = New System.Drawing.Point(230, 7)
        Me.lblCarteiraParcela.Name = "lblCarteiraParcela"
        Me.lblCarteiraParcela.Size = New System.Drawing.Size(389, 13)
        Me.lblCarteiraParcela.TabIndex = 187
        Me.lblCarteiraParcela.Tag = "tag_Carteira"
        Me.lblCarteiraParcela.Text = "CARTEIRA DA PARCELA - [ Campo exclusivo para Contas a Receber ]"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(21, 7)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(99, 13)
        Me.Label37.TabIndex = 186
        Me.Label37.Tag = "tag_Carteira"
        Me.Label37.Text = "Carteira da Parcela"
        '
        'PanelCarteira
        '
        Me.PanelCarteira.BackColor = System.Drawing.Color.Transparent
        Me.PanelCarteira.Controls.Add(Me.txt_Carteira)
        Me.PanelCarteira.Controls.Add(Me.btn_Carteira)
        Me.PanelCarteira.Controls.Add(Me.lbl_Carteira)
        Me.PanelCarteira.Controls.Add(Me.Label17)
        Me.PanelCarteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCarteira.Location = New System.Drawing.Point(0, 312)
        Me.PanelCarteira.Name = "PanelCarteira"
        Me.PanelCarteira.Size = New System.Drawing.Size(949, 24)
        Me.PanelCarteira.TabIndex = 292
        Me.PanelCarteira.Tag = "tag_Carteira"
        '
        'PanelFormaPagamento
        '
        Me.PanelFormaPagamento.BackColor = System.Drawing.Color.Transparent
        Me.PanelFormaPagamento.Controls.Add(Me.Label19)
        Me.PanelFormaPagamento.Controls.Add(Me.txt_FrPagto)
        Me.PanelFormaPagamento.Controls.Add(Me.btn_FrPagto)
        Me.PanelFormaPagamento.Controls.Add(Me.lbl_FrPagto)
        Me.PanelFormaPagamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFormaPagamento.Location = New System.Drawing.Point(0, 288)
        Me.PanelFormaPagamento.Name = "PanelFormaPagamento"
        Me.PanelFormaPagamento.Size = New System.Drawing.Size(949, 24)
        Me.PanelFormaPagamento.TabIndex = 293
        Me.PanelFormaPagamento.Tag = "tag_FormaPagamento"
        '
        'PanelGrupoEntidade
        '
        Me.PanelGrupoEntidade.BackColor = System.Drawing.Color.Transparent
        Me.PanelGrupoEntidade.Controls.Add(Me.lab_Grupo)
        Me.PanelGrupoEntidade.Controls.Add(Me.lbl_Grupo)
        Me.PanelGrupoEntidade.Controls.Add(Me.btn_Grupo)
        Me.PanelGrupoEntidade.Controls.Add(Me.txt_Grupo)
        Me.PanelGrupoEntidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelGrupoEntidade.Location = New System.Drawing.Point(0, 264)
        Me.PanelGrupoEntidade.Name = "PanelGrupoEntidade"
        Me.PanelGrupoEntidade.Size = New System.Drawing.Size(949, 24)
        Me.PanelGrupoEntidade.TabIndex = 298
        Me.PanelGrupoEntidade.Tag = "tag_GrupoEntidade"
        '
        'lab_Grupo
        '
        Me.lab_Grupo.AutoSize = True
        Me.lab_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo.Location = New System.Drawing.Point(39, 6)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(81, 13)
        Me.lab_Grupo.TabIndex = 178
        Me.lab_Grupo.Tag = "tag_GrupoEntidade"
        Me.lab_Grupo.Text = "Grupo Entidade"
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(229, 6)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 179
        Me.lbl_Grupo.Tag = "tag_GrupoEntidade"
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(202, 1)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 19
        Me.btn_Grupo.TabStop = False
        Me.btn_Grupo.Tag = "tag_GrupoEntidade"
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'txt_Grupo
        '
        Me.txt_Grupo.AccessibleDescription = "isFiltro"
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(142, 2)
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 18
        Me.txt_Grupo.Tag = "tag_GrupoEntidade"
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelContaCorrente
        '
        Me.PanelContaCorrente.BackColor = System.Drawing.Color.Transparent
        Me.PanelContaCorrente.Controls.Add(Me.Label9)
        Me.PanelContaCorrente.Controls.Add(Me.txt_Conta_Corrente)
        Me.PanelContaCorrente.Controls.Add(Me.lbl_Conta_Corrente)
        Me.PanelContaCorrente.Controls.Add(Me.btn_Conta_Corrente)
        Me.PanelContaCorrente.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelContaCorrente.Location = New System.Drawing.Point(0, 240)
        Me.PanelContaCorrente.Name = "PanelContaCorrente"
        Me.PanelContaCorrente.Size = New System.Drawing.Size(949, 24)
        Me.PanelContaCorrente.TabIndex = 299
        Me.PanelContaCorrente.Tag = "tag_ContaCorrente"
        '
        'PanelEntidade
        '
        Me.PanelEntidade.BackColor = System.Drawing.Color.Transparent
        Me.PanelEntidade.Controls.Add(Me.Label8)
        Me.PanelEntidade.Controls.Add(Me.txt_Entidade)
        Me.PanelEntidade.Controls.Add(Me.btn_Entidade)
        Me.PanelEntidade.Controls.Add(Me.lbl_Entidade)
        Me.PanelEntidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEntidade.Location = New System.Drawing.Point(0, 216)
        Me.PanelEntidade.Name = "PanelEntidade"
        Me.PanelEntidade.Size = New System.Drawing.Size(949, 24)
        Me.PanelEntidade.TabIndex = 300
        Me.PanelEntidade.Tag = "tag_Entidade"
        '
        'PanelNumeroNSU
        '
        Me.PanelNumeroNSU.BackColor = System.Drawing.Color.Transparent
        Me.PanelNumeroNSU.Controls.Add(Me.Label34)
        Me.PanelNumeroNSU.Controls.Add(Me.txtNumeroNSUFinal)
        Me.PanelNumeroNSU.Controls.Add(Me.txtNumeroNSUInicial)
        Me.PanelNumeroNSU.Controls.Add(Me.Label35)
        Me.PanelNumeroNSU.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNumeroNSU.Location = New System.Drawing.Point(0, 192)
        Me.PanelNumeroNSU.Name = "PanelNumeroNSU"
        Me.PanelNumeroNSU.Size = New System.Drawing.Size(949, 24)
        Me.PanelNumeroNSU.TabIndex = 301
        Me.PanelNumeroNSU.Tag = "tag_NumeroNSU"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(53, 6)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(67, 13)
        Me.Label34.TabIndex = 296
        Me.Label34.Tag = "tag_NumeroNSU"
        Me.Label34.Text = "Número NSU"
        '
        'txtNumeroNSUFinal
        '
        Me.txtNumeroNSUFinal.AccessibleDescription = "isFiltro"
        Me.txtNumeroNSUFinal.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumeroNSUFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroNSUFinal.Location = New System.Drawing.Point(251, 2)
        Me.txtNumeroNSUFinal.Name = "txtNumeroNSUFinal"
        Me.txtNumeroNSUFinal.Size = New System.Drawing.Size(86, 21)
        Me.txtNumeroNSUFinal.TabIndex = 295
        Me.txtNumeroNSUFinal.Tag = "tag_NumeroNSU"
        Me.txtNumeroNSUFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNumeroNSUInicial
        '
        Me.txtNumeroNSUInicial.AccessibleDescription = "isFiltro"
        Me.txtNumeroNSUInicial.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumeroNSUInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroNSUInicial.Location = New System.Drawing.Point(142, 2)
        Me.txtNumeroNSUInicial.Name = "txtNumeroNSUInicial"
        Me.txtNumeroNSUInicial.Size = New System.Drawing.Size(86, 21)
        Me.txtNumeroNSUInicial.TabIndex = 294
        Me.txtNumeroNSUInicial.Tag = "tag_NumeroNSU"
        Me.txtNumeroNSUInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(233, 5)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(13, 13)
        Me.Label35.TabIndex = 297
        Me.Label35.Text = "à"
        '
        'PanelNossoNumero
        '
        Me.PanelNossoNumero.BackColor = System.Drawing.Color.Transparent
        Me.PanelNossoNumero.Controls.Add(Me.Label16)
        Me.PanelNossoNumero.Controls.Add(Me.txt_Nosso_Numero_Final)
        Me.PanelNossoNumero.Controls.Add(Me.Label6)
        Me.PanelNossoNumero.Controls.Add(Me.txt_Nosso_Numero_Inicial)
        Me.PanelNossoNumero.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNossoNumero.Location = New System.Drawing.Point(0, 168)
        Me.PanelNossoNumero.Name = "PanelNossoNumero"
        Me.PanelNossoNumero.Size = New System.Drawing.Size(949, 24)
        Me.PanelNossoNumero.TabIndex = 302
        Me.PanelNossoNumero.Tag = "tag_NossoNumero"
        '
        'PanelNumeroNfse
        '
        Me.PanelNumeroNfse.BackColor = System.Drawing.Color.Transparent
        Me.PanelNumeroNfse.Controls.Add(Me.txtNrNfseFinal)
        Me.PanelNumeroNfse.Controls.Add(Me.Label28)
        Me.PanelNumeroNfse.Controls.Add(Me.Label24)
        Me.PanelNumeroNfse.Controls.Add(Me.txtNrNfseInicial)
        Me.PanelNumeroNfse.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNumeroNfse.Location = New System.Drawing.Point(0, 144)
        Me.PanelNumeroNfse.Name = "PanelNumeroNfse"
        Me.PanelNumeroNfse.Size = New System.Drawing.Size(949, 24)
        Me.PanelNumeroNfse.TabIndex = 303
        Me.PanelNumeroNfse.Tag = "tag_NumeroNfse"
        '
        'txtNrNfseFinal
        '
        Me.txtNrNfseFinal.AccessibleDescription = "isFiltro"
        Me.txtNrNfseFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNrNfseFinal.Location = New System.Drawing.Point(251, 2)
        Me.txtNrNfseFinal.Name = "txtNrNfseFinal"
        Me.txtNrNfseFinal.Size = New System.Drawing.Size(86, 21)
        Me.txtNrNfseFinal.TabIndex = 291
        Me.txtNrNfseFinal.Tag = "tag_NumeroNfse"
        Me.txtNrNfseFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(43, 6)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(76, 13)
        Me.Label28.TabIndex = 292
        Me.Label28.Tag = "tag_NumeroNfse"
        Me.Label28.Text = "Número NFS-e"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(233, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(13, 13)
        Me.Label24.TabIndex = 293
        Me.Label24.Tag = ""
        Me.Label24.Text = "à"
        '
        'txtNrNfseInicial
        '
        Me.txtNrNfseInicial.AccessibleDescription = "isFiltro"
        Me.txtNrNfseInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNrNfseInicial.Location = New System.Drawing.Point(142, 2)
        Me.txtNrNfseInicial.Name = "txtNrNfseInicial"
        Me.txtNrNfseInicial.Size = New System.Drawing.Size(86, 21)
        Me.txtNrNfseInicial.TabIndex = 290
        Me.txtNrNfseInicial.Tag = "tag_NumeroNfse"
        Me.txtNrNfseInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelNumeroDocumento
        '
        Me.PanelNumeroDocumento.BackColor = System.Drawing.Color.Transparent
        Me.PanelNumeroDocumento.Controls.Add(Me.Label5)
        Me.PanelNumeroDocumento.Controls.Add(Me.Label3)
        Me.PanelNumeroDocumento.Controls.Add(Me.txt_NrDocumento_Final)
        Me.PanelNumeroDocumento.Controls.Add(Me.txt_NrDocumento_Inicial)
        Me.PanelNumeroDocumento.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNumeroDocumento.Location = New System.Drawing.Point(0, 120)
        Me.PanelNumeroDocumento.Name = "PanelNumeroDocumento"
        Me.PanelNumeroDocumento.Size = New System.Drawing.Size(949, 24)
        Me.PanelNumeroDocumento.TabIndex = 304
        Me.PanelNumeroDocumento.Tag = "tag_NumeroDocumento"
        '
        'PanelValorSaldo
        '
        Me.PanelValorSaldo.BackColor = System.Drawing.Color.Transparent
        Me.PanelValorSaldo.Controls.Add(Me.Label2)
        Me.PanelValorSaldo.Controls.Add(Me.Label1)
        Me.PanelValorSaldo.Controls.Add(Me.txt_VlFinal)
        Me.PanelValorSaldo.Controls.Add(Me.txt_VlInicial)
        Me.PanelValorSaldo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelValorSaldo.Location = New System.Drawing.Point(0, 96)
        Me.PanelValorSaldo.Name = "PanelValorSaldo"
        Me.PanelValorSaldo.Size = New System.Drawing.Size(949, 24)
        Me.PanelValorSaldo.TabIndex = 305
        Me.PanelValorSaldo.Tag = "tag_ValorSaldo"
        '
        'PanelDataBaixa
        '
        Me.PanelDataBaixa.BackColor = System.Drawing.Color.Transparent
        Me.PanelDataBaixa.Controls.Add(Me.txt_DtBaixa_Inicial)
        Me.PanelDataBaixa.Controls.Add(Me.lab_DtBaixa_De)
        Me.PanelDataBaixa.Controls.Add(Me.lab_DtBaixa_A)
        Me.PanelDataBaixa.Controls.Add(Me.txt_DtBaixa_Final)
        Me.PanelDataBaixa.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataBaixa.Location = New System.Drawing.Point(0, 72)
        Me.PanelDataBaixa.Name = "PanelDataBaixa"
        Me.PanelDataBaixa.Size = New System.Drawing.Size(949, 24)
        Me.PanelDataBaixa.TabIndex = 306
        Me.PanelDataBaixa.Tag = "tag_DataBaixa"
        '
        'txt_DtBaixa_Inicial
        '
        Me.txt_DtBaixa_Inicial.AccessibleDescription = "isFiltro"
        Me.txt_DtBaixa_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtBaixa_Inicial.Location = New System.Drawing.Point(142, 2)
        Me.txt_DtBaixa_Inicial.Name = "txt_DtBaixa_Inicial"
        Me.txt_DtBaixa_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtBaixa_Inicial.TabIndex = 6
        Me.txt_DtBaixa_Inicial.Tag = "tag_DataBaixa"
        Me.txt_DtBaixa_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtBaixa_De
        '
        Me.lab_DtBaixa_De.AutoSize = True
        Me.lab_DtBaixa_De.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtBaixa_De.Location = New System.Drawing.Point(46, 6)
        Me.lab_DtBaixa_De.Name = "lab_DtBaixa_De"
        Me.lab_DtBaixa_De.Size = New System.Drawing.Size(74, 13)
        Me.lab_DtBaixa_De.TabIndex = 212
        Me.lab_DtBaixa_De.Tag = "tag_DataBaixa"
        Me.lab_DtBaixa_De.Text = "Data Baixa de"
        '
        'lab_DtBaixa_A
        '
        Me.lab_DtBaixa_A.AutoSize = True
        Me.lab_DtBaixa_A.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtBaixa_A.Location = New System.Drawing.Point(233, 6)
        Me.lab_DtBaixa_A.Name = "lab_DtBaixa_A"
        Me.lab_DtBaixa_A.Size = New System.Drawing.Size(13, 13)
        Me.lab_DtBaixa_A.TabIndex = 213
        Me.lab_DtBaixa_A.Tag = ""
        Me.lab_DtBaixa_A.Text = "à"
        '
        'txt_DtBaixa_Final
        '
        Me.txt_DtBaixa_Final.AccessibleDescription = "isFiltro"
        Me.txt_DtBaixa_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtBaixa_Final.Location = New System.Drawing.Point(252, 2)
        Me.txt_DtBaixa_Final.Name = "txt_DtBaixa_Final"
        Me.txt_DtBaixa_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtBaixa_Final.TabIndex = 7
        Me.txt_DtBaixa_Final.Tag = "tag_DataBaixa"
        Me.txt_DtBaixa_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelDataEmissao
        '
        Me.PanelDataEmissao.BackColor = System.Drawing.Color.Transparent
        Me.PanelDataEmissao.Controls.Add(Me.Label13)
        Me.PanelDataEmissao.Controls.Add(Me.txt_DtEmissao_Inicial)
        Me.PanelDataEmissao.Controls.Add(Me.txt_DtEmissao_Final)
        Me.PanelDataEmissao.Controls.Add(Me.Label12)
        Me.PanelDataEmissao.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataEmissao.Location = New System.Drawing.Point(0, 48)
        Me.PanelDataEmissao.Name = "PanelDataEmissao"
        Me.PanelDataEmissao.Size = New System.Drawing.Size(949, 24)
        Me.PanelDataEmissao.TabIndex = 307
        Me.PanelDataEmissao.Tag = "tag_DataEmissao"
        '
        'PanelLancamento
        '
        Me.PanelLancamento.BackColor = System.Drawing.Color.Transparent
        Me.PanelLancamento.Controls.Add(Me.Label32)
        Me.PanelLancamento.Controls.Add(Me.txtDtLancamentoInicial)
        Me.PanelLancamento.Controls.Add(Me.txtDtLancamentoFinal)
        Me.PanelLancamento.Controls.Add(Me.Label33)
        Me.PanelLancamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelLancamento.Location = New System.Drawing.Point(0, 24)
        Me.PanelLancamento.Name = "PanelLancamento"
        Me.PanelLancamento.Size = New System.Drawing.Size(949, 24)
        Me.PanelLancamento.TabIndex = 308
        Me.PanelLancamento.Tag = "tag_Lancamento"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(40, 6)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(80, 13)
        Me.Label32.TabIndex = 288
        Me.Label32.Tag = "tag_Lancamento"
        Me.Label32.Text = "Lançamento de"
        '
        'txtDtLancamentoInicial
        '
        Me.txtDtLancamentoInicial.AccessibleDescription = "isFiltro"
        Me.txtDtLancamentoInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtLancamentoInicial.Location = New System.Drawing.Point(142, 2)
        Me.txtDtLancamentoInicial.Name = "txtDtLancamentoInicial"
        Me.txtDtLancamentoInicial.Size = New System.Drawing.Size(86, 21)
        Me.txtDtLancamentoInicial.TabIndex = 286
        Me.txtDtLancamentoInicial.Tag = "tag_Lancamento"
        Me.txtDtLancamentoInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDtLancamentoFinal
        '
        Me.txtDtLancamentoFinal.AccessibleDescription = "isFiltro"
        Me.txtDtLancamentoFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtLancamentoFinal.Location = New System.Drawing.Point(251, 2)
        Me.txtDtLancamentoFinal.Name = "txtDtLancamentoFinal"
        Me.txtDtLancamentoFinal.Size = New System.Drawing.Size(86, 21)
        Me.txtDtLancamentoFinal.TabIndex = 287
        Me.txtDtLancamentoFinal.Tag = "tag_Lancamento"
        Me.txtDtLancamentoFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(233, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(13, 13)
        Me.Label33.TabIndex = 289
        Me.Label33.Tag = ""
        Me.Label33.Text = "à"
        '
        'PanelVencimento
        '
        Me.PanelVencimento.BackColor = System.Drawing.Color.Transparent
        Me.PanelVencimento.Controls.Add(Me.Label14)
        Me.PanelVencimento.Controls.Add(Me.txt_DtInicial)
        Me.PanelVencimento.Controls.Add(Me.txt_DtFinal)
        Me.PanelVencimento.Controls.Add(Me.Label15)
        Me.PanelVencimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelVencimento.Location = New System.Drawing.Point(0, 0)
        Me.PanelVencimento.Name = "PanelVencimento"
        Me.PanelVencimento.Size = New System.Drawing.Size(949, 24)
        Me.PanelVencimento.TabIndex = 309
        Me.PanelVencimento.Tag = "tag_Vencimento"
        '
        'pnl_Valores
        '
        Me.pnl_Valores.Controls.Add(Me.Label30)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlBaixado)
        Me.pnl_Valores.Controls.Add(Me.Label26)
        Me.pnl_Valores.Controls.Add(Me.Label23)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlSaldo_Total_Selecionado)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlJuros_Selecionado)
        Me.pnl_Valores.Controls.Add(Me.Label27)
        Me.pnl_Valores.Controls.Add(Me.Label22)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlSaldo_Selecionado)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlMulta_Selecionado)
        Me.pnl_Valores.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Valores.Location = New System.Drawing.Point(0, 305)
        Me.pnl_Valores.Name = "pnl_Valores"
        Me.pnl_Valores.Size = New System.Drawing.Size(1284, 22)
        Me.pnl_Valores.TabIndex = 106
        '
        'Label30
        '
        Me.Label30.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(393, 5)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(68, 13)
        Me.Label30.TabIndex = 213
        Me.Label30.Text = "Vl. Baixado"
        '
        'lbl_VlBaixado
        '
        Me.lbl_VlBaixado.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_VlBaixado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlBaixado.Location = New System.Drawing.Point(464, 5)
        Me.lbl_VlBaixado.Name = "lbl_VlBaixado"
        Me.lbl_VlBaixado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlBaixado.TabIndex = 212
        Me.lbl_VlBaixado.Text = "0,00"
        Me.lbl_VlBaixado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(1085, 5)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(86, 13)
        Me.Label26.TabIndex = 206
        Me.Label26.Text = "Vl. Saldo Total"
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(752, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(54, 13)
        Me.Label23.TabIndex = 204
        Me.Label23.Text = "Vl. Juros"
        '
        'lbl_VlSaldo_Total_Selecionado
        '
        Me.lbl_VlSaldo_Total_Selecionado.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_VlSaldo_Total_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlSaldo_Total_Selecionado.Location = New System.Drawing.Point(1177, 5)
        Me.lbl_VlSaldo_Total_Selecionado.Name = "lbl_VlSaldo_Total_Selecionado"
        Me.lbl_VlSaldo_Total_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlSaldo_Total_Selecionado.TabIndex = 205
        Me.lbl_VlSaldo_Total_Selecionado.Text = "0,00"
        Me.lbl_VlSaldo_Total_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_VlJuros_Selecionado
        '
        Me.lbl_VlJuros_Selecionado.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_VlJuros_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlJuros_Selecionado.Location = New System.Drawing.Point(812, 5)
        Me.lbl_VlJuros_Selecionado.Name = "lbl_VlJuros_Selecionado"
        Me.lbl_VlJuros_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlJuros_Selecionado.TabIndex = 203
        Me.lbl_VlJuros_Selecionado.Text = "0,00"
        Me.lbl_VlJuros_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(918, 5)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(55, 13)
        Me.Label27.TabIndex = 211
        Me.Label27.Text = "Vl. Multa"
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(586, 5)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 13)
        Me.Label22.TabIndex = 107
        Me.Label22.Text = "Vl. Saldo"
        '
        'lbl_VlSaldo_Selecionado
        '
        Me.lbl_VlSaldo_Selecionado.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_VlSaldo_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlSaldo_Selecionado.Location = New System.Drawing.Point(646, 5)
        Me.lbl_VlSaldo_Selecionado.Name = "lbl_VlSaldo_Selecionado"
        Me.lbl_VlSaldo_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlSaldo_Selecionado.TabIndex = 106
        Me.lbl_VlSaldo_Selecionado.Text = "0,00"
        Me.lbl_VlSaldo_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_VlMulta_Selecionado
        '
        Me.lbl_VlMulta_Selecionado.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_VlMulta_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlMulta_Selecionado.Location = New System.Drawing.Point(979, 5)
        Me.lbl_VlMulta_Selecionado.Name = "lbl_VlMulta_Selecionado"
        Me.lbl_VlMulta_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlMulta_Selecionado.TabIndex = 210
        Me.lbl_VlMulta_Selecionado.Text = "0,00"
        Me.lbl_VlMulta_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_Titulos
        '
        Me.pnl_Titulos.Controls.Add(Me.tab_Titulos)
        Me.pnl_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Titulos.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Titulos.Name = "pnl_Titulos"
        Me.pnl_Titulos.Size = New System.Drawing.Size(1284, 400)
        Me.pnl_Titulos.TabIndex = 107
        '
        'tab_Titulos
        '
        Me.tab_Titulos.Controls.Add(Me.tab_Contas_AReceber)
        Me.tab_Titulos.Controls.Add(Me.tab_Contas_APagar)
        Me.tab_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Titulos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Titulos.Location = New System.Drawing.Point(0, 0)
        Me.tab_Titulos.Name = "tab_Titulos"
        Me.tab_Titulos.SelectedIndex = 0
        Me.tab_Titulos.Size = New System.Drawing.Size(1284, 400)
        Me.tab_Titulos.TabIndex = 106
        '
        'tab_Contas_AReceber
        '
        Me.tab_Contas_AReceber.Controls.Add(Me.dgv_Contas_AReceber)
        Me.tab_Contas_AReceber.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contas_AReceber.Name = "tab_Contas_AReceber"
        Me.tab_Contas_AReceber.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contas_AReceber.Size = New System.Drawing.Size(1276, 374)
        Me.tab_Contas_AReceber.TabIndex = 0
        Me.tab_Contas_AReceber.Text = "Contas a Receber"
        Me.tab_Contas_AReceber.UseVisualStyleBackColor = True
        '
        'dgv_Contas_AReceber
        '
        Me.dgv_Contas_AReceber.AllowUserToAddRows = False
        Me.dgv_Contas_AReceber.AllowUserToDeleteRows = False
        Me.dgv_Contas_AReceber.AllowUserToOrderColumns = True
        Me.dgv_Contas_AReceber.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Contas_AReceber.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_BAIXAR, Me._VL_ACRESCIMO, Me._VL_MULTA_CALCULADO_BAIXA_TITULOS, Me._VL_PARCELA_ORIGINAL, Me._CD_LANCAMENTO, Me.CD_DOCUMENTO, Me.CD_FILIAL, Me._CD_EMPRESA, Me.DS_ABREVIACAO_CARTEIRA, Me.DS_CARTEIRA, Me.DS_CARTEIRA_PARCELA, Me._CD_FORMA_PAGAMENTO, Me.DS_FORMA_PAGAMENTO, Me.DS_ESPECIE, Me.X_GEROU_REMESSA, Me.CD_CONVENIO, Me.NR_NOSSO_NUMERO, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me.DT_LANCAMENTO, Me.NR_ATRASO_CR, Me.VL_PARCELA, Me.NR_PARCELA, Me.NR_PARCELAS, Me.NR_DOCUMENTO, Me.NR_NUMERO_NFSE, Me.CD_CLIENTE, Me.DS_CLIENTE, Me.DS_FANTASIA, Me._CD_PORTADOR, Me.DS_PORTADOR, Me.DS_OBS, Me.DS_OBS_BAIXA_CR, Me.DS_REFERENTE, Me.DS_SITUACAO, Me._X_AUTORIZADO_EXTENSO, Me._VL_JUROS_CALCULADO_BAIXA_TITULOS, Me.VL_RECEBIDO, Me.VL_DESCONTO, Me.VL_JURO, Me.VL_MULTA_REC, Me.DT_PAGAMENTO_CR, Me.VL_SALDO, Me.CD_NOTA_FATURAMENTO, Me._X_MOVIMENTA_LIMITE_CREDITO, Me._CD_MOEDA, Me._VL_COTACAO, Me._VL_JUROS_MENSAL, Me.VL_MULTA_MENSAL, Me._VL_SALDO_JUROS, Me._X_CHEQUE, Me._CD_CONVENIO_LANCAMENTO, Me._PR_DESCONTO_CONVENIO_ENTIDADE, Me._CD_ITEM, Me._CD_ID_BAIXA, Me.CD_NOTA_EMITIDA_CR, Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER, Me.VL_OUTROS_ACRESCIMOS_CR, Me.VL_OUTRAS_DEDUCOES_CR})
        Me.dgv_Contas_AReceber.ContextMenuStrip = Me.Menu_Grid
        Me.dgv_Contas_AReceber.DisplaySumRowHeader = False
        Me.dgv_Contas_AReceber.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Contas_AReceber.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Contas_AReceber.Margin = New System.Windows.Forms.Padding(0)
        Me.dgv_Contas_AReceber.Name = "dgv_Contas_AReceber"
        Me.dgv_Contas_AReceber.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.dgv_Contas_AReceber.RowHeadersWidth = 5
        Me.dgv_Contas_AReceber.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Contas_AReceber.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Contas_AReceber.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Contas_AReceber.Size = New System.Drawing.Size(1270, 368)
        Me.dgv_Contas_AReceber.SummaryColumns = New String() {"VL_RECEBIDO", "VL_SALDO", "VL_JUROS_MENSAL"}
        Me.dgv_Contas_AReceber.SummaryRowBackColor = System.Drawing.Color.Silver
        Me.dgv_Contas_AReceber.SummaryRowSpace = 5
        Me.dgv_Contas_AReceber.SummaryRowVisible = False
        Me.dgv_Contas_AReceber.SumRowHeaderText = "SUM"
        Me.dgv_Contas_AReceber.SumRowHeaderTextBold = False
        Me.dgv_Contas_AReceber.TabIndex = 107
        '
        'tab_Contas_APagar
        '
        Me.tab_Contas_APagar.Controls.Add(Me.dgv_Contas_APagar)
        Me.tab_Contas_APagar.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contas_APagar.Name = "tab_Contas_APagar"
        Me.tab_Contas_APagar.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contas_APagar.Size = New System.Drawing.Size(1276, 374)
        Me.tab_Contas_APagar.TabIndex = 1
        Me.tab_Contas_APagar.Text = "Contas a Pagar"
        Me.tab_Contas_APagar.UseVisualStyleBackColor = True
        '
        'dgv_Contas_APagar
        '
        Me.dgv_Contas_APagar.AllowUserToAddRows = False
        Me.dgv_Contas_APagar.AllowUserToDeleteRows = False
        Me.dgv_Contas_APagar.AllowUserToOrderColumns = True
        Me.dgv_Contas_APagar.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Contas_APagar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_BAIXAR_CP, Me._CD_LANCAMENTO_CP, Me.CD_DOCUMENTO_CP, Me.CD_FILIAL_CP, Me._CD_EMPRESA_CP, Me._CD_CARTEIRA_CP, Me.DS_ABREVIACAO_CARTEIRA_CP, Me.DS_CARTEIRA_CP, Me._CD_FORMA_PAGAMENTO_CP, Me.DS_FORMA_PAGAMENTO_CP, Me._CD_PORTADOR_CP, Me.DS_ESPECIE_CP, Me.DT_EMISSAO_CP, Me.DT_VENCIMENTO_CP, Me.DT_LANCAMENTO_CP, Me.NR_ATRASO_CP, Me.VL_PARCELA_CP, Me.NR_PARCELA_CP, Me.NR_PARCELAS_CP, Me.NR_DOCUMENTO_CP, Me.CD_FORNECEDOR_CP, Me.DS_FORNECEDOR_CP, Me.DT_ACEITE_BOLETO_CP, Me.DS_FANTASIA_CP, Me.DS_PORTADOR_CP, Me.DS_OBS_CP, Me.DS_OBS_BAIXA_CP, Me.DS_REFERENTE_CP, Me._X_AUTORIZADO_EXTENSO_CP, Me.VL_PAGAMENTO_CP, Me.VL_DESCONTO_CP, Me.VL_JURO_CP, Me.VL_MULTA_PAGA, Me.DT_PAGAMENTO_CP, Me.VL_SALDO_CP, Me._CD_MOEDA_CP, Me._VL_COTACAO_CP, Me._CD_ENTRADA_COMPRA, Me._CD_ORIGEM_DADOS, Me._CD_ITEM_CP, Me._CD_ID_BAIXA_CP, Me.CD_NOTA_EMITIDA_CP, Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR, Me.VL_OUTROS_ACRESCIMOS_CP, Me.VL_OUTRAS_DEDUCOES_CP})
        Me.dgv_Contas_APagar.ContextMenuStrip = Me.Menu_Grid
        Me.dgv_Contas_APagar.DisplaySumRowHeader = False
        Me.dgv_Contas_APagar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Contas_APagar.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Contas_APagar.Margin = New System.Windows.Forms.Padding(0)
        Me.dgv_Contas_APagar.Name = "dgv_Contas_APagar"
        Me.dgv_Contas_APagar.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.dgv_Contas_APagar.RowHeadersWidth = 5
        Me.dgv_Contas_APagar.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Contas_APagar.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Contas_APagar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Contas_APagar.Size = New System.Drawing.Size(1270, 368)
        Me.dgv_Contas_APagar.SummaryColumns = New String() {"VL_RECEBIDO", "VL_SALDO"}
        Me.dgv_Contas_APagar.SummaryRowBackColor = System.Drawing.Color.Silver
        Me.dgv_Contas_APagar.SummaryRowSpace = 5
        Me.dgv_Contas_APagar.SummaryRowVisible = False
        Me.dgv_Contas_APagar.SumRowHeaderText = "SUM"
        Me.dgv_Contas_APagar.SumRowHeaderTextBold = False
        Me.dgv_Contas_APagar.TabIndex = 109
        '
        'PanelPrincipal
        '
        Me.PanelPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPrincipal.Location = New System.Drawing.Point(0, 25)
        Me.PanelPrincipal.Name = "PanelPrincipal"
        Me.PanelPrincipal.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.PanelPrincipal.Panel1.Controls.Add(Me.pnl_Filtro)
        Me.PanelPrincipal.Panel1.Controls.Add(Me.pnl_Valores)
        Me.PanelPrincipal.Panel2.Controls.Add(Me.pnl_Titulos)
        Me.PanelPrincipal.Size = New System.Drawing.Size(1284, 735)
        Me.PanelPrincipal.SplitterDistance = 327
        Me.PanelPrincipal.SplitterWidth = 8
        Me.PanelPrincipal.TabIndex = 108
        '
        'X_BAIXAR
        '
        Me.X_BAIXAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BAIXAR.DataPropertyName = "X_BAIXAR"
        Me.X_BAIXAR.Frozen = True
        Me.X_BAIXAR.HeaderText = "Selecionar"
        Me.X_BAIXAR.Name = "X_BAIXAR"
        Me.X_BAIXAR.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_BAIXAR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_BAIXAR.Width = 110
        '
        '_VL_ACRESCIMO
        '
        Me._VL_ACRESCIMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_ACRESCIMO.DataPropertyName = "VL_ACRESCIMO"
        Me._VL_ACRESCIMO.HeaderText = "VL_ACRESCIMO"
        Me._VL_ACRESCIMO.MinimumWidth = 110
        Me._VL_ACRESCIMO.Name = "_VL_ACRESCIMO"
        Me._VL_ACRESCIMO.Visible = False
        Me._VL_ACRESCIMO.Width = 110
        '
        '_VL_MULTA_CALCULADO_BAIXA_TITULOS
        '
        Me._VL_MULTA_CALCULADO_BAIXA_TITULOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_MULTA_CALCULADO_BAIXA_TITULOS.DataPropertyName = "VL_MULTA_CALCULADO_BAIXA_TITULOS"
        Me._VL_MULTA_CALCULADO_BAIXA_TITULOS.HeaderText = "VL_MULTA_CALCULADO_BAIXA_TITULOS"
        Me._VL_MULTA_CALCULADO_BAIXA_TITULOS.MinimumWidth = 110
        Me._VL_MULTA_CALCULADO_BAIXA_TITULOS.Name = "_VL_MULTA_CALCULADO_BAIXA_TITULOS"
        Me._VL_MULTA_CALCULADO_BAIXA_TITULOS.Visible = False
        Me._VL_MULTA_CALCULADO_BAIXA_TITULOS.Width = 110
        '
        '_VL_PARCELA_ORIGINAL
        '
        Me._VL_PARCELA_ORIGINAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_PARCELA_ORIGINAL.DataPropertyName = "VL_PARCELA_ORIGINAL"
        Me._VL_PARCELA_ORIGINAL.HeaderText = "VL_PARCELA_ORIGINAL"
        Me._VL_PARCELA_ORIGINAL.MinimumWidth = 110
        Me._VL_PARCELA_ORIGINAL.Name = "_VL_PARCELA_ORIGINAL"
        Me._VL_PARCELA_ORIGINAL.Visible = False
        Me._VL_PARCELA_ORIGINAL.Width = 110
        '
        '_CD_LANCAMENTO
        '
        Me._CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me._CD_LANCAMENTO.HeaderText = "Cód. Lançamento"
        Me._CD_LANCAMENTO.MinimumWidth = 110
        Me._CD_LANCAMENTO.Name = "_CD_LANCAMENTO"
        Me._CD_LANCAMENTO.ReadOnly = True
        Me._CD_LANCAMENTO.Visible = False
        Me._CD_LANCAMENTO.Width = 110
        '
        'CD_DOCUMENTO
        '
        Me.CD_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_DOCUMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_DOCUMENTO.HeaderText = "Cód. Lançamento"
        Me.CD_DOCUMENTO.MinimumWidth = 110
        Me.CD_DOCUMENTO.Name = "CD_DOCUMENTO"
        Me.CD_DOCUMENTO.ReadOnly = True
        Me.CD_DOCUMENTO.Width = 110
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.MinimumWidth = 110
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 110
        '
        '_CD_EMPRESA
        '
        Me._CD_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me._CD_EMPRESA.DefaultCellStyle = DataGridViewCellStyle4
        Me._CD_EMPRESA.HeaderText = "Empresa"
        Me._CD_EMPRESA.MinimumWidth = 110
        Me._CD_EMPRESA.Name = "_CD_EMPRESA"
        Me._CD_EMPRESA.ReadOnly = True
        Me._CD_EMPRESA.Visible = False
        Me._CD_EMPRESA.Width = 110
        '
        'DS_ABREVIACAO_CARTEIRA
        '
        Me.DS_ABREVIACAO_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ABREVIACAO_CARTEIRA.DataPropertyName = "DS_ABREVIACAO_CARTEIRA"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ABREVIACAO_CARTEIRA.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_ABREVIACAO_CARTEIRA.HeaderText = "Abrev. Carteira"
        Me.DS_ABREVIACAO_CARTEIRA.MinimumWidth = 110
        Me.DS_ABREVIACAO_CARTEIRA.Name = "DS_ABREVIACAO_CARTEIRA"
        Me.DS_ABREVIACAO_CARTEIRA.ReadOnly = True
        Me.DS_ABREVIACAO_CARTEIRA.ToolTipText = "Carteira"
        Me.DS_ABREVIACAO_CARTEIRA.Width = 110
        '
        'DS_CARTEIRA
        '
        Me.DS_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA.HeaderText = "Carteira"
        Me.DS_CARTEIRA.MinimumWidth = 110
        Me.DS_CARTEIRA.Name = "DS_CARTEIRA"
        Me.DS_CARTEIRA.ReadOnly = True
        Me.DS_CARTEIRA.Width = 110
        '
        'DS_CARTEIRA_PARCELA
        '
        Me.DS_CARTEIRA_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_PARCELA.DataPropertyName = "DS_CARTEIRA_PARCELA"
        Me.DS_CARTEIRA_PARCELA.HeaderText = "Carteira Parc."
        Me.DS_CARTEIRA_PARCELA.MinimumWidth = 110
        Me.DS_CARTEIRA_PARCELA.Name = "DS_CARTEIRA_PARCELA"
        Me.DS_CARTEIRA_PARCELA.Width = 110
        '
        '_CD_FORMA_PAGAMENTO
        '
        Me._CD_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me._CD_FORMA_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle6
        Me._CD_FORMA_PAGAMENTO.HeaderText = "Cód. Fr. Pagto"
        Me._CD_FORMA_PAGAMENTO.Name = "_CD_FORMA_PAGAMENTO"
        Me._CD_FORMA_PAGAMENTO.ReadOnly = True
        Me._CD_FORMA_PAGAMENTO.ToolTipText = "Forma de Pagamento"
        Me._CD_FORMA_PAGAMENTO.Visible = False
        Me._CD_FORMA_PAGAMENTO.Width = 110
        '
        'DS_FORMA_PAGAMENTO
        '
        Me.DS_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.HeaderText = "Forma. Pagto."
        Me.DS_FORMA_PAGAMENTO.MinimumWidth = 110
        Me.DS_FORMA_PAGAMENTO.Name = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.Width = 110
        '
        'DS_ESPECIE
        '
        Me.DS_ESPECIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ESPECIE.DataPropertyName = "DS_ESPECIE"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ESPECIE.DefaultCellStyle = DataGridViewCellStyle7
        Me.DS_ESPECIE.HeaderText = "Espécie"
        Me.DS_ESPECIE.MinimumWidth = 110
        Me.DS_ESPECIE.Name = "DS_ESPECIE"
        Me.DS_ESPECIE.ReadOnly = True
        Me.DS_ESPECIE.ToolTipText = "Espécie Título"
        Me.DS_ESPECIE.Width = 110
        '
        'X_GEROU_REMESSA
        '
        Me.X_GEROU_REMESSA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_GEROU_REMESSA.DataPropertyName = "X_GEROU_REMESSA"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_GEROU_REMESSA.DefaultCellStyle = DataGridViewCellStyle8
        Me.X_GEROU_REMESSA.HeaderText = "Remessa"
        Me.X_GEROU_REMESSA.MinimumWidth = 110
        Me.X_GEROU_REMESSA.Name = "X_GEROU_REMESSA"
        Me.X_GEROU_REMESSA.ReadOnly = True
        Me.X_GEROU_REMESSA.ToolTipText = "Gerou Remessa [S-Sim  /  N-Não]"
        Me.X_GEROU_REMESSA.Width = 110
        '
        'CD_CONVENIO
        '
        Me.CD_CONVENIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONVENIO.DataPropertyName = "CD_CONVENIO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONVENIO.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_CONVENIO.HeaderText = "Convênio"
        Me.CD_CONVENIO.MinimumWidth = 110
        Me.CD_CONVENIO.Name = "CD_CONVENIO"
        Me.CD_CONVENIO.ReadOnly = True
        Me.CD_CONVENIO.Width = 110
        '
        'NR_NOSSO_NUMERO
        '
        Me.NR_NOSSO_NUMERO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NOSSO_NUMERO.DataPropertyName = "NR_NOSSO_NUMERO"
        Me.NR_NOSSO_NUMERO.HeaderText = "Nosso Número"
        Me.NR_NOSSO_NUMERO.MinimumWidth = 110
        Me.NR_NOSSO_NUMERO.Name = "NR_NOSSO_NUMERO"
        Me.NR_NOSSO_NUMERO.ReadOnly = True
        Me.NR_NOSSO_NUMERO.Width = 110
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.Format = "dd/MM/yy"
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle10
        Me.DT_EMISSAO.HeaderText = "Dt. Emissão"
        Me.DT_EMISSAO.MinimumWidth = 110
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 110
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.Format = "dd/MM/yy"
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle11
        Me.DT_VENCIMENTO.HeaderText = "Dt. Vencimento"
        Me.DT_VENCIMENTO.MinimumWidth = 110
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.ReadOnly = True
        Me.DT_VENCIMENTO.Width = 110
        '
        'DT_LANCAMENTO
        '
        Me.DT_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_LANCAMENTO.DataPropertyName = "DT_LANCAMENTO"
        Me.DT_LANCAMENTO.HeaderText = "Dt. Lançamento"
        Me.DT_LANCAMENTO.MinimumWidth = 110
        Me.DT_LANCAMENTO.Name = "DT_LANCAMENTO"
        Me.DT_LANCAMENTO.ReadOnly = True
        Me.DT_LANCAMENTO.Width = 110
        '
        'NR_ATRASO_CR
        '
        Me.NR_ATRASO_CR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ATRASO_CR.DataPropertyName = "NR_ATRASO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_ATRASO_CR.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_ATRASO_CR.HeaderText = "Dias Atraso"
        Me.NR_ATRASO_CR.MinimumWidth = 110
        Me.NR_ATRASO_CR.Name = "NR_ATRASO_CR"
        Me.NR_ATRASO_CR.ReadOnly = True
        Me.NR_ATRASO_CR.ToolTipText = "Dias de Atraso"
        Me.NR_ATRASO_CR.Width = 110
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle13
        Me.VL_PARCELA.HeaderText = "Vl. Parcela"
        Me.VL_PARCELA.MinimumWidth = 110
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.ReadOnly = True
        Me.VL_PARCELA.ToolTipText = "Valor da Parcela"
        Me.VL_PARCELA.Width = 110
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle14
        Me.NR_PARCELA.HeaderText = "Núm. Parcela"
        Me.NR_PARCELA.MinimumWidth = 110
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.ReadOnly = True
        Me.NR_PARCELA.ToolTipText = "Número da Parcela"
        Me.NR_PARCELA.Width = 110
        '
        'NR_PARCELAS
        '
        Me.NR_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELAS.DataPropertyName = "NR_PARCELAS"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELAS.DefaultCellStyle = DataGridViewCellStyle15
        Me.NR_PARCELAS.HeaderText = "Qntd. Parcelas"
        Me.NR_PARCELAS.MinimumWidth = 110
        Me.NR_PARCELAS.Name = "NR_PARCELAS"
        Me.NR_PARCELAS.ReadOnly = True
        Me.NR_PARCELAS.ToolTipText = "Total de Parcelas"
        Me.NR_PARCELAS.Width = 110
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle16
        Me.NR_DOCUMENTO.HeaderText = "Doc. Fiscal"
        Me.NR_DOCUMENTO.MinimumWidth = 110
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.ToolTipText = "Número do Documento"
        Me.NR_DOCUMENTO.Width = 110
        '
        'NR_NUMERO_NFSE
        '
        Me.NR_NUMERO_NFSE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NUMERO_NFSE.DataPropertyName = "NR_NUMERO_NFSE"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_NUMERO_NFSE.DefaultCellStyle = DataGridViewCellStyle17
        Me.NR_NUMERO_NFSE.HeaderText = "Doc. NFS-e"
        Me.NR_NUMERO_NFSE.MinimumWidth = 110
        Me.NR_NUMERO_NFSE.Name = "NR_NUMERO_NFSE"
        Me.NR_NUMERO_NFSE.Width = 110
        '
        'CD_CLIENTE
        '
        Me.CD_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLIENTE.DataPropertyName = "CD_CLIENTE"
    End Sub

    Friend WithEvents txtCarteiraParcela As System.Windows.Forms.TextBox
    Friend WithEvents btnCarteiraParcela As System.Windows.Forms.Button
    Friend WithEvents lblCarteiraParcela As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents PanelCarteira As System.Windows.Forms.Panel
    Public WithEvents PanelFormaPagamento As System.Windows.Forms.Panel
    Public WithEvents PanelGrupoEntidade As System.Windows.Forms.Panel
    Friend WithEvents lab_Grupo As System.Windows.Forms.Label
    Friend WithEvents lbl_Grupo As System.Windows.Forms.Label
    Friend WithEvents btn_Grupo As System.Windows.Forms.Button
    Friend WithEvents txt_Grupo As System.Windows.Forms.TextBox
    Public WithEvents PanelContaCorrente As System.Windows.Forms.Panel
    Public WithEvents PanelEntidade As System.Windows.Forms.Panel
    Public WithEvents PanelNumeroNSU As System.Windows.Forms.Panel
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtNumeroNSUFinal As System.Windows.Forms.TextBox
    Friend WithEvents txtNumeroNSUInicial As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents PanelNossoNumero As System.Windows.Forms.Panel
    Public WithEvents PanelNumeroNfse As System.Windows.Forms.Panel
    Friend WithEvents txtNrNfseFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtNrNfseInicial As System.Windows.Forms.TextBox
    Friend WithEvents PanelNumeroDocumento As System.Windows.Forms.Panel
    Public WithEvents PanelValorSaldo As System.Windows.Forms.Panel
    Public WithEvents PanelDataBaixa As System.Windows.Forms.Panel
    Friend WithEvents txt_DtBaixa_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents lab_DtBaixa_De As System.Windows.Forms.Label
    Friend WithEvents lab_DtBaixa_A As System.Windows.Forms.Label
    Friend WithEvents txt_DtBaixa_Final As System.Windows.Forms.TextBox
    Public WithEvents PanelDataEmissao As System.Windows.Forms.Panel
    Public WithEvents PanelLancamento As System.Windows.Forms.Panel
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtDtLancamentoInicial As System.Windows.Forms.TextBox
    Friend WithEvents txtDtLancamentoFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents PanelVencimento As System.Windows.Forms.Panel
    Public WithEvents pnl_Valores As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlBaixado As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlSaldo_Total_Selecionado As System.Windows.Forms.Label
    Friend WithEvents lbl_VlJuros_Selecionado As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlSaldo_Selecionado As System.Windows.Forms.Label
    Friend WithEvents lbl_VlMulta_Selecionado As System.Windows.Forms.Label
    Public WithEvents pnl_Titulos As System.Windows.Forms.Panel
    Friend WithEvents tab_Titulos As System.Windows.Forms.TabControl
    Public WithEvents tab_Contas_AReceber As System.Windows.Forms.TabPage
    Public WithEvents dgv_Contas_AReceber As SummaryDataGrid.SummaryDataGrid
    Public WithEvents tab_Contas_APagar As System.Windows.Forms.TabPage
    Public WithEvents dgv_Contas_APagar As SummaryDataGrid.SummaryDataGrid
    Public WithEvents PanelPrincipal As System.Windows.Forms.SplitContainer
    Private WithEvents X_BAIXAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents _VL_ACRESCIMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents _VL_MULTA_CALCULADO_BAIXA_TITULOS As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents _VL_PARCELA_ORIGINAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents _CD_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CD_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents _CD_EMPRESA As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DS_ABREVIACAO_CARTEIRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DS_CARTEIRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DS_CARTEIRA_PARCELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents _CD_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DS_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DS_ESPECIE As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents X_GEROU_REMESSA As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CD_CONVENIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NR_NOSSO_NUMERO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DT_VENCIMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DT_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NR_ATRASO_CR As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents VL_PARCELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NR_PARCELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NR_PARCELAS As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NR_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NR_NUMERO_NFSE As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CD_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
