Partial Class frmAcertoFinanceiroTitulosTerceiros
	Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcertoFinanceiroTitulosTerceiros))
		Me.Label1 = New System.Windows.Forms.Label()
		Me.lbl_Cliente = New System.Windows.Forms.Label()
		Me.btn_Cliente = New System.Windows.Forms.Button()
		Me.txt_Cliente = New System.Windows.Forms.TextBox()
		Me.lbl_Filial = New System.Windows.Forms.Label()
		Me.btn_Filial = New System.Windows.Forms.Button()
		Me.txt_Filial = New System.Windows.Forms.TextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.txt_Documento = New System.Windows.Forms.TextBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.txt_Especie = New System.Windows.Forms.TextBox()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.lbl_Carteira = New System.Windows.Forms.Label()
		Me.btn_Carteira = New System.Windows.Forms.Button()
		Me.txt_Carteira = New System.Windows.Forms.TextBox()
		Me.lbl_FrPagto = New System.Windows.Forms.Label()
		Me.btn_FrPagto = New System.Windows.Forms.Button()
		Me.txt_FrPagto = New System.Windows.Forms.TextBox()
		Me.Label36 = New System.Windows.Forms.Label()
		Me.txt_VlTitulo = New System.Windows.Forms.TextBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.txt_Referente = New System.Windows.Forms.TextBox()
		Me.lbl_Conta_Debito = New System.Windows.Forms.Label()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.txt_Conta_Debito = New System.Windows.Forms.TextBox()
		Me.lbl_Conta_Credito = New System.Windows.Forms.Label()
		Me.Label30 = New System.Windows.Forms.Label()
		Me.txt_Conta_Credito = New System.Windows.Forms.TextBox()
		Me.txt_DtLancamento = New System.Windows.Forms.TextBox()
		Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
		Me.lbl_Vendedor = New System.Windows.Forms.Label()
		Me.btn_Vendedor = New System.Windows.Forms.Button()
		Me.txt_Vendedor = New System.Windows.Forms.TextBox()
		Me.lbl_Historico = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.txt_Historico = New System.Windows.Forms.TextBox()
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
		Me.lbl_Moeda = New System.Windows.Forms.Label()
		Me.btn_Moeda = New System.Windows.Forms.Button()
		Me.Label39 = New System.Windows.Forms.Label()
		Me.txt_Moeda = New System.Windows.Forms.TextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.txt_VlCotacao = New System.Windows.Forms.TextBox()
		Me.lab_VlTitulo_Moeda = New System.Windows.Forms.Label()
		Me.txt_VlTitulo_Moeda = New System.Windows.Forms.TextBox()
		Me.pnl_Principal = New System.Windows.Forms.Panel()
		Me.Panel22 = New System.Windows.Forms.Panel()
		Me.txt_OBS = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.pnl_TabelaContabil = New System.Windows.Forms.Panel()
		Me.txt_TabelaContabil = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.lbl_TabelaContabil = New System.Windows.Forms.Label()
		Me.Panel20 = New System.Windows.Forms.Panel()
		Me.Panel19 = New System.Windows.Forms.Panel()
		Me.Panel18 = New System.Windows.Forms.Panel()
		Me.pnl_Cta_Gerencial = New System.Windows.Forms.Panel()
		Me.txt_Cta_Gerencial = New System.Windows.Forms.TextBox()
		Me.lab_Cta_Gerencial = New System.Windows.Forms.Label()
		Me.btn_Cta_Gerencial = New System.Windows.Forms.Button()
		Me.lbl_Cta_Gerencial = New System.Windows.Forms.Label()
		Me.Panel16 = New System.Windows.Forms.Panel()
		Me.Panel15 = New System.Windows.Forms.Panel()
		Me.Panel14 = New System.Windows.Forms.Panel()
		Me.Panel13 = New System.Windows.Forms.Panel()
		Me.Panel12 = New System.Windows.Forms.Panel()
		Me.Panel11 = New System.Windows.Forms.Panel()
		Me.txt_Avalista = New System.Windows.Forms.TextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.btn_Avalista = New System.Windows.Forms.Button()
		Me.lbl_Avalista = New System.Windows.Forms.Label()
		Me.Panel10 = New System.Windows.Forms.Panel()
		Me.labelVendedor = New System.Windows.Forms.Label()
		Me.Panel8 = New System.Windows.Forms.Panel()
		Me.labelFormaPagamento = New System.Windows.Forms.Label()
		Me.Panel7 = New System.Windows.Forms.Panel()
		Me.labelCarteira = New System.Windows.Forms.Label()
		Me.pnlContaCorrenteBaixa = New System.Windows.Forms.Panel()
		Me.txtContaCorrenteBaixa = New System.Windows.Forms.TextBox()
		Me.labelContaCorrenteBaixa = New System.Windows.Forms.Label()
		Me.lblContaCorrenteBaixa = New System.Windows.Forms.Label()
		Me.Panel6 = New System.Windows.Forms.Panel()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.txt_DtCompetencia = New System.Windows.Forms.TextBox()
		Me.Panel5 = New System.Windows.Forms.Panel()
		Me.Panel4 = New System.Windows.Forms.Panel()
		Me.Panel3 = New System.Windows.Forms.Panel()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.labelFilial = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.labelCliente = New System.Windows.Forms.Label()
		Me.pnlOperacao = New System.Windows.Forms.Panel()
		Me.txtOperacao = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.btnOperacao = New System.Windows.Forms.Button()
		Me.lblOperacao = New System.Windows.Forms.Label()
		Me.lay_Produto = New System.Windows.Forms.Panel()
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
		Me.btnDetalhamento = New System.Windows.Forms.ToolStripDropDownButton()
		Me.btnDetalhamentoParcelas = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.btnConfiguracaoCampos = New System.Windows.Forms.ToolStripButton()
		Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
		Me.stb_Usuarios.SuspendLayout()
		Me.pnl_Principal.SuspendLayout()
		Me.Panel22.SuspendLayout()
		Me.pnl_TabelaContabil.SuspendLayout()
		Me.Panel20.SuspendLayout()
		Me.Panel19.SuspendLayout()
		Me.Panel18.SuspendLayout()
		Me.pnl_Cta_Gerencial.SuspendLayout()
		Me.Panel16.SuspendLayout()
		Me.Panel15.SuspendLayout()
		Me.Panel14.SuspendLayout()
		Me.Panel13.SuspendLayout()
		Me.Panel12.SuspendLayout()
		Me.Panel11.SuspendLayout()
		Me.Panel10.SuspendLayout()
		Me.Panel8.SuspendLayout()
		Me.Panel7.SuspendLayout()
		Me.pnlContaCorrenteBaixa.SuspendLayout()
		Me.Panel6.SuspendLayout()
		Me.Panel5.SuspendLayout()
		Me.Panel4.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.pnlOperacao.SuspendLayout()
		Me.lay_Produto.SuspendLayout()
		Me.bar_Menu.SuspendLayout()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(88, 20)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(45, 13)
		Me.Label1.TabIndex = 4
		Me.Label1.Text = "Código"
		'
		'lbl_Cliente
		'
		Me.lbl_Cliente.AutoSize = True
		Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Cliente.Location = New System.Drawing.Point(234, 7)
		Me.lbl_Cliente.Name = "lbl_Cliente"
		Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
		Me.lbl_Cliente.TabIndex = 28
		Me.lbl_Cliente.Text = "CLIENTE"
		'
		'btn_Cliente
		'
		Me.btn_Cliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Cliente.Location = New System.Drawing.Point(207, 2)
		Me.btn_Cliente.Name = "btn_Cliente"
		Me.btn_Cliente.Size = New System.Drawing.Size(25, 23)
		Me.btn_Cliente.TabIndex = 4
		Me.btn_Cliente.TabStop = False
		Me.btn_Cliente.Text = "..."
		Me.btn_Cliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Cliente.UseVisualStyleBackColor = True
		'
		'txt_Cliente
		'
		Me.txt_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Cliente.Location = New System.Drawing.Point(147, 3)
		Me.txt_Cliente.Name = "txt_Cliente"
		Me.txt_Cliente.Size = New System.Drawing.Size(60, 21)
		Me.txt_Cliente.TabIndex = 3
		Me.txt_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lbl_Filial
		'
		Me.lbl_Filial.AutoSize = True
		Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Filial.Location = New System.Drawing.Point(234, 7)
		Me.lbl_Filial.Name = "lbl_Filial"
		Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
		Me.lbl_Filial.TabIndex = 34
		Me.lbl_Filial.Text = "FILIAL"
		'
		'btn_Filial
		'
		Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Filial.Location = New System.Drawing.Point(207, 2)
		Me.btn_Filial.Name = "btn_Filial"
		Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
		Me.btn_Filial.TabIndex = 6
		Me.btn_Filial.TabStop = False
		Me.btn_Filial.Text = "..."
		Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Filial.UseVisualStyleBackColor = True
		'
		'txt_Filial
		'
		Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Filial.Location = New System.Drawing.Point(147, 3)
		Me.txt_Filial.Name = "txt_Filial"
		Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
		Me.txt_Filial.TabIndex = 5
		Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.Location = New System.Drawing.Point(27, 7)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(106, 13)
		Me.Label6.TabIndex = 36
		Me.Label6.Text = "Documento Fiscal"
		'
		'txt_Documento
		'
		Me.txt_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Documento.Location = New System.Drawing.Point(147, 3)
		Me.txt_Documento.MaxLength = 9
		Me.txt_Documento.Name = "txt_Documento"
		Me.txt_Documento.Size = New System.Drawing.Size(60, 21)
		Me.txt_Documento.TabIndex = 8
		Me.txt_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.Location = New System.Drawing.Point(84, 7)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(49, 13)
		Me.Label11.TabIndex = 38
		Me.Label11.Text = "Espécie"
		'
		'txt_Especie
		'
		Me.txt_Especie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Especie.Location = New System.Drawing.Point(147, 3)
		Me.txt_Especie.MaxLength = 10
		Me.txt_Especie.Name = "txt_Especie"
		Me.txt_Especie.Size = New System.Drawing.Size(60, 21)
		Me.txt_Especie.TabIndex = 7
		Me.txt_Especie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label14
		'
		Me.Label14.AutoSize = True
		Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.Location = New System.Drawing.Point(26, 7)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(107, 13)
		Me.Label14.TabIndex = 44
		Me.Label14.Text = "Data Lançamento"
		'
		'Label15
		'
		Me.Label15.AutoSize = True
		Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.Location = New System.Drawing.Point(50, 7)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(83, 13)
		Me.Label15.TabIndex = 46
		Me.Label15.Text = "Data Emissão"
		'
		'lbl_Carteira
		'
		Me.lbl_Carteira.AutoSize = True
		Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Carteira.Location = New System.Drawing.Point(234, 7)
		Me.lbl_Carteira.Name = "lbl_Carteira"
		Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
		Me.lbl_Carteira.TabIndex = 50
		Me.lbl_Carteira.Text = "CARTEIRA"
		'
		'btn_Carteira
		'
		Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Carteira.Location = New System.Drawing.Point(207, 2)
		Me.btn_Carteira.Name = "btn_Carteira"
		Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
		Me.btn_Carteira.TabIndex = 13
		Me.btn_Carteira.TabStop = False
		Me.btn_Carteira.Text = "..."
		Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Carteira.UseVisualStyleBackColor = True
		'
		'txt_Carteira
		'
		Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Carteira.Location = New System.Drawing.Point(147, 3)
		Me.txt_Carteira.Name = "txt_Carteira"
		Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
		Me.txt_Carteira.TabIndex = 12
		Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lbl_FrPagto
		'
		Me.lbl_FrPagto.AutoSize = True
		Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_FrPagto.Location = New System.Drawing.Point(234, 7)
		Me.lbl_FrPagto.Name = "lbl_FrPagto"
		Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
		Me.lbl_FrPagto.TabIndex = 54
		Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
		'
		'btn_FrPagto
		'
		Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_FrPagto.Location = New System.Drawing.Point(207, 2)
		Me.btn_FrPagto.Name = "btn_FrPagto"
		Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
		Me.btn_FrPagto.TabIndex = 15
		Me.btn_FrPagto.TabStop = False
		Me.btn_FrPagto.Text = "..."
		Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_FrPagto.UseVisualStyleBackColor = True
		'
		'txt_FrPagto
		'
		Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_FrPagto.Location = New System.Drawing.Point(147, 3)
		Me.txt_FrPagto.Name = "txt_FrPagto"
		Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
		Me.txt_FrPagto.TabIndex = 14
		Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label36
		'
		Me.Label36.AutoSize = True
		Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label36.Location = New System.Drawing.Point(45, 7)
		Me.Label36.Name = "Label36"
		Me.Label36.Size = New System.Drawing.Size(88, 13)
		Me.Label36.TabIndex = 71
		Me.Label36.Text = "Valor do Título"
		'
		'txt_VlTitulo
		'
		Me.txt_VlTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_VlTitulo.Location = New System.Drawing.Point(147, 3)
		Me.txt_VlTitulo.Name = "txt_VlTitulo"
		Me.txt_VlTitulo.Size = New System.Drawing.Size(86, 21)
		Me.txt_VlTitulo.TabIndex = 26
		Me.txt_VlTitulo.Text = "0,00"
		Me.txt_VlTitulo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.Location = New System.Drawing.Point(77, 6)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(56, 13)
		Me.Label10.TabIndex = 81
		Me.Label10.Tag = "tag_referente"
		Me.Label10.Text = "Referente"
		'
		'txt_Referente
		'
		Me.txt_Referente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txt_Referente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Referente.Location = New System.Drawing.Point(147, 3)
		Me.txt_Referente.MaxLength = 100
		Me.txt_Referente.Name = "txt_Referente"
		Me.txt_Referente.Size = New System.Drawing.Size(710, 21)
		Me.txt_Referente.TabIndex = 28
		Me.txt_Referente.Tag = ""
		'
		'lbl_Conta_Debito
		'
		Me.lbl_Conta_Debito.AutoSize = True
		Me.lbl_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Conta_Debito.Location = New System.Drawing.Point(234, 7)
		Me.lbl_Conta_Debito.Name = "lbl_Conta_Debito"
		Me.lbl_Conta_Debito.Size = New System.Drawing.Size(146, 13)
		Me.lbl_Conta_Debito.TabIndex = 85
		Me.lbl_Conta_Debito.Text = "CONTA CONTABIL DEBITO"
		'
		'Label13
		'
		Me.Label13.AutoSize = True
		Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.Location = New System.Drawing.Point(21, 7)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(112, 13)
		Me.Label13.TabIndex = 84
		Me.Label13.Tag = "tag_conta_debito"
		Me.Label13.Text = "Conta Contábil Débito"
		'
		'txt_Conta_Debito
		'
		Me.txt_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Conta_Debito.Location = New System.Drawing.Point(147, 3)
		Me.txt_Conta_Debito.Name = "txt_Conta_Debito"
		Me.txt_Conta_Debito.Size = New System.Drawing.Size(85, 21)
		Me.txt_Conta_Debito.TabIndex = 30
		Me.txt_Conta_Debito.Tag = ""
		Me.txt_Conta_Debito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lbl_Conta_Credito
		'
		Me.lbl_Conta_Credito.AutoSize = True
		Me.lbl_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Conta_Credito.Location = New System.Drawing.Point(234, 7)
		Me.lbl_Conta_Credito.Name = "lbl_Conta_Credito"
		Me.lbl_Conta_Credito.Size = New System.Drawing.Size(154, 13)
		Me.lbl_Conta_Credito.TabIndex = 89
		Me.lbl_Conta_Credito.Text = "CONTA CONTABIL CREDITO"
		'
		'Label30
		'
		Me.Label30.AutoSize = True
		Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label30.Location = New System.Drawing.Point(17, 7)
		Me.Label30.Name = "Label30"
		Me.Label30.Size = New System.Drawing.Size(116, 13)
		Me.Label30.TabIndex = 88
		Me.Label30.Tag = "tag_conta_credito"
		Me.Label30.Text = "Conta Contábil Crédito"
		'
		'txt_Conta_Credito
		'
		Me.txt_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Conta_Credito.Location = New System.Drawing.Point(147, 3)
		Me.txt_Conta_Credito.Name = "txt_Conta_Credito"
		Me.txt_Conta_Credito.Size = New System.Drawing.Size(85, 21)
		Me.txt_Conta_Credito.TabIndex = 32
		Me.txt_Conta_Credito.Tag = ""
		Me.txt_Conta_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txt_DtLancamento
		'
		Me.txt_DtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_DtLancamento.Location = New System.Drawing.Point(147, 3)
		Me.txt_DtLancamento.Name = "txt_DtLancamento"
		Me.txt_DtLancamento.Size = New System.Drawing.Size(86, 21)
		Me.txt_DtLancamento.TabIndex = 10
		Me.txt_DtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txt_DtEmissao
		'
		Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_DtEmissao.Location = New System.Drawing.Point(147, 2)
		Me.txt_DtEmissao.Name = "txt_DtEmissao"
		Me.txt_DtEmissao.Size = New System.Drawing.Size(86, 21)
		Me.txt_DtEmissao.TabIndex = 11
		Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lbl_Vendedor
		'
		Me.lbl_Vendedor.AutoSize = True
		Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Vendedor.Location = New System.Drawing.Point(234, 7)
		Me.lbl_Vendedor.Name = "lbl_Vendedor"
		Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
		Me.lbl_Vendedor.TabIndex = 93
		Me.lbl_Vendedor.Text = "VENDEDOR"
		'
		'btn_Vendedor
		'
		Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Vendedor.Location = New System.Drawing.Point(207, 2)
		Me.btn_Vendedor.Name = "btn_Vendedor"
		Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
		Me.btn_Vendedor.TabIndex = 19
		Me.btn_Vendedor.Tag = "tag_vendedor"
		Me.btn_Vendedor.Text = "..."
		Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Vendedor.UseVisualStyleBackColor = True
		'
		'txt_Vendedor
		'
		Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Vendedor.Location = New System.Drawing.Point(147, 3)
		Me.txt_Vendedor.Name = "txt_Vendedor"
		Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
		Me.txt_Vendedor.TabIndex = 18
		Me.txt_Vendedor.Tag = "tag_vendedor"
		Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lbl_Historico
		'
		Me.lbl_Historico.AutoSize = True
		Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Historico.Location = New System.Drawing.Point(234, 7)
		Me.lbl_Historico.Name = "lbl_Historico"
		Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
		Me.lbl_Historico.TabIndex = 97
		Me.lbl_Historico.Text = "HISTÓRICO"
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.Location = New System.Drawing.Point(43, 7)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(90, 13)
		Me.Label12.TabIndex = 96
		Me.Label12.Tag = "tag_historico"
		Me.Label12.Text = "Histórico Contábil"
		'
		'txt_Historico
		'
		Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Historico.Location = New System.Drawing.Point(147, 3)
		Me.txt_Historico.Name = "txt_Historico"
		Me.txt_Historico.Size = New System.Drawing.Size(86, 21)
		Me.txt_Historico.TabIndex = 34
		Me.txt_Historico.Tag = "tag_historico"
		Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'stb_Usuarios
		'
		Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
		Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
		Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
		Me.stb_Usuarios.Name = "stb_Usuarios"
		Me.stb_Usuarios.Size = New System.Drawing.Size(854, 22)
		Me.stb_Usuarios.TabIndex = 0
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
		Me.txt_Codigo.Location = New System.Drawing.Point(147, 16)
		Me.txt_Codigo.Name = "txt_Codigo"
		Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
		Me.txt_Codigo.TabIndex = 1
		Me.txt_Codigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lbl_Cod
		'
		Me.lbl_Cod.AutoSize = True
		Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Cod.Location = New System.Drawing.Point(213, 20)
		Me.lbl_Cod.Name = "lbl_Cod"
		Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
		Me.lbl_Cod.TabIndex = 2
		Me.lbl_Cod.Text = "00000"
		Me.lbl_Cod.Visible = False
		'
		'lbl_Moeda
		'
		Me.lbl_Moeda.AutoSize = True
		Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Moeda.Location = New System.Drawing.Point(234, 7)
		Me.lbl_Moeda.Name = "lbl_Moeda"
		Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
		Me.lbl_Moeda.TabIndex = 251
		Me.lbl_Moeda.Text = "MOEDA"
		'
		'btn_Moeda
		'
		Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Moeda.Location = New System.Drawing.Point(207, 2)
		Me.btn_Moeda.Name = "btn_Moeda"
		Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
		Me.btn_Moeda.TabIndex = 23
		Me.btn_Moeda.Tag = "tag_moeda"
		Me.btn_Moeda.Text = "..."
		Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Moeda.UseVisualStyleBackColor = True
		'
		'Label39
		'
		Me.Label39.AutoSize = True
		Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label39.Location = New System.Drawing.Point(94, 7)
		Me.Label39.Name = "Label39"
		Me.Label39.Size = New System.Drawing.Size(39, 13)
		Me.Label39.TabIndex = 250
		Me.Label39.Tag = "tag_moeda"
		Me.Label39.Text = "Moeda"
		'
		'txt_Moeda
		'
		Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Moeda.Location = New System.Drawing.Point(147, 3)
		Me.txt_Moeda.Name = "txt_Moeda"
		Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
		Me.txt_Moeda.TabIndex = 22
		Me.txt_Moeda.Tag = "tag_moeda"
		Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.Location = New System.Drawing.Point(51, 7)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(82, 13)
		Me.Label8.TabIndex = 249
		Me.Label8.Tag = "tag_vlcotacao"
		Me.Label8.Text = "Cotação Moeda"
		'
		'txt_VlCotacao
		'
		Me.txt_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_VlCotacao.Location = New System.Drawing.Point(147, 3)
		Me.txt_VlCotacao.Name = "txt_VlCotacao"
		Me.txt_VlCotacao.Size = New System.Drawing.Size(86, 21)
		Me.txt_VlCotacao.TabIndex = 25
		Me.txt_VlCotacao.Tag = "tag_vlcotacao"
		Me.txt_VlCotacao.Text = "0,00"
		Me.txt_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lab_VlTitulo_Moeda
		'
		Me.lab_VlTitulo_Moeda.AutoSize = True
		Me.lab_VlTitulo_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lab_VlTitulo_Moeda.Location = New System.Drawing.Point(23, 7)
		Me.lab_VlTitulo_Moeda.Name = "lab_VlTitulo_Moeda"
		Me.lab_VlTitulo_Moeda.Size = New System.Drawing.Size(110, 13)
		Me.lab_VlTitulo_Moeda.TabIndex = 253
		Me.lab_VlTitulo_Moeda.Tag = "tag_vltitulo_moeda"
		Me.lab_VlTitulo_Moeda.Text = "Valor do Título Moeda"
		'
		'txt_VlTitulo_Moeda
		'
		Me.txt_VlTitulo_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_VlTitulo_Moeda.Location = New System.Drawing.Point(147, 3)
		Me.txt_VlTitulo_Moeda.Name = "txt_VlTitulo_Moeda"
		Me.txt_VlTitulo_Moeda.Size = New System.Drawing.Size(86, 21)
		Me.txt_VlTitulo_Moeda.TabIndex = 24
		Me.txt_VlTitulo_Moeda.Tag = "tag_vltitulo_moeda"
		Me.txt_VlTitulo_Moeda.Text = "0,00"
		Me.txt_VlTitulo_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'pnl_Principal
		'
		Me.pnl_Principal.AutoScroll = True
		Me.pnl_Principal.Controls.Add(Me.Panel22)
		Me.pnl_Principal.Controls.Add(Me.pnl_TabelaContabil)
		Me.pnl_Principal.Controls.Add(Me.Panel20)
		Me.pnl_Principal.Controls.Add(Me.Panel19)
		Me.pnl_Principal.Controls.Add(Me.Panel18)
		Me.pnl_Principal.Controls.Add(Me.pnl_Cta_Gerencial)
		Me.pnl_Principal.Controls.Add(Me.Panel16)
		Me.pnl_Principal.Controls.Add(Me.Panel15)
		Me.pnl_Principal.Controls.Add(Me.Panel14)
		Me.pnl_Principal.Controls.Add(Me.Panel13)
		Me.pnl_Principal.Controls.Add(Me.Panel12)
		Me.pnl_Principal.Controls.Add(Me.Panel11)
		Me.pnl_Principal.Controls.Add(Me.Panel10)
		Me.pnl_Principal.Controls.Add(Me.Panel8)
		Me.pnl_Principal.Controls.Add(Me.Panel7)
		Me.pnl_Principal.Controls.Add(Me.pnlContaCorrenteBaixa)
		Me.pnl_Principal.Controls.Add(Me.Panel6)
		Me.pnl_Principal.Controls.Add(Me.Panel5)
		Me.pnl_Principal.Controls.Add(Me.Panel4)
		Me.pnl_Principal.Controls.Add(Me.Panel3)
		Me.pnl_Principal.Controls.Add(Me.Panel2)
		Me.pnl_Principal.Controls.Add(Me.Panel1)
		Me.pnl_Principal.Controls.Add(Me.pnlOperacao)
		Me.pnl_Principal.Controls.Add(Me.lay_Produto)
		Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
		Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
		Me.pnl_Principal.Name = "pnl_Principal"
		Me.pnl_Principal.Size = New System.Drawing.Size(854, 683)
		Me.pnl_Principal.TabIndex = 1
		'
		'Panel22
		'
		Me.Panel22.Controls.Add(Me.txt_OBS)
		Me.Panel22.Controls.Add(Me.Label3)
		Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel22.Location = New System.Drawing.Point(0, 610)
		Me.Panel22.Name = "Panel22"
		Me.Panel22.Size = New System.Drawing.Size(854, 59)
		Me.Panel22.TabIndex = 25
		Me.Panel22.Tag = "tag_obs"
		'
		'txt_OBS
		'
		Me.txt_OBS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_OBS.Location = New System.Drawing.Point(147, 3)
		Me.txt_OBS.MaxLength = 2000
		Me.txt_OBS.Multiline = True
		Me.txt_OBS.Name = "txt_OBS"
		Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txt_OBS.Size = New System.Drawing.Size(710, 54)
		Me.txt_OBS.TabIndex = 36
		Me.txt_OBS.Tag = "tag_obs"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(63, 7)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(70, 13)
		Me.Label3.TabIndex = 65
		Me.Label3.Tag = "tag_obs"
		Me.Label3.Text = "Observações"
		'
		'pnl_TabelaContabil
		'
		Me.pnl_TabelaContabil.Controls.Add(Me.txt_TabelaContabil)
		Me.pnl_TabelaContabil.Controls.Add(Me.Label4)
		Me.pnl_TabelaContabil.Controls.Add(Me.lbl_TabelaContabil)
		Me.pnl_TabelaContabil.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnl_TabelaContabil.Location = New System.Drawing.Point(0, 586)
		Me.pnl_TabelaContabil.Name = "pnl_TabelaContabil"
		Me.pnl_TabelaContabil.Size = New System.Drawing.Size(854, 24)
		Me.pnl_TabelaContabil.TabIndex = 27
		Me.pnl_TabelaContabil.Tag = "tag_tabelaContabil"
		'
		'txt_TabelaContabil
		'
		Me.txt_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_TabelaContabil.Location = New System.Drawing.Point(147, 3)
		Me.txt_TabelaContabil.Name = "txt_TabelaContabil"
		Me.txt_TabelaContabil.Size = New System.Drawing.Size(85, 21)
		Me.txt_TabelaContabil.TabIndex = 34
		Me.txt_TabelaContabil.Tag = "tag_tabelaContabil"
		Me.txt_TabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(52, 7)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(81, 13)
		Me.Label4.TabIndex = 96
		Me.Label4.Tag = "tag_tabelaContabil"
		Me.Label4.Text = "Tabela Contábil"
		'
		'lbl_TabelaContabil
		'
		Me.lbl_TabelaContabil.AutoSize = True
		Me.lbl_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_TabelaContabil.Location = New System.Drawing.Point(234, 7)
		Me.lbl_TabelaContabil.Name = "lbl_TabelaContabil"
		Me.lbl_TabelaContabil.Size = New System.Drawing.Size(104, 13)
		Me.lbl_TabelaContabil.TabIndex = 97
		Me.lbl_TabelaContabil.Tag = "tag_tabelaContabil"
		Me.lbl_TabelaContabil.Text = "TABELACONTABIL"
		'
		'Panel20
		'
		Me.Panel20.Controls.Add(Me.txt_Historico)
		Me.Panel20.Controls.Add(Me.Label12)
		Me.Panel20.Controls.Add(Me.lbl_Historico)
		Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel20.Location = New System.Drawing.Point(0, 562)
		Me.Panel20.Name = "Panel20"
		Me.Panel20.Size = New System.Drawing.Size(854, 24)
		Me.Panel20.TabIndex = 23
		Me.Panel20.Tag = "tag_historico"
		'
		'Panel19
		'
		Me.Panel19.Controls.Add(Me.txt_Conta_Credito)
		Me.Panel19.Controls.Add(Me.Label30)
		Me.Panel19.Controls.Add(Me.lbl_Conta_Credito)
		Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel19.Location = New System.Drawing.Point(0, 538)
		Me.Panel19.Name = "Panel19"
		Me.Panel19.Size = New System.Drawing.Size(854, 24)
		Me.Panel19.TabIndex = 22
		Me.Panel19.Tag = "tag_conta_credito"
		'
		'Panel18
		'
		Me.Panel18.Controls.Add(Me.txt_Conta_Debito)
		Me.Panel18.Controls.Add(Me.Label13)
		Me.Panel18.Controls.Add(Me.lbl_Conta_Debito)
		Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel18.Location = New System.Drawing.Point(0, 514)
		Me.Panel18.Name = "Panel18"
		Me.Panel18.Size = New System.Drawing.Size(854, 24)
		Me.Panel18.TabIndex = 21
		Me.Panel18.Tag = "tag_conta_debito"
		'
		'pnl_Cta_Gerencial
		'
		Me.pnl_Cta_Gerencial.Controls.Add(Me.txt_Cta_Gerencial)
		Me.pnl_Cta_Gerencial.Controls.Add(Me.lab_Cta_Gerencial)
		Me.pnl_Cta_Gerencial.Controls.Add(Me.btn_Cta_Gerencial)
		Me.pnl_Cta_Gerencial.Controls.Add(Me.lbl_Cta_Gerencial)
		Me.pnl_Cta_Gerencial.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnl_Cta_Gerencial.Location = New System.Drawing.Point(0, 490)
		Me.pnl_Cta_Gerencial.Name = "pnl_Cta_Gerencial"
		Me.pnl_Cta_Gerencial.Size = New System.Drawing.Size(854, 24)
		Me.pnl_Cta_Gerencial.TabIndex = 26
		Me.pnl_Cta_Gerencial.Tag = "tag_Cta_Gerencial"
		'
		'txt_Cta_Gerencial
		'
		Me.txt_Cta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Cta_Gerencial.Location = New System.Drawing.Point(147, 3)
		Me.txt_Cta_Gerencial.Name = "txt_Cta_Gerencial"
		Me.txt_Cta_Gerencial.Size = New System.Drawing.Size(60, 21)
		Me.txt_Cta_Gerencial.TabIndex = 30
		Me.txt_Cta_Gerencial.Tag = "tag_Cta_Gerencial"
		Me.txt_Cta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lab_Cta_Gerencial
		'
		Me.lab_Cta_Gerencial.AutoSize = True
		Me.lab_Cta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lab_Cta_Gerencial.Location = New System.Drawing.Point(50, 7)
		Me.lab_Cta_Gerencial.Name = "lab_Cta_Gerencial"
		Me.lab_Cta_Gerencial.Size = New System.Drawing.Size(83, 13)
		Me.lab_Cta_Gerencial.TabIndex = 84
		Me.lab_Cta_Gerencial.Tag = "tag_Cta_Gerencial"
		Me.lab_Cta_Gerencial.Text = "Conta Gerencial"
		'
		'btn_Cta_Gerencial
		'
		Me.btn_Cta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Cta_Gerencial.Location = New System.Drawing.Point(207, 2)
		Me.btn_Cta_Gerencial.Name = "btn_Cta_Gerencial"
		Me.btn_Cta_Gerencial.Size = New System.Drawing.Size(25, 23)
		Me.btn_Cta_Gerencial.TabIndex = 31
		Me.btn_Cta_Gerencial.TabStop = False
		Me.btn_Cta_Gerencial.Tag = "tag_Cta_Gerencial"
		Me.btn_Cta_Gerencial.Text = "..."
		Me.btn_Cta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Cta_Gerencial.UseVisualStyleBackColor = True
		'
		'lbl_Cta_Gerencial
		'
		Me.lbl_Cta_Gerencial.AutoSize = True
		Me.lbl_Cta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Cta_Gerencial.Location = New System.Drawing.Point(234, 7)
		Me.lbl_Cta_Gerencial.Name = "lbl_Cta_Gerencial"
		Me.lbl_Cta_Gerencial.Size = New System.Drawing.Size(166, 13)
		Me.lbl_Cta_Gerencial.TabIndex = 85
		Me.lbl_Cta_Gerencial.Text = "CONTA CONTABIL GERENCIAL"
		'
		'Panel16
		'
		Me.Panel16.Controls.Add(Me.txt_Referente)
		Me.Panel16.Controls.Add(Me.Label10)
		Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel16.Location = New System.Drawing.Point(0, 466)
		Me.Panel16.Name = "Panel16"
		Me.Panel16.Size = New System.Drawing.Size(854, 24)
		Me.Panel16.TabIndex = 19
		Me.Panel16.Tag = "tag_referente"
		'
		'Panel15
		'
		Me.Panel15.Controls.Add(Me.txt_VlTitulo)
		Me.Panel15.Controls.Add(Me.Label36)
		Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel15.Location = New System.Drawing.Point(0, 442)
		Me.Panel15.Name = "Panel15"
		Me.Panel15.Size = New System.Drawing.Size(854, 24)
		Me.Panel15.TabIndex = 18
		'
		'Panel14
		'
		Me.Panel14.Controls.Add(Me.txt_VlCotacao)
		Me.Panel14.Controls.Add(Me.Label8)
		Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel14.Location = New System.Drawing.Point(0, 418)
		Me.Panel14.Name = "Panel14"
		Me.Panel14.Size = New System.Drawing.Size(854, 24)
		Me.Panel14.TabIndex = 17
		Me.Panel14.Tag = "tag_vlcotacao"
		'
		'Panel13
		'
		Me.Panel13.Controls.Add(Me.txt_VlTitulo_Moeda)
		Me.Panel13.Controls.Add(Me.lab_VlTitulo_Moeda)
		Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel13.Location = New System.Drawing.Point(0, 394)
		Me.Panel13.Name = "Panel13"
		Me.Panel13.Size = New System.Drawing.Size(854, 24)
		Me.Panel13.TabIndex = 16
		Me.Panel13.Tag = "tag_vltitulo_moeda"
		'
		'Panel12
		'
		Me.Panel12.Controls.Add(Me.txt_Moeda)
		Me.Panel12.Controls.Add(Me.Label39)
		Me.Panel12.Controls.Add(Me.btn_Moeda)
		Me.Panel12.Controls.Add(Me.lbl_Moeda)
		Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel12.Location = New System.Drawing.Point(0, 370)
		Me.Panel12.Name = "Panel12"
		Me.Panel12.Size = New System.Drawing.Size(854, 24)
		Me.Panel12.TabIndex = 15
		Me.Panel12.Tag = "tag_moeda"
		'
		'Panel11
		'
		Me.Panel11.Controls.Add(Me.txt_Avalista)
		Me.Panel11.Controls.Add(Me.Label5)
		Me.Panel11.Controls.Add(Me.btn_Avalista)
		Me.Panel11.Controls.Add(Me.lbl_Avalista)
		Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel11.Location = New System.Drawing.Point(0, 346)
		Me.Panel11.Name = "Panel11"
		Me.Panel11.Size = New System.Drawing.Size(854, 24)
		Me.Panel11.TabIndex = 14
		Me.Panel11.Tag = "tag_avalista"
		'
		'txt_Avalista
		'
		Me.txt_Avalista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Avalista.Location = New System.Drawing.Point(147, 3)
		Me.txt_Avalista.Name = "txt_Avalista"
		Me.txt_Avalista.Size = New System.Drawing.Size(60, 21)
		Me.txt_Avalista.TabIndex = 20
		Me.txt_Avalista.Tag = "tag_avalista"
		Me.txt_Avalista.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(88, 7)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(45, 13)
		Me.Label5.TabIndex = 257
		Me.Label5.Tag = "tag_avalista"
		Me.Label5.Text = "Avalista"
		'
		'btn_Avalista
		'
		Me.btn_Avalista.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Avalista.Location = New System.Drawing.Point(207, 2)
		Me.btn_Avalista.Name = "btn_Avalista"
		Me.btn_Avalista.Size = New System.Drawing.Size(25, 23)
		Me.btn_Avalista.TabIndex = 21
		Me.btn_Avalista.Tag = "tag_avalista"
		Me.btn_Avalista.Text = "..."
		Me.btn_Avalista.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Avalista.UseVisualStyleBackColor = True
		'
		'lbl_Avalista
		'
		Me.lbl_Avalista.AutoSize = True
		Me.lbl_Avalista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Avalista.Location = New System.Drawing.Point(234, 7)
		Me.lbl_Avalista.Name = "lbl_Avalista"
		Me.lbl_Avalista.Size = New System.Drawing.Size(63, 13)
		Me.lbl_Avalista.TabIndex = 258
		Me.lbl_Avalista.Text = "AVALISTA"
		'
		'Panel10
		'
		Me.Panel10.Controls.Add(Me.labelVendedor)
		Me.Panel10.Controls.Add(Me.txt_Vendedor)
		Me.Panel10.Controls.Add(Me.btn_Vendedor)
		Me.Panel10.Controls.Add(Me.lbl_Vendedor)
		Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel10.Location = New System.Drawing.Point(0, 322)
		Me.Panel10.Name = "Panel10"
		Me.Panel10.Size = New System.Drawing.Size(854, 24)
		Me.Panel10.TabIndex = 13
		Me.Panel10.Tag = "tag_vendedor"
		'
		'labelVendedor
		'
		Me.labelVendedor.AutoSize = True
		Me.labelVendedor.Location = New System.Drawing.Point(80, 7)
		Me.labelVendedor.Name = "labelVendedor"
		Me.labelVendedor.Size = New System.Drawing.Size(53, 13)
		Me.labelVendedor.TabIndex = 286
		Me.labelVendedor.Text = "Vendedor"
		'
		'Panel8
		'
		Me.Panel8.Controls.Add(Me.labelFormaPagamento)
		Me.Panel8.Controls.Add(Me.txt_FrPagto)
		Me.Panel8.Controls.Add(Me.lbl_FrPagto)
		Me.Panel8.Controls.Add(Me.btn_FrPagto)
		Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel8.Location = New System.Drawing.Point(0, 298)
		Me.Panel8.Name = "Panel8"
		Me.Panel8.Size = New System.Drawing.Size(854, 24)
		Me.Panel8.TabIndex = 11
		'
		'labelFormaPagamento
		'
		Me.labelFormaPagamento.AutoSize = True
		Me.labelFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labelFormaPagamento.Location = New System.Drawing.Point(22, 7)
		Me.labelFormaPagamento.Name = "labelFormaPagamento"
		Me.labelFormaPagamento.Size = New System.Drawing.Size(111, 13)
		Me.labelFormaPagamento.TabIndex = 285
		Me.labelFormaPagamento.Text = "Forma Pagamento"
		'
		'Panel7
		'
		Me.Panel7.Controls.Add(Me.labelCarteira)
		Me.Panel7.Controls.Add(Me.txt_Carteira)
		Me.Panel7.Controls.Add(Me.lbl_Carteira)
		Me.Panel7.Controls.Add(Me.btn_Carteira)
		Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel7.Location = New System.Drawing.Point(0, 274)
		Me.Panel7.Name = "Panel7"
		Me.Panel7.Size = New System.Drawing.Size(854, 24)
		Me.Panel7.TabIndex = 10
		'
		'labelCarteira
		'
		Me.labelCarteira.AutoSize = True
		Me.labelCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labelCarteira.Location = New System.Drawing.Point(80, 7)
		Me.labelCarteira.Name = "labelCarteira"
		Me.labelCarteira.Size = New System.Drawing.Size(53, 13)
		Me.labelCarteira.TabIndex = 285
		Me.labelCarteira.Text = "Carteira"
		'
		'pnlContaCorrenteBaixa
		'
		Me.pnlContaCorrenteBaixa.Controls.Add(Me.txtContaCorrenteBaixa)
		Me.pnlContaCorrenteBaixa.Controls.Add(Me.labelContaCorrenteBaixa)
		Me.pnlContaCorrenteBaixa.Controls.Add(Me.lblContaCorrenteBaixa)
		Me.pnlContaCorrenteBaixa.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlContaCorrenteBaixa.Location = New System.Drawing.Point(0, 250)
		Me.pnlContaCorrenteBaixa.Name = "pnlContaCorrenteBaixa"
		Me.pnlContaCorrenteBaixa.Size = New System.Drawing.Size(854, 24)
		Me.pnlContaCorrenteBaixa.TabIndex = 337
		'
		'txtContaCorrenteBaixa
		'
		Me.txtContaCorrenteBaixa.Enabled = False
		Me.txtContaCorrenteBaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtContaCorrenteBaixa.Location = New System.Drawing.Point(147, 3)
		Me.txtContaCorrenteBaixa.Name = "txtContaCorrenteBaixa"
		Me.txtContaCorrenteBaixa.Size = New System.Drawing.Size(85, 21)
		Me.txtContaCorrenteBaixa.TabIndex = 289
		Me.txtContaCorrenteBaixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'labelContaCorrenteBaixa
		'
		Me.labelContaCorrenteBaixa.AutoSize = True
		Me.labelContaCorrenteBaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labelContaCorrenteBaixa.Location = New System.Drawing.Point(6, 7)
		Me.labelContaCorrenteBaixa.Name = "labelContaCorrenteBaixa"
		Me.labelContaCorrenteBaixa.Size = New System.Drawing.Size(127, 13)
		Me.labelContaCorrenteBaixa.TabIndex = 291
		Me.labelContaCorrenteBaixa.Text = "Conta Corrente Baixa"
		'
		'lblContaCorrenteBaixa
		'
		Me.lblContaCorrenteBaixa.AutoSize = True
		Me.lblContaCorrenteBaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblContaCorrenteBaixa.Location = New System.Drawing.Point(234, 7)
		Me.lblContaCorrenteBaixa.Name = "lblContaCorrenteBaixa"
		Me.lblContaCorrenteBaixa.Size = New System.Drawing.Size(142, 13)
		Me.lblContaCorrenteBaixa.TabIndex = 292
		Me.lblContaCorrenteBaixa.Text = "CONTA CORRENTE BAIXA"
		'
		'Panel6
		'
		Me.Panel6.Controls.Add(Me.Label7)
		Me.Panel6.Controls.Add(Me.txt_DtCompetencia)
		Me.Panel6.Controls.Add(Me.txt_DtEmissao)
		Me.Panel6.Controls.Add(Me.Label15)
		Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel6.Location = New System.Drawing.Point(0, 203)
		Me.Panel6.Name = "Panel6"
		Me.Panel6.Size = New System.Drawing.Size(854, 47)
		Me.Panel6.TabIndex = 9
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(38, 28)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(95, 13)
		Me.Label7.TabIndex = 274
		Me.Label7.Text = "Data Competência"
		'
		'txt_DtCompetencia
		'
		Me.txt_DtCompetencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_DtCompetencia.Location = New System.Drawing.Point(147, 26)
		Me.txt_DtCompetencia.MaxLength = 7
		Me.txt_DtCompetencia.Name = "txt_DtCompetencia"
		Me.txt_DtCompetencia.Size = New System.Drawing.Size(86, 21)
		Me.txt_DtCompetencia.TabIndex = 273
		Me.txt_DtCompetencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Panel5
		'
		Me.Panel5.Controls.Add(Me.txt_DtLancamento)
		Me.Panel5.Controls.Add(Me.Label14)
		Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel5.Location = New System.Drawing.Point(0, 179)
		Me.Panel5.Name = "Panel5"
		Me.Panel5.Size = New System.Drawing.Size(854, 24)
		Me.Panel5.TabIndex = 8
		'
		'Panel4
		'
		Me.Panel4.Controls.Add(Me.txt_Documento)
		Me.Panel4.Controls.Add(Me.Label6)
		Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel4.Location = New System.Drawing.Point(0, 155)
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Size = New System.Drawing.Size(854, 24)
		Me.Panel4.TabIndex = 7
		'
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.txt_Especie)
		Me.Panel3.Controls.Add(Me.Label11)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel3.Location = New System.Drawing.Point(0, 131)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(854, 24)
		Me.Panel3.TabIndex = 6
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.labelFilial)
		Me.Panel2.Controls.Add(Me.txt_Filial)
		Me.Panel2.Controls.Add(Me.lbl_Filial)
		Me.Panel2.Controls.Add(Me.btn_Filial)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel2.Location = New System.Drawing.Point(0, 107)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(854, 24)
		Me.Panel2.TabIndex = 5
		'
		'labelFilial
		'
		Me.labelFilial.AutoSize = True
		Me.labelFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labelFilial.Location = New System.Drawing.Point(101, 7)
		Me.labelFilial.Name = "labelFilial"
		Me.labelFilial.Size = New System.Drawing.Size(32, 13)
		Me.labelFilial.TabIndex = 286
		Me.labelFilial.Text = "Filial"
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.labelCliente)
		Me.Panel1.Controls.Add(Me.txt_Cliente)
		Me.Panel1.Controls.Add(Me.lbl_Cliente)
		Me.Panel1.Controls.Add(Me.btn_Cliente)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 83)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(854, 24)
		Me.Panel1.TabIndex = 2
		'
		'labelCliente
		'
		Me.labelCliente.AutoSize = True
		Me.labelCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labelCliente.Location = New System.Drawing.Point(87, 7)
		Me.labelCliente.Name = "labelCliente"
		Me.labelCliente.Size = New System.Drawing.Size(46, 13)
		Me.labelCliente.TabIndex = 284
		Me.labelCliente.Text = "Cliente"
		'
		'pnlOperacao
		'
		Me.pnlOperacao.Controls.Add(Me.txtOperacao)
		Me.pnlOperacao.Controls.Add(Me.Label2)
		Me.pnlOperacao.Controls.Add(Me.btnOperacao)
		Me.pnlOperacao.Controls.Add(Me.lblOperacao)
		Me.pnlOperacao.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlOperacao.Location = New System.Drawing.Point(0, 59)
		Me.pnlOperacao.Name = "pnlOperacao"
		Me.pnlOperacao.Size = New System.Drawing.Size(854, 24)
		Me.pnlOperacao.TabIndex = 353
		'
		'txtOperacao
		'
		Me.txtOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtOperacao.Location = New System.Drawing.Point(147, 3)
		Me.txtOperacao.Name = "txtOperacao"
		Me.txtOperacao.Size = New System.Drawing.Size(60, 21)
		Me.txtOperacao.TabIndex = 96
		Me.txtOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(72, 6)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(61, 13)
		Me.Label2.TabIndex = 98
		Me.Label2.Text = "Operação"
		'
		'btnOperacao
		'
		Me.btnOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOperacao.Location = New System.Drawing.Point(207, 2)
		Me.btnOperacao.Name = "btnOperacao"
		Me.btnOperacao.Size = New System.Drawing.Size(25, 23)
		Me.btnOperacao.TabIndex = 97
		Me.btnOperacao.TabStop = False
		Me.btnOperacao.Text = "..."
		Me.btnOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btnOperacao.UseVisualStyleBackColor = True
		'
		'lblOperacao
		'
		Me.lblOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblOperacao.Location = New System.Drawing.Point(235, 7)
		Me.lblOperacao.Name = "lblOperacao"
		Me.lblOperacao.Size = New System.Drawing.Size(160, 13)
		Me.lblOperacao.TabIndex = 99
		Me.lblOperacao.Text = "OPERAÇÃO"
		'
		'lay_Produto
		'
		Me.lay_Produto.Controls.Add(Me.txt_Codigo)
		Me.lay_Produto.Controls.Add(Me.lbl_Cod)
		Me.lay_Produto.Controls.Add(Me.Label1)
		Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
		Me.lay_Produto.Location = New System.Drawing.Point(0, 22)
		Me.lay_Produto.Name = "lay_Produto"
		Me.lay_Produto.Size = New System.Drawing.Size(854, 37)
		Me.lay_Produto.TabIndex = 1
		'
		'bar_Menu
		'
		Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btnDetalhamento, Me.ToolStripSeparator1, Me.btnConfiguracaoCampos, Me.btn_Sair})
		Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
		Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
		Me.bar_Menu.Name = "bar_Menu"
		Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
		Me.bar_Menu.Size = New System.Drawing.Size(854, 25)
		Me.bar_Menu.TabIndex = 250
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
		'btnDetalhamento
		'
		Me.btnDetalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnDetalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDetalhamentoParcelas})
		Me.btnDetalhamento.Image = CType(resources.GetObject("btnDetalhamento.Image"), System.Drawing.Image)
		Me.btnDetalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnDetalhamento.Name = "btnDetalhamento"
		Me.btnDetalhamento.Size = New System.Drawing.Size(29, 22)
		'
		'btnDetalhamentoParcelas
		'
		Me.btnDetalhamentoParcelas.Name = "btnDetalhamentoParcelas"
		Me.btnDetalhamentoParcelas.Size = New System.Drawing.Size(211, 22)
		Me.btnDetalhamentoParcelas.Text = "Detalhamento de Parcelas"
		Me.btnDetalhamentoParcelas.ToolTipText = "Detalhamento de Parcelas do Titulo"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
		'
		'btnConfiguracaoCampos
		'
		Me.btnConfiguracaoCampos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnConfiguracaoCampos.Image = CType(resources.GetObject("btnConfiguracaoCampos.Image"), System.Drawing.Image)
		Me.btnConfiguracaoCampos.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnConfiguracaoCampos.Name = "btnConfiguracaoCampos"
		Me.btnConfiguracaoCampos.Size = New System.Drawing.Size(23, 22)
		Me.btnConfiguracaoCampos.Text = "ToolStripButton4"
		'
		'btn_Sair
		'
		Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
		Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Sair.Name = "btn_Sair"
		Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
		'
		'frmAcertoFinanceiroTitulosTerceiros
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(854, 708)
		Me.Controls.Add(Me.pnl_Principal)
		Me.Controls.Add(Me.bar_Menu)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(775, 485)
		Me.Name = "frmAcertoFinanceiroTitulosTerceiros"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Tag = "2"
		Me.Text = "Títulos de Terceiros"
		Me.stb_Usuarios.ResumeLayout(False)
		Me.stb_Usuarios.PerformLayout()
		Me.pnl_Principal.ResumeLayout(False)
		Me.pnl_Principal.PerformLayout()
		Me.Panel22.ResumeLayout(False)
		Me.Panel22.PerformLayout()
		Me.pnl_TabelaContabil.ResumeLayout(False)
		Me.pnl_TabelaContabil.PerformLayout()
		Me.Panel20.ResumeLayout(False)
		Me.Panel20.PerformLayout()
		Me.Panel19.ResumeLayout(False)
		Me.Panel19.PerformLayout()
		Me.Panel18.ResumeLayout(False)
		Me.Panel18.PerformLayout()
		Me.pnl_Cta_Gerencial.ResumeLayout(False)
		Me.pnl_Cta_Gerencial.PerformLayout()
		Me.Panel16.ResumeLayout(False)
		Me.Panel16.PerformLayout()
		Me.Panel15.ResumeLayout(False)
		Me.Panel15.PerformLayout()
		Me.Panel14.ResumeLayout(False)
		Me.Panel14.PerformLayout()
		Me.Panel13.ResumeLayout(False)
		Me.Panel13.PerformLayout()
		Me.Panel12.ResumeLayout(False)
		Me.Panel12.PerformLayout()
		Me.Panel11.ResumeLayout(False)
		Me.Panel11.PerformLayout()
		Me.Panel10.ResumeLayout(False)
		Me.Panel10.PerformLayout()
		Me.Panel8.ResumeLayout(False)
		Me.Panel8.PerformLayout()
		Me.Panel7.ResumeLayout(False)
		Me.Panel7.PerformLayout()
		Me.pnlContaCorrenteBaixa.ResumeLayout(False)
		Me.pnlContaCorrenteBaixa.PerformLayout()
		Me.Panel6.ResumeLayout(False)
		Me.Panel6.PerformLayout()
		Me.Panel5.ResumeLayout(False)
		Me.Panel5.PerformLayout()
		Me.Panel4.ResumeLayout(False)
		Me.Panel4.PerformLayout()
		Me.Panel3.ResumeLayout(False)
		Me.Panel3.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.pnlOperacao.ResumeLayout(False)
		Me.pnlOperacao.PerformLayout()
		Me.lay_Produto.ResumeLayout(False)
		Me.lay_Produto.PerformLayout()
		Me.bar_Menu.ResumeLayout(False)
		Me.bar_Menu.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class
