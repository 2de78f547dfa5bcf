Partial Class frmAcertoFinanceiroChequesRecebidos
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcertoFinanceiroChequesRecebidos))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Emissor = New System.Windows.Forms.TextBox()
        Me.txt_DtLancamento = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Documento = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_VlCheque = New System.Windows.Forms.TextBox()
        Me.txt_DtBomPara = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbl_ValorExtenso = New System.Windows.Forms.Label()
        Me.lbl_Bacen = New System.Windows.Forms.Label()
        Me.btn_Bacen = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Bacen = New System.Windows.Forms.TextBox()
        Me.lbl_Praca = New System.Windows.Forms.Label()
        Me.btn_Praca = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Praca = New System.Windows.Forms.TextBox()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Movimenta_Credito = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_NrConta_DV = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_NrConta = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_NrAgencia_DV = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_NrAgencia = New System.Windows.Forms.TextBox()
        Me.txt_NrCNPJ = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_Cheque_Vinculado_Baixa = New System.Windows.Forms.Label()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.txtContaCorrenteBaixa = New System.Windows.Forms.TextBox()
        Me.labelContaCorrenteBaixa = New System.Windows.Forms.Label()
        Me.btnContaCorrenteBaixa = New System.Windows.Forms.Button()
        Me.lblContaCorrenteBaixa = New System.Windows.Forms.Label()
        Me.txtOperacao = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnOperacao = New System.Windows.Forms.Button()
        Me.lblOperacao = New System.Windows.Forms.Label()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(133, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(282, 112)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 28
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(56, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(122, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Cliente / Fornecedor"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(193, 108)
        Me.txt_Entidade.MaxLength = 6
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(87, 21)
        Me.txt_Entidade.TabIndex = 3
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(282, 136)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 34
        Me.lbl_Filial.Text = "FILIAL"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(146, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(193, 132)
        Me.txt_Filial.MaxLength = 6
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(87, 21)
        Me.txt_Filial.TabIndex = 5
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(71, 280)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(107, 13)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "Data Lançamento"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(108, 496)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(193, 492)
        Me.txt_OBS.MaxLength = 1000
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(677, 54)
        Me.txt_OBS.TabIndex = 33
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(80, 424)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 13)
        Me.Label10.TabIndex = 81
        Me.Label10.Tag = "tag_emissor"
        Me.Label10.Text = "Emissor do Cheque"
        '
        'txt_Emissor
        '
        Me.txt_Emissor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Emissor.Location = New System.Drawing.Point(193, 420)
        Me.txt_Emissor.Name = "txt_Emissor"
        Me.txt_Emissor.Size = New System.Drawing.Size(677, 21)
        Me.txt_Emissor.TabIndex = 28
        Me.txt_Emissor.Tag = "tag_emissor"
        '
        'txt_DtLancamento
        '
        Me.txt_DtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtLancamento.Location = New System.Drawing.Point(193, 276)
        Me.txt_DtLancamento.MaxLength = 10
        Me.txt_DtLancamento.Name = "txt_DtLancamento"
        Me.txt_DtLancamento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtLancamento.TabIndex = 19
        Me.txt_DtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(82, 352)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 13)
        Me.Label13.TabIndex = 120
        Me.Label13.Text = "Número Cheque"
        '
        'txt_Documento
        '
        Me.txt_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Documento.Location = New System.Drawing.Point(193, 348)
        Me.txt_Documento.MaxLength = 10
        Me.txt_Documento.Name = "txt_Documento"
        Me.txt_Documento.Size = New System.Drawing.Size(86, 21)
        Me.txt_Documento.TabIndex = 22
        Me.txt_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(97, 328)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 124
        Me.Label12.Text = "Valor Cheque"
        '
        'txt_VlCheque
        '
        Me.txt_VlCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCheque.Location = New System.Drawing.Point(193, 324)
        Me.txt_VlCheque.Name = "txt_VlCheque"
        Me.txt_VlCheque.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCheque.TabIndex = 21
        Me.txt_VlCheque.Text = "0,00"
        Me.txt_VlCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DtBomPara
        '
        Me.txt_DtBomPara.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtBomPara.Location = New System.Drawing.Point(193, 300)
        Me.txt_DtBomPara.Name = "txt_DtBomPara"
        Me.txt_DtBomPara.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtBomPara.TabIndex = 20
        Me.txt_DtBomPara.Tag = "tag_dtbom_para"
        Me.txt_DtBomPara.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(87, 304)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(91, 13)
        Me.Label15.TabIndex = 126
        Me.Label15.Tag = "tag_dtbom_para"
        Me.Label15.Text = "Data Bom Para"
        '
        'lbl_ValorExtenso
        '
        Me.lbl_ValorExtenso.AutoSize = True
        Me.lbl_ValorExtenso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ValorExtenso.Location = New System.Drawing.Point(282, 327)
        Me.lbl_ValorExtenso.Name = "lbl_ValorExtenso"
        Me.lbl_ValorExtenso.Size = New System.Drawing.Size(114, 13)
        Me.lbl_ValorExtenso.TabIndex = 23
        Me.lbl_ValorExtenso.Text = "VALOR EM EXTENSO"
        '
        'lbl_Bacen
        '
        Me.lbl_Bacen.AutoSize = True
        Me.lbl_Bacen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Bacen.Location = New System.Drawing.Point(282, 184)
        Me.lbl_Bacen.Name = "lbl_Bacen"
        Me.lbl_Bacen.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Bacen.TabIndex = 133
        Me.lbl_Bacen.Text = "BACEN"
        '
        'btn_Bacen
        '
        Me.btn_Bacen.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Bacen.Location = New System.Drawing.Point(255, 179)
        Me.btn_Bacen.Name = "btn_Bacen"
        Me.btn_Bacen.Size = New System.Drawing.Size(25, 23)
        Me.btn_Bacen.TabIndex = 10
        Me.btn_Bacen.TabStop = False
        Me.btn_Bacen.Text = "..."
        Me.btn_Bacen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Bacen.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(137, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 132
        Me.Label6.Text = "Bacen"
        '
        'txt_Bacen
        '
        Me.txt_Bacen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Bacen.Location = New System.Drawing.Point(193, 180)
        Me.txt_Bacen.Name = "txt_Bacen"
        Me.txt_Bacen.Size = New System.Drawing.Size(62, 21)
        Me.txt_Bacen.TabIndex = 9
        Me.txt_Bacen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Praca
        '
        Me.lbl_Praca.AutoSize = True
        Me.lbl_Praca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Praca.Location = New System.Drawing.Point(282, 208)
        Me.lbl_Praca.Name = "lbl_Praca"
        Me.lbl_Praca.Size = New System.Drawing.Size(45, 13)
        Me.lbl_Praca.TabIndex = 137
        Me.lbl_Praca.Text = "PRACA"
        '
        'btn_Praca
        '
        Me.btn_Praca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Praca.Location = New System.Drawing.Point(255, 203)
        Me.btn_Praca.Name = "btn_Praca"
        Me.btn_Praca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Praca.TabIndex = 12
        Me.btn_Praca.TabStop = False
        Me.btn_Praca.Tag = "tag_Praca"
        Me.btn_Praca.Text = "..."
        Me.btn_Praca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Praca.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(144, 208)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 13)
        Me.Label16.TabIndex = 136
        Me.Label16.Tag = "tag_Praca"
        Me.Label16.Text = "Praça"
        '
        'txt_Praca
        '
        Me.txt_Praca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Praca.Location = New System.Drawing.Point(193, 204)
        Me.txt_Praca.Name = "txt_Praca"
        Me.txt_Praca.Size = New System.Drawing.Size(62, 21)
        Me.txt_Praca.TabIndex = 11
        Me.txt_Praca.Tag = "tag_Praca"
        Me.txt_Praca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(282, 232)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 141
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(255, 227)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 14
        Me.btn_Vendedor.TabStop = False
        Me.btn_Vendedor.Tag = "tag_vendedor"
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(125, 232)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(53, 13)
        Me.Label44.TabIndex = 140
        Me.Label44.Tag = "tag_vendedor"
        Me.Label44.Text = "Vendedor"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(193, 228)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(62, 21)
        Me.txt_Vendedor.TabIndex = 13
        Me.txt_Vendedor.Tag = "tag_vendedor"
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(879, 22)
        Me.stb_Usuarios.TabIndex = 1
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(193, 60)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(62, 21)
        Me.txt_Codigo.TabIndex = 2
        Me.txt_Codigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(259, 64)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 3
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(51, 472)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 13)
        Me.Label5.TabIndex = 232
        Me.Label5.Text = "Movimenta Limite Crédito"
        '
        'cmb_Movimenta_Credito
        '
        Me.cmb_Movimenta_Credito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Movimenta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Movimenta_Credito.FormattingEnabled = True
        Me.cmb_Movimenta_Credito.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Movimenta_Credito.Location = New System.Drawing.Point(193, 468)
        Me.cmb_Movimenta_Credito.Name = "cmb_Movimenta_Credito"
        Me.cmb_Movimenta_Credito.Size = New System.Drawing.Size(86, 21)
        Me.cmb_Movimenta_Credito.TabIndex = 30
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(282, 400)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(20, 13)
        Me.Label25.TabIndex = 29
        Me.Label25.Tag = "tag_nrconta_dv"
        Me.Label25.Text = "DV"
        '
        'txt_NrConta_DV
        '
        Me.txt_NrConta_DV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrConta_DV.Location = New System.Drawing.Point(305, 396)
        Me.txt_NrConta_DV.MaxLength = 1
        Me.txt_NrConta_DV.Name = "txt_NrConta_DV"
        Me.txt_NrConta_DV.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrConta_DV.TabIndex = 27
        Me.txt_NrConta_DV.Tag = "tag_nrconta_dv"
        Me.txt_NrConta_DV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(124, 400)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(54, 13)
        Me.Label24.TabIndex = 239
        Me.Label24.Tag = "tag_nrconta_dv"
        Me.Label24.Text = "Nr. Conta"
        '
        'txt_NrConta
        '
        Me.txt_NrConta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrConta.Location = New System.Drawing.Point(193, 396)
        Me.txt_NrConta.MaxLength = 10
        Me.txt_NrConta.Name = "txt_NrConta"
        Me.txt_NrConta.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrConta.TabIndex = 26
        Me.txt_NrConta.Tag = "tag_nrconta_dv"
        Me.txt_NrConta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(282, 376)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(20, 13)
        Me.Label23.TabIndex = 26
        Me.Label23.Tag = "tag_nragencia_dv"
        Me.Label23.Text = "DV"
        '
        'txt_NrAgencia_DV
        '
        Me.txt_NrAgencia_DV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAgencia_DV.Location = New System.Drawing.Point(305, 372)
        Me.txt_NrAgencia_DV.MaxLength = 1
        Me.txt_NrAgencia_DV.Name = "txt_NrAgencia_DV"
        Me.txt_NrAgencia_DV.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrAgencia_DV.TabIndex = 25
        Me.txt_NrAgencia_DV.Tag = "tag_nragencia_dv"
        Me.txt_NrAgencia_DV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(133, 376)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(45, 13)
        Me.Label22.TabIndex = 237
        Me.Label22.Tag = "tag_nragencia_dv"
        Me.Label22.Text = "Agência"
        '
        'txt_NrAgencia
        '
        Me.txt_NrAgencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAgencia.Location = New System.Drawing.Point(193, 372)
        Me.txt_NrAgencia.MaxLength = 4
        Me.txt_NrAgencia.Name = "txt_NrAgencia"
        Me.txt_NrAgencia.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAgencia.TabIndex = 24
        Me.txt_NrAgencia.Tag = "tag_nragencia_dv"
        Me.txt_NrAgencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrCNPJ
        '
        Me.txt_NrCNPJ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_NrCNPJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCNPJ.Location = New System.Drawing.Point(193, 444)
        Me.txt_NrCNPJ.MaxLength = 14
        Me.txt_NrCNPJ.Name = "txt_NrCNPJ"
        Me.txt_NrCNPJ.Size = New System.Drawing.Size(113, 21)
        Me.txt_NrCNPJ.TabIndex = 29
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(84, 447)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 13)
        Me.Label9.TabIndex = 245
        Me.Label9.Text = "CNPJ/CPF Emissor"
        '
        'lbl_Cheque_Vinculado_Baixa
        '
        Me.lbl_Cheque_Vinculado_Baixa.AutoSize = True
        Me.lbl_Cheque_Vinculado_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cheque_Vinculado_Baixa.Location = New System.Drawing.Point(282, 352)
        Me.lbl_Cheque_Vinculado_Baixa.Name = "lbl_Cheque_Vinculado_Baixa"
        Me.lbl_Cheque_Vinculado_Baixa.Size = New System.Drawing.Size(155, 13)
        Me.lbl_Cheque_Vinculado_Baixa.TabIndex = 248
        Me.lbl_Cheque_Vinculado_Baixa.Text = "CHEQUE VINCULADO BAIXA"
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(879, 25)
        Me.bar_Menu.TabIndex = 249
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'txtContaCorrenteBaixa
        '
        Me.txtContaCorrenteBaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaCorrenteBaixa.Location = New System.Drawing.Point(193, 156)
        Me.txtContaCorrenteBaixa.Name = "txtContaCorrenteBaixa"
        Me.txtContaCorrenteBaixa.Size = New System.Drawing.Size(62, 21)
        Me.txtContaCorrenteBaixa.TabIndex = 290
        Me.txtContaCorrenteBaixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelContaCorrenteBaixa
        '
        Me.labelContaCorrenteBaixa.AutoSize = True
        Me.labelContaCorrenteBaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelContaCorrenteBaixa.Location = New System.Drawing.Point(51, 160)
        Me.labelContaCorrenteBaixa.Name = "labelContaCorrenteBaixa"
        Me.labelContaCorrenteBaixa.Size = New System.Drawing.Size(127, 13)
        Me.labelContaCorrenteBaixa.TabIndex = 292
        Me.labelContaCorrenteBaixa.Text = "Conta Corrente Baixa"
        '
        'btnContaCorrenteBaixa
        '
        Me.btnContaCorrenteBaixa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaCorrenteBaixa.Location = New System.Drawing.Point(255, 155)
        Me.btnContaCorrenteBaixa.Name = "btnContaCorrenteBaixa"
        Me.btnContaCorrenteBaixa.Size = New System.Drawing.Size(25, 23)
        Me.btnContaCorrenteBaixa.TabIndex = 293
        Me.btnContaCorrenteBaixa.Text = "..."
        Me.btnContaCorrenteBaixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaCorrenteBaixa.UseVisualStyleBackColor = True
        '
        'lblContaCorrenteBaixa
        '
        Me.lblContaCorrenteBaixa.AutoSize = True
        Me.lblContaCorrenteBaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaCorrenteBaixa.Location = New System.Drawing.Point(282, 160)
        Me.lblContaCorrenteBaixa.Name = "lblContaCorrenteBaixa"
        Me.lblContaCorrenteBaixa.Size = New System.Drawing.Size(142, 13)
        Me.lblContaCorrenteBaixa.TabIndex = 294
        Me.lblContaCorrenteBaixa.Text = "CONTA CORRENTE BAIXA"
        '
        'txtOperacao
        '
        Me.txtOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOperacao.Location = New System.Drawing.Point(193, 84)
        Me.txtOperacao.Name = "txtOperacao"
        Me.txtOperacao.Size = New System.Drawing.Size(62, 21)
        Me.txtOperacao.TabIndex = 295
        Me.txtOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(117, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 297
        Me.Label4.Text = "Operação"
        '
        'btnOperacao
        '
        Me.btnOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOperacao.Location = New System.Drawing.Point(255, 83)
        Me.btnOperacao.Name = "btnOperacao"
        Me.btnOperacao.Size = New System.Drawing.Size(25, 23)
        Me.btnOperacao.TabIndex = 296
        Me.btnOperacao.TabStop = False
        Me.btnOperacao.Text = "..."
        Me.btnOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOperacao.UseVisualStyleBackColor = True
        '
        'lblOperacao
        '
        Me.lblOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperacao.Location = New System.Drawing.Point(283, 89)
        Me.lblOperacao.Name = "lblOperacao"
        Me.lblOperacao.Size = New System.Drawing.Size(160, 13)
        Me.lblOperacao.TabIndex = 298
        Me.lblOperacao.Text = "OPERAÇÃO"
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(283, 256)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 302
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(255, 251)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 300
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(125, 256)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 301
        Me.Label17.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(193, 252)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(62, 21)
        Me.txt_Carteira.TabIndex = 299
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmAcertoFinanceiroChequesRecebidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(879, 556)
        Me.Controls.Add(Me.lbl_Carteira)
        Me.Controls.Add(Me.btn_Carteira)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txt_Carteira)
        Me.Controls.Add(Me.txtOperacao)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnOperacao)
        Me.Controls.Add(Me.lblOperacao)
        Me.Controls.Add(Me.btnContaCorrenteBaixa)
        Me.Controls.Add(Me.lblContaCorrenteBaixa)
        Me.Controls.Add(Me.labelContaCorrenteBaixa)
        Me.Controls.Add(Me.txtContaCorrenteBaixa)
        Me.Controls.Add(Me.lbl_Cheque_Vinculado_Baixa)
        Me.Controls.Add(Me.txt_NrCNPJ)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txt_NrConta_DV)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txt_NrConta)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txt_NrAgencia_DV)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txt_NrAgencia)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_Movimenta_Credito)
        Me.Controls.Add(Me.txt_Codigo)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.lbl_Vendedor)
        Me.Controls.Add(Me.btn_Vendedor)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.txt_Vendedor)
        Me.Controls.Add(Me.lbl_Praca)
        Me.Controls.Add(Me.btn_Praca)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txt_Praca)
        Me.Controls.Add(Me.lbl_Bacen)
        Me.Controls.Add(Me.btn_Bacen)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_Bacen)
        Me.Controls.Add(Me.lbl_ValorExtenso)
        Me.Controls.Add(Me.txt_DtBomPara)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txt_VlCheque)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txt_Documento)
        Me.Controls.Add(Me.txt_DtLancamento)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txt_Emissor)
        Me.Controls.Add(Me.txt_OBS)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.lbl_Filial)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_Filial)
        Me.Controls.Add(Me.lbl_Entidade)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_Entidade)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAcertoFinanceiroChequesRecebidos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Cheques Recebidos"
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
