Partial Class DeclaracaoImportacaoView
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeclaracaoImportacaoView))
        Me.lblUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.edDataAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDataAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.edUsuarioAtualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuarioAtualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.edUsuarioCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmbViaTransporte = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtMoeda = New System.Windows.Forms.TextBox()
        Me.txtAdquirente = New System.Windows.Forms.TextBox()
        Me.Label442 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtValorAfrmm = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.txtUfDesembaraco = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnUfDesembaraco = New System.Windows.Forms.Button()
        Me.lblUfDesembaraco = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtNumeroDI = New System.Windows.Forms.TextBox()
        Me.lblDataCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnAdicoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblFilial = New System.Windows.Forms.Label()
        Me.btnFilial = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFilial = New System.Windows.Forms.TextBox()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.lblFornecedor = New System.Windows.Forms.Label()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDetalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnItensAdicoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImportarDI = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.edDataCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.txtDataRegistro = New System.Windows.Forms.TextBox()
        Me.txtDataDesembaraco = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtLocalDesembaraco = New System.Windows.Forms.TextBox()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnFornecedor = New System.Windows.Forms.Button()
        Me.menu = New System.Windows.Forms.ToolStrip()
        Me.btnVisualiza = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnVisualizarDI = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnBtnVisualizarNFe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnGerarNota = New System.Windows.Forms.ToolStripButton()
        Me.btnCopiar = New System.Windows.Forms.ToolStripButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFornecedor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.cmbFormaImportacao = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblMoeda = New System.Windows.Forms.Label()
        Me.lblAdquirente = New System.Windows.Forms.Label()
        Me.btnAdquirente = New System.Windows.Forms.Button()
        Me.lblTransportador = New System.Windows.Forms.Label()
        Me.btnTransportador = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTransportador = New System.Windows.Forms.TextBox()
        Me.label = New System.Windows.Forms.Label()
        Me.txtValorFrete = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtValorSeguro = New System.Windows.Forms.TextBox()
        Me.btnStatus = New System.Windows.Forms.Button()
        Me.btnMoeda = New System.Windows.Forms.Button()
        Me.txtPesoLiquido = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPesoBruto = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTaxas = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtInformacaoComplementar = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbValorSiscomex = New System.Windows.Forms.Label()
        Me.txtValorSiscomex = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios.SuspendLayout()
        Me.menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUsuario
        '
        Me.lblUsuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(111, 17)
        Me.lblUsuario.Text = "Usuário Cadastrou"
        '
        'edDataAtualizacao
        '
        Me.edDataAtualizacao.Name = "edDataAtualizacao"
        Me.edDataAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.edDataAtualizacao.Text = " Atualizado em: "
        '
        'lblDataAtualizacao
        '
        Me.lblDataAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataAtualizacao.Name = "lblDataAtualizacao"
        Me.lblDataAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lblDataAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'edUsuarioAtualizou
        '
        Me.edUsuarioAtualizou.Name = "edUsuarioAtualizou"
        Me.edUsuarioAtualizou.Size = New System.Drawing.Size(31, 17)
        Me.edUsuarioAtualizou.Text = " por "
        '
        'lblUsuarioAtualizou
        '
        Me.lblUsuarioAtualizou.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioAtualizou.Name = "lblUsuarioAtualizou"
        Me.lblUsuarioAtualizou.Size = New System.Drawing.Size(106, 17)
        Me.lblUsuarioAtualizou.Text = "Usuário Atualizou"
        '
        'edUsuarioCadastro
        '
        Me.edUsuarioCadastro.Name = "edUsuarioCadastro"
        Me.edUsuarioCadastro.Size = New System.Drawing.Size(31, 17)
        Me.edUsuarioCadastro.Text = " por "
        '
        'cmbViaTransporte
        '
        Me.cmbViaTransporte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbViaTransporte.FormattingEnabled = True
        Me.cmbViaTransporte.Items.AddRange(New Object() {"0 - Nenhum", "1 - Marítima", "2 - Fluvial", "3 - Lacustre", "4 - Aérea", "5 - Postal", "6 - Ferroviária", "7 - Rodoviária", "8 - Conduto / Rede Transmissão", "9 - Meios Próprios", "10 - Entrada / Saída ficta", "11 - Courier", "12 - Handcarry", "13 - Por Reboque"})
        Me.cmbViaTransporte.Location = New System.Drawing.Point(162, 292)
        Me.cmbViaTransporte.Name = "cmbViaTransporte"
        Me.cmbViaTransporte.Size = New System.Drawing.Size(190, 21)
        Me.cmbViaTransporte.TabIndex = 293
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 296)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(130, 13)
        Me.Label9.TabIndex = 354
        Me.Label9.Text = "Via de Transporte Int."
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(103, 419)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 13)
        Me.Label26.TabIndex = 353
        Me.Label26.Tag = ""
        Me.Label26.Text = "Moeda"
        '
        'txtMoeda
        '
        Me.txtMoeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMoeda.Location = New System.Drawing.Point(162, 415)
        Me.txtMoeda.Name = "txtMoeda"
        Me.txtMoeda.Size = New System.Drawing.Size(60, 21)
        Me.txtMoeda.TabIndex = 317
        Me.txtMoeda.Tag = "Moeda"
        Me.txtMoeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdquirente
        '
        Me.txtAdquirente.Enabled = False
        Me.txtAdquirente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdquirente.Location = New System.Drawing.Point(162, 391)
        Me.txtAdquirente.Name = "txtAdquirente"
        Me.txtAdquirente.Size = New System.Drawing.Size(60, 21)
        Me.txtAdquirente.TabIndex = 315
        Me.txtAdquirente.Tag = "Adquirente"
        Me.txtAdquirente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label442
        '
        Me.Label442.AutoSize = True
        Me.Label442.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label442.Location = New System.Drawing.Point(72, 395)
        Me.Label442.Name = "Label442"
        Me.Label442.Size = New System.Drawing.Size(70, 13)
        Me.Label442.TabIndex = 350
        Me.Label442.Text = "Adquirente"
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(162, 52)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(85, 21)
        Me.txtCodigo.TabIndex = 291
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(61, 320)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(81, 13)
        Me.Label44.TabIndex = 342
        Me.Label44.Tag = ""
        Me.Label44.Text = "Valor AFRMM"
        '
        'txtValorAfrmm
        '
        Me.txtValorAfrmm.Enabled = False
        Me.txtValorAfrmm.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorAfrmm.Location = New System.Drawing.Point(162, 316)
        Me.txtValorAfrmm.Name = "txtValorAfrmm"
        Me.txtValorAfrmm.Size = New System.Drawing.Size(85, 21)
        Me.txtValorAfrmm.TabIndex = 311
        Me.txtValorAfrmm.Tag = "Valor AFRMM"
        Me.txtValorAfrmm.Text = "0,00"
        Me.txtValorAfrmm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(249, 152)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(51, 13)
        Me.lblStatus.TabIndex = 300
        Me.lblStatus.Text = "STATUS"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(98, 152)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 13)
        Me.Label24.TabIndex = 341
        Me.Label24.Text = "Status"
        '
        'txtStatus
        '
        Me.txtStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatus.Location = New System.Drawing.Point(162, 148)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(60, 21)
        Me.txtStatus.TabIndex = 299
        Me.txtStatus.Tag = "Status"
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtUfDesembaraco
        '
        Me.txtUfDesembaraco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUfDesembaraco.Location = New System.Drawing.Point(162, 244)
        Me.txtUfDesembaraco.Name = "txtUfDesembaraco"
        Me.txtUfDesembaraco.Size = New System.Drawing.Size(60, 21)
        Me.txtUfDesembaraco.TabIndex = 305
        Me.txtUfDesembaraco.Tag = "UF Desembaraço"
        Me.txtUfDesembaraco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(40, 248)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 13)
        Me.Label4.TabIndex = 340
        Me.Label4.Tag = ""
        Me.Label4.Text = "UF Desembaraço"
        '
        'btnUfDesembaraco
        '
        Me.btnUfDesembaraco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUfDesembaraco.Location = New System.Drawing.Point(222, 243)
        Me.btnUfDesembaraco.Name = "btnUfDesembaraco"
        Me.btnUfDesembaraco.Size = New System.Drawing.Size(25, 23)
        Me.btnUfDesembaraco.TabIndex = 306
        Me.btnUfDesembaraco.TabStop = False
        Me.btnUfDesembaraco.Tag = ""
        Me.btnUfDesembaraco.Text = "..."
        Me.btnUfDesembaraco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUfDesembaraco.UseVisualStyleBackColor = True
        '
        'lblUfDesembaraco
        '
        Me.lblUfDesembaraco.AutoSize = True
        Me.lblUfDesembaraco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUfDesembaraco.Location = New System.Drawing.Point(249, 248)
        Me.lblUfDesembaraco.Name = "lblUfDesembaraco"
        Me.lblUfDesembaraco.Size = New System.Drawing.Size(107, 13)
        Me.lblUfDesembaraco.TabIndex = 339
        Me.lblUfDesembaraco.Text = "UF DESEMBARAÇO"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(58, 176)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(84, 13)
        Me.Label37.TabIndex = 337
        Me.Label37.Tag = ""
        Me.Label37.Text = "Número da DI"
        '
        'txtNumeroDI
        '
        Me.txtNumeroDI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroDI.Location = New System.Drawing.Point(162, 172)
        Me.txtNumeroDI.Name = "txtNumeroDI"
        Me.txtNumeroDI.Size = New System.Drawing.Size(85, 21)
        Me.txtNumeroDI.TabIndex = 301
        Me.txtNumeroDI.Tag = "Número da DI"
        Me.txtNumeroDI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDataCadastro
        '
        Me.lblDataCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblDataCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lblDataCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataCadastro.Name = "lblDataCadastro"
        Me.lblDataCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lblDataCadastro.Text = "99/99/9999 00:00:00"
        Me.lblDataCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAdicoes
        '
        Me.btnAdicoes.Name = "btnAdicoes"
        Me.btnAdicoes.Size = New System.Drawing.Size(188, 22)
        Me.btnAdicoes.Text = "Adições"
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 224)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 13)
        Me.Label2.TabIndex = 331
        Me.Label2.Tag = ""
        Me.Label2.Text = "Local Desembaraço"
        '
        'lblFilial
        '
        Me.lblFilial.AutoSize = True
        Me.lblFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilial.Location = New System.Drawing.Point(249, 128)
        Me.lblFilial.Name = "lblFilial"
        Me.lblFilial.Size = New System.Drawing.Size(43, 13)
        Me.lblFilial.TabIndex = 329
        Me.lblFilial.Text = "FILIAL"
        '
        'btnFilial
        '
        Me.btnFilial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFilial.Location = New System.Drawing.Point(222, 123)
        Me.btnFilial.Name = "btnFilial"
        Me.btnFilial.Size = New System.Drawing.Size(25, 23)
        Me.btnFilial.TabIndex = 298
        Me.btnFilial.TabStop = False
        Me.btnFilial.Text = "..."
        Me.btnFilial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFilial.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(110, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 327
        Me.Label3.Text = "Filial"
        '
        'txtFilial
        '
        Me.txtFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilial.Location = New System.Drawing.Point(162, 124)
        Me.txtFilial.Name = "txtFilial"
        Me.txtFilial.Size = New System.Drawing.Size(60, 21)
        Me.txtFilial.TabIndex = 297
        Me.txtFilial.Tag = "Filial"
        Me.txtFilial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnCancelar
        '
        Me.btnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(23, 22)
        Me.btnCancelar.Tag = "Cd_Cancelar"
        '
        'lblFornecedor
        '
        Me.lblFornecedor.AutoSize = True
        Me.lblFornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFornecedor.Location = New System.Drawing.Point(249, 80)
        Me.lblFornecedor.Name = "lblFornecedor"
        Me.lblFornecedor.Size = New System.Drawing.Size(79, 13)
        Me.lblFornecedor.TabIndex = 321
        Me.lblFornecedor.Text = "FORNECEDOR"
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        Me.btnInformacao.Tag = "Cd_InfoTab"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btnDetalhamento
        '
        Me.btnDetalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDetalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAdicoes, Me.btnItensAdicoes, Me.ToolStripSeparator1, Me.btnImportarDI})
        Me.btnDetalhamento.Image = CType(resources.GetObject("btnDetalhamento.Image"), System.Drawing.Image)
        Me.btnDetalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDetalhamento.Name = "btnDetalhamento"
        Me.btnDetalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btnDetalhamento.ToolTipText = "Detalhamento"
        '
        'btnItensAdicoes
        '
        Me.btnItensAdicoes.Name = "btnItensAdicoes"
        Me.btnItensAdicoes.Size = New System.Drawing.Size(188, 22)
        Me.btnItensAdicoes.Text = "Produtos das Adições"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(185, 6)
        '
        'btnImportarDI
        '
        Me.btnImportarDI.Name = "btnImportarDI"
        Me.btnImportarDI.Size = New System.Drawing.Size(188, 22)
        Me.btnImportarDI.Text = "Importar DI - Duimp"
        '
        'btnSalvar
        '
        Me.btnSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSalvar.Image = CType(resources.GetObject("btnSalvar.Image"), System.Drawing.Image)
        Me.btnSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(23, 22)
        Me.btnSalvar.Tag = "Cd_Salvar"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.edDataCadastro, Me.lblDataCadastro, Me.edUsuarioCadastro, Me.lblUsuario, Me.edDataAtualizacao, Me.lblDataAtualizacao, Me.edUsuarioAtualizou, Me.lblUsuarioAtualizou})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1080, 22)
        Me.stb_Usuarios.TabIndex = 290
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'edDataCadastro
        '
        Me.edDataCadastro.Name = "edDataCadastro"
        Me.edDataCadastro.Size = New System.Drawing.Size(93, 17)
        Me.edDataCadastro.Text = "Cadastrado em: "
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'txtDataRegistro
        '
        Me.txtDataRegistro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataRegistro.Location = New System.Drawing.Point(162, 196)
        Me.txtDataRegistro.Name = "txtDataRegistro"
        Me.txtDataRegistro.Size = New System.Drawing.Size(85, 21)
        Me.txtDataRegistro.TabIndex = 323
        Me.txtDataRegistro.Tag = "Registro"
        Me.txtDataRegistro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDataDesembaraco
        '
        Me.txtDataDesembaraco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataDesembaraco.Location = New System.Drawing.Point(162, 268)
        Me.txtDataDesembaraco.Name = "txtDataDesembaraco"
        Me.txtDataDesembaraco.Size = New System.Drawing.Size(85, 21)
        Me.txtDataDesembaraco.TabIndex = 324
        Me.txtDataDesembaraco.Tag = "Desembaraço"
        Me.txtDataDesembaraco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(27, 272)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(115, 13)
        Me.Label11.TabIndex = 333
        Me.Label11.Text = "Data Desembaraço"
        '
        'txtLocalDesembaraco
        '
        Me.txtLocalDesembaraco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalDesembaraco.Location = New System.Drawing.Point(162, 220)
        Me.txtLocalDesembaraco.MaxLength = 50
        Me.txtLocalDesembaraco.Name = "txtLocalDesembaraco"
        Me.txtLocalDesembaraco.Size = New System.Drawing.Size(594, 21)
        Me.txtLocalDesembaraco.TabIndex = 326
        Me.txtLocalDesembaraco.Tag = "Local Desembaraço"
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        Me.btnNovo.Tag = "Cd_Novo"
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
        Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(23, 22)
        Me.btnEditar.Tag = "Cd_Editar"
        '
        'btnExcluir
        '
        Me.btnExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExcluir.Image = CType(resources.GetObject("btnExcluir.Image"), System.Drawing.Image)
        Me.btnExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(23, 22)
        Me.btnExcluir.Tag = "Cd_Excluir"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btnPesquisar
        '
        Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btnPesquisar.Tag = "Cd_Pesquisar"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(57, 200)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 13)
        Me.Label12.TabIndex = 332
        Me.Label12.Text = "Data Registro"
        '
        'btnImprimir
        '
        Me.btnImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimir.Image = CType(resources.GetObject("btnImprimir.Image"), System.Drawing.Image)
        Me.btnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btnImprimir.Tag = "Cd_Imprimir"
        '
        'btnFornecedor
        '
        Me.btnFornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFornecedor.Location = New System.Drawing.Point(222, 75)
        Me.btnFornecedor.Name = "btnFornecedor"
        Me.btnFornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btnFornecedor.TabIndex = 296
        Me.btnFornecedor.TabStop = False
        Me.btnFornecedor.Text = "..."
        Me.btnFornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFornecedor.UseVisualStyleBackColor = True
        '
        'menu
        '
        Me.menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnPesquisar, Me.btnImprimir, Me.separador2, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnVisualiza, Me.btnInformacao, Me.separador4, Me.btnDetalhamento, Me.ToolStripSeparator2, Me.btnGerarNota, Me.btnCopiar})
        Me.menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.menu.Location = New System.Drawing.Point(0, 0)
        Me.menu.Name = "menu"
        Me.menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.menu.Size = New System.Drawing.Size(1080, 25)
        Me.menu.TabIndex = 289
        '
        'btnVisualiza
        '
        Me.btnVisualiza.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnVisualiza.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnVisualizarDI, Me.OnBtnVisualizarNFe})
        Me.btnVisualiza.Image = CType(resources.GetObject("btnVisualiza.Image"), System.Drawing.Image)
        Me.btnVisualiza.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnVisualiza.Name = "btnVisualiza"
        Me.btnVisualiza.Size = New System.Drawing.Size(29, 22)
        Me.btnVisualiza.ToolTipText = "Pré Visualização de Documentos"
        '
        'btnVisualizarDI
        '
        Me.btnVisualizarDI.Name = "btnVisualizarDI"
        Me.btnVisualizarDI.Size = New System.Drawing.Size(174, 22)
        Me.btnVisualizarDI.Text = "Pré-Visualizar DI"
        '
        'OnBtnVisualizarNFe
        '
        Me.OnBtnVisualizarNFe.Name = "OnBtnVisualizarNFe"
        Me.OnBtnVisualizarNFe.Size = New System.Drawing.Size(174, 22)
        Me.OnBtnVisualizarNFe.Text = "Pré-Visualizar NF-e"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnGerarNota
        '
        Me.btnGerarNota.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGerarNota.Image = CType(resources.GetObject("btnGerarNota.Image"), System.Drawing.Image)
        Me.btnGerarNota.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGerarNota.Name = "btnGerarNota"
        Me.btnGerarNota.Size = New System.Drawing.Size(23, 22)
        Me.btnGerarNota.Text = "Gerar Nota Fiscal"
        '
        'btnCopiar
        '
        Me.btnCopiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCopiar.Image = CType(resources.GetObject("btnCopiar.Image"), System.Drawing.Image)
        Me.btnCopiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopiar.Name = "btnCopiar"
        Me.btnCopiar.Size = New System.Drawing.Size(23, 22)
        Me.btnCopiar.Text = "Copiar"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(71, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 318
        Me.Label7.Text = "Fornecedor"
        '
        'txtFornecedor
        '
        Me.txtFornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFornecedor.Location = New System.Drawing.Point(162, 76)
        Me.txtFornecedor.Name = "txtFornecedor"
        Me.txtFornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txtFornecedor.TabIndex = 295
        Me.txtFornecedor.Tag = "Fornecedor"
        Me.txtFornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(97, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 294
        Me.Label1.Text = "Código"
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(249, 55)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(42, 13)
        Me.lblCodigo.TabIndex = 292
        Me.lblCodigo.Text = "00000"
        Me.lblCodigo.Visible = False
        '
        'cmbFormaImportacao
        '
        Me.cmbFormaImportacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormaImportacao.FormattingEnabled = True
        Me.cmbFormaImportacao.Items.AddRange(New Object() {"0 - Nenhum", "1 - Importação por conta própria", "2 - Importação por conta e ordem", "3 - Importação por encomenda"})
        Me.cmbFormaImportacao.Location = New System.Drawing.Point(162, 367)
        Me.cmbFormaImportacao.Name = "cmbFormaImportacao"
        Me.cmbFormaImportacao.Size = New System.Drawing.Size(190, 21)
        Me.cmbFormaImportacao.TabIndex = 366
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 371)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 13)
        Me.Label6.TabIndex = 367
        Me.Label6.Text = "Forma de Importação"
        '
        'lblMoeda
        '
        Me.lblMoeda.AutoSize = True
        Me.lblMoeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMoeda.Location = New System.Drawing.Point(249, 419)
        Me.lblMoeda.Name = "lblMoeda"
        Me.lblMoeda.Size = New System.Drawing.Size(43, 13)
        Me.lblMoeda.TabIndex = 368
        Me.lblMoeda.Text = "MOEDA"
        '
        'lblAdquirente
        '
        Me.lblAdquirente.AutoSize = True
        Me.lblAdquirente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdquirente.Location = New System.Drawing.Point(249, 395)
        Me.lblAdquirente.Name = "lblAdquirente"
        Me.lblAdquirente.Size = New System.Drawing.Size(78, 13)
        Me.lblAdquirente.TabIndex = 370
        Me.lblAdquirente.Text = "ADQUIRENTE"
        '
        'btnAdquirente
        '
        Me.btnAdquirente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdquirente.Location = New System.Drawing.Point(222, 390)
        Me.btnAdquirente.Name = "btnAdquirente"
        Me.btnAdquirente.Size = New System.Drawing.Size(25, 23)
        Me.btnAdquirente.TabIndex = 369
        Me.btnAdquirente.TabStop = False
        Me.btnAdquirente.Text = "..."
        Me.btnAdquirente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAdquirente.UseVisualStyleBackColor = True
        '
        'lblTransportador
        '
        Me.lblTransportador.AutoSize = True
        Me.lblTransportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransportador.Location = New System.Drawing.Point(249, 104)
        Me.lblTransportador.Name = "lblTransportador"
        Me.lblTransportador.Size = New System.Drawing.Size(96, 13)
        Me.lblTransportador.TabIndex = 374
        Me.lblTransportador.Text = "TRANSPORTADOR"
        '
        'btnTransportador
        '
        Me.btnTransportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTransportador.Location = New System.Drawing.Point(222, 99)
        Me.btnTransportador.Name = "btnTransportador"
        Me.btnTransportador.Size = New System.Drawing.Size(25, 23)
        Me.btnTransportador.TabIndex = 372
        Me.btnTransportador.TabStop = False
        Me.btnTransportador.Text = "..."
        Me.btnTransportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTransportador.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(66, 104)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 13)
        Me.Label8.TabIndex = 373
        Me.Label8.Text = "Transportador"
        '
        'txtTransportador
        '
        Me.txtTransportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTransportador.Location = New System.Drawing.Point(162, 100)
        Me.txtTransportador.Name = "txtTransportador"
        Me.txtTransportador.Size = New System.Drawing.Size(60, 21)
        Me.txtTransportador.TabIndex = 371
        Me.txtTransportador.Tag = "Transportador"
        Me.txtTransportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label
        '
        Me.label.AutoSize = True
        Me.label.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label.Location = New System.Drawing.Point(82, 443)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(60, 13)
        Me.label.TabIndex = 376
        Me.label.Tag = ""
        Me.label.Text = "Valor Frete"
        '
        'txtValorFrete
        '
        Me.txtValorFrete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorFrete.Location = New System.Drawing.Point(162, 439)
        Me.txtValorFrete.Name = "txtValorFrete"
        Me.txtValorFrete.Size = New System.Drawing.Size(85, 21)
        Me.txtValorFrete.TabIndex = 375
        Me.txtValorFrete.Tag = "Moeda"
        Me.txtValorFrete.Text = "0,00"
        Me.txtValorFrete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(74, 467)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 378
        Me.Label10.Tag = ""
        Me.Label10.Text = "Valor Seguro"
        '
        'txtValorSeguro
        '
        Me.txtValorSeguro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorSeguro.Location = New System.Drawing.Point(162, 463)
        Me.txtValorSeguro.Name = "txtValorSeguro"
        Me.txtValorSeguro.Size = New System.Drawing.Size(85, 21)
        Me.txtValorSeguro.TabIndex = 377
        Me.txtValorSeguro.Tag = "Moeda"
        Me.txtValorSeguro.Text = "0,00"
        Me.txtValorSeguro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnStatus
        '
        Me.btnStatus.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStatus.Location = New System.Drawing.Point(222, 147)
        Me.btnStatus.Name = "btnStatus"
        Me.btnStatus.Size = New System.Drawing.Size(25, 23)
        Me.btnStatus.TabIndex = 379
        Me.btnStatus.TabStop = False
        Me.btnStatus.Text = "..."
        Me.btnStatus.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnStatus.UseVisualStyleBackColor = True
        '
        'btnMoeda
        '
        Me.btnMoeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoeda.Location = New System.Drawing.Point(222, 414)
        Me.btnMoeda.Name = "btnMoeda"
        Me.btnMoeda.Size = New System.Drawing.Size(25, 23)
        Me.btnMoeda.TabIndex = 380
        Me.btnMoeda.TabStop = False
        Me.btnMoeda.Text = "..."
        Me.btnMoeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMoeda.UseVisualStyleBackColor = True
        '
        'txtPesoLiquido
        '
        Me.txtPesoLiquido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPesoLiquido.Location = New System.Drawing.Point(162, 487)
        Me.txtPesoLiquido.Name = "txtPesoLiquido"
        Me.txtPesoLiquido.Size = New System.Drawing.Size(85, 21)
        Me.txtPesoLiquido.TabIndex = 415
        Me.txtPesoLiquido.Tag = ""
        Me.txtPesoLiquido.Text = "0,00"
        Me.txtPesoLiquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(76, 491)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 416
        Me.Label5.Text = "Peso Líquido"
        '
        'txtPesoBruto
        '
        Me.txtPesoBruto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPesoBruto.Location = New System.Drawing.Point(162, 511)
        Me.txtPesoBruto.Name = "txtPesoBruto"
        Me.txtPesoBruto.Size = New System.Drawing.Size(85, 21)
        Me.txtPesoBruto.TabIndex = 417
        Me.txtPesoBruto.Tag = ""
        Me.txtPesoBruto.Text = "0,00"
        Me.txtPesoBruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(83, 515)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 13)
        Me.Label13.TabIndex = 418
        Me.Label13.Text = "Peso Bruto"
        '
        'txtTaxas
        '
        Me.txtTaxas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTaxas.Location = New System.Drawing.Point(162, 535)
        Me.txtTaxas.Name = "txtTaxas"
        Me.txtTaxas.Size = New System.Drawing.Size(85, 21)
        Me.txtTaxas.TabIndex = 419
        Me.txtTaxas.Tag = ""
        Me.txtTaxas.Text = "0,00"
        Me.txtTaxas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(106, 539)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(36, 13)
        Me.Label14.TabIndex = 420
        Me.Label14.Text = "Taxas"
        '
        'txtInformacaoComplementar
        '
        Me.txtInformacaoComplementar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtInformacaoComplementar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformacaoComplementar.Location = New System.Drawing.Point(162, 559)
        Me.txtInformacaoComplementar.MaxLength = 10000
        Me.txtInformacaoComplementar.MinimumSize = New System.Drawing.Size(594, 183)
        Me.txtInformacaoComplementar.Multiline = True
        Me.txtInformacaoComplementar.Name = "txtInformacaoComplementar"
        Me.txtInformacaoComplementar.Size = New System.Drawing.Size(594, 183)
        Me.txtInformacaoComplementar.TabIndex = 421
        Me.txtInformacaoComplementar.Tag = ""
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(8, 563)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(134, 13)
        Me.Label15.TabIndex = 422
        Me.Label15.Text = "Informação Complementar"
        '
        'lbValorSiscomex
        '
        Me.lbValorSiscomex.AutoSize = True
        Me.lbValorSiscomex.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorSiscomex.Location = New System.Drawing.Point(57, 344)
        Me.lbValorSiscomex.Name = "lbValorSiscomex"
        Me.lbValorSiscomex.Size = New System.Drawing.Size(85, 13)
        Me.lbValorSiscomex.TabIndex = 424
        Me.lbValorSiscomex.Tag = ""
        Me.lbValorSiscomex.Text = "Valor SISCOMEX"
        '
        'txtValorSiscomex
        '
        Me.txtValorSiscomex.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorSiscomex.Location = New System.Drawing.Point(162, 341)
        Me.txtValorSiscomex.Name = "txtValorSiscomex"
        Me.txtValorSiscomex.Size = New System.Drawing.Size(85, 21)
        Me.txtValorSiscomex.TabIndex = 423
        Me.txtValorSiscomex.Tag = "Moeda"
        Me.txtValorSiscomex.Text = "0,00"
        Me.txtValorSiscomex.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DeclaracaoImportacaoView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1080, 752)
        Me.Controls.Add(Me.lbValorSiscomex)
        Me.Controls.Add(Me.txtValorSiscomex)
        Me.Controls.Add(Me.txtInformacaoComplementar)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtTaxas)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtPesoBruto)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtPesoLiquido)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnMoeda)
        Me.Controls.Add(Me.btnStatus)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtValorSeguro)
        Me.Controls.Add(Me.label)
        Me.Controls.Add(Me.txtValorFrete)
        Me.Controls.Add(Me.lblTransportador)
        Me.Controls.Add(Me.btnTransportador)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtTransportador)
        Me.Controls.Add(Me.lblAdquirente)
        Me.Controls.Add(Me.btnAdquirente)
        Me.Controls.Add(Me.lblMoeda)
        Me.Controls.Add(Me.cmbFormaImportacao)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbViaTransporte)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.txtMoeda)
        Me.Controls.Add(Me.txtAdquirente)
        Me.Controls.Add(Me.Label442)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.txtValorAfrmm)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.txtUfDesembaraco)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnUfDesembaraco)
        Me.Controls.Add(Me.lblUfDesembaraco)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.txtNumeroDI)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblFilial)
        Me.Controls.Add(Me.btnFilial)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtFilial)
        Me.Controls.Add(Me.lblFornecedor)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.txtDataRegistro)
        Me.Controls.Add(Me.txtDataDesembaraco)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtLocalDesembaraco)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.btnFornecedor)
        Me.Controls.Add(Me.menu)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtFornecedor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblCodigo)
        Me.Name = "DeclaracaoImportacaoView"
        Me.Text = "Declaração de Importação - DI"
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.menu.ResumeLayout(False)
        Me.menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
