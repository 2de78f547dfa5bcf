Partial Class FrmClientesRapido
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmClientesRapido))
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtClassificacao = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlNumeroDocumentoViajante = New System.Windows.Forms.Panel()
        Me.txtNumeroDocumentoViajante = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlTipoDocumentoViajante = New System.Windows.Forms.Panel()
        Me.txtTipoDocumentoViajante = New System.Windows.Forms.TextBox()
        Me.btnTipoDocumentoViajante = New System.Windows.Forms.Button()
        Me.lblTipoDocumentoViajante = New System.Windows.Forms.Label()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtTelefone = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnlDDD = New System.Windows.Forms.Panel()
        Me.txtDDD = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.panel_DtNascimento = New System.Windows.Forms.Panel()
        Me.txtDtNascimento = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlIE = New System.Windows.Forms.Panel()
        Me.txtIE = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.panel_Bairro = New System.Windows.Forms.Panel()
        Me.txtBairro = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnael_Numero = New System.Windows.Forms.Panel()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.panel_Endereco = New System.Windows.Forms.Panel()
        Me.btnBuscarCep = New System.Windows.Forms.Button()
        Me.txtEndereco = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.panel_Cidade = New System.Windows.Forms.Panel()
        Me.txtCidade = New System.Windows.Forms.TextBox()
        Me.lblCidade = New System.Windows.Forms.Label()
        Me.btnCidade = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.pnlCep = New System.Windows.Forms.Panel()
        Me.txtCEP = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlFilial = New System.Windows.Forms.Panel()
        Me.txtFilial = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlCpfCnpj = New System.Windows.Forms.Panel()
        Me.txtNrCpfCnpj = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlNomeFantasia = New System.Windows.Forms.Panel()
        Me.txtFantasia = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtEntidade = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cbEstrangeiro = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.lblCod = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.barMenu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlNumeroDocumentoViajante.SuspendLayout()
        Me.pnlTipoDocumentoViajante.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlDDD.SuspendLayout()
        Me.panel_DtNascimento.SuspendLayout()
        Me.pnlIE.SuspendLayout()
        Me.panel_Bairro.SuspendLayout()
        Me.pnael_Numero.SuspendLayout()
        Me.panel_Endereco.SuspendLayout()
        Me.panel_Cidade.SuspendLayout()
        Me.pnlCep.SuspendLayout()
        Me.pnlFilial.SuspendLayout()
        Me.pnlCpfCnpj.SuspendLayout()
        Me.pnlNomeFantasia.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.barMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.pnlNumeroDocumentoViajante)
        Me.pnl_Principal.Controls.Add(Me.pnlTipoDocumentoViajante)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.pnlDDD)
        Me.pnl_Principal.Controls.Add(Me.panel_DtNascimento)
        Me.pnl_Principal.Controls.Add(Me.pnlIE)
        Me.pnl_Principal.Controls.Add(Me.panel_Bairro)
        Me.pnl_Principal.Controls.Add(Me.pnael_Numero)
        Me.pnl_Principal.Controls.Add(Me.panel_Endereco)
        Me.pnl_Principal.Controls.Add(Me.panel_Cidade)
        Me.pnl_Principal.Controls.Add(Me.pnlCep)
        Me.pnl_Principal.Controls.Add(Me.pnlFilial)
        Me.pnl_Principal.Controls.Add(Me.pnlCpfCnpj)
        Me.pnl_Principal.Controls.Add(Me.pnlNomeFantasia)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 27)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1328, 525)
        Me.pnl_Principal.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtClassificacao)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 391)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1328, 27)
        Me.Panel2.TabIndex = 15
        Me.Panel2.Tag = ""
        Me.Panel2.Visible = False
        '
        'txtClassificacao
        '
        Me.txtClassificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClassificacao.Location = New System.Drawing.Point(180, 2)
        Me.txtClassificacao.MaxLength = 40
        Me.txtClassificacao.Name = "txtClassificacao"
        Me.txtClassificacao.Size = New System.Drawing.Size(60, 21)
        Me.txtClassificacao.TabIndex = 14
        Me.txtClassificacao.Tag = "CD_CLASSIFICACAO"
        Me.txtClassificacao.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(94, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 13)
        Me.Label9.TabIndex = 48
        Me.Label9.Text = "Classificação"
        Me.Label9.Visible = False
        '
        'pnlNumeroDocumentoViajante
        '
        Me.pnlNumeroDocumentoViajante.Controls.Add(Me.txtNumeroDocumentoViajante)
        Me.pnlNumeroDocumentoViajante.Controls.Add(Me.Label4)
        Me.pnlNumeroDocumentoViajante.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNumeroDocumentoViajante.Location = New System.Drawing.Point(0, 364)
        Me.pnlNumeroDocumentoViajante.Name = "pnlNumeroDocumentoViajante"
        Me.pnlNumeroDocumentoViajante.Size = New System.Drawing.Size(1328, 27)
        Me.pnlNumeroDocumentoViajante.TabIndex = 14
        Me.pnlNumeroDocumentoViajante.Tag = ""
        '
        'txtNumeroDocumentoViajante
        '
        Me.txtNumeroDocumentoViajante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroDocumentoViajante.Location = New System.Drawing.Point(180, 2)
        Me.txtNumeroDocumentoViajante.MaxLength = 40
        Me.txtNumeroDocumentoViajante.Name = "txtNumeroDocumentoViajante"
        Me.txtNumeroDocumentoViajante.Size = New System.Drawing.Size(335, 21)
        Me.txtNumeroDocumentoViajante.TabIndex = 14
        Me.txtNumeroDocumentoViajante.Tag = "DS_DOCUMENTO_VIAJANTE"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(19, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(143, 13)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Numero Documento Viajante"
        '
        'pnlTipoDocumentoViajante
        '
        Me.pnlTipoDocumentoViajante.Controls.Add(Me.txtTipoDocumentoViajante)
        Me.pnlTipoDocumentoViajante.Controls.Add(Me.btnTipoDocumentoViajante)
        Me.pnlTipoDocumentoViajante.Controls.Add(Me.lblTipoDocumentoViajante)
        Me.pnlTipoDocumentoViajante.Controls.Add(Me.Label164)
        Me.pnlTipoDocumentoViajante.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoDocumentoViajante.Location = New System.Drawing.Point(0, 340)
        Me.pnlTipoDocumentoViajante.Name = "pnlTipoDocumentoViajante"
        Me.pnlTipoDocumentoViajante.Size = New System.Drawing.Size(1328, 24)
        Me.pnlTipoDocumentoViajante.TabIndex = 13
        Me.pnlTipoDocumentoViajante.Tag = "tag_IEProdutor_Rural"
        '
        'txtTipoDocumentoViajante
        '
        Me.txtTipoDocumentoViajante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoDocumentoViajante.Location = New System.Drawing.Point(180, 2)
        Me.txtTipoDocumentoViajante.Name = "txtTipoDocumentoViajante"
        Me.txtTipoDocumentoViajante.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoDocumentoViajante.TabIndex = 13
        Me.txtTipoDocumentoViajante.Tag = "CD_TIPO_DOCUMENTO_VIAJANTE"
        Me.txtTipoDocumentoViajante.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnTipoDocumentoViajante
        '
        Me.btnTipoDocumentoViajante.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoDocumentoViajante.Location = New System.Drawing.Point(241, 1)
        Me.btnTipoDocumentoViajante.Name = "btnTipoDocumentoViajante"
        Me.btnTipoDocumentoViajante.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoDocumentoViajante.TabIndex = 195
        Me.btnTipoDocumentoViajante.TabStop = False
        Me.btnTipoDocumentoViajante.Tag = "tag_Tipo"
        Me.btnTipoDocumentoViajante.Text = "..."
        Me.btnTipoDocumentoViajante.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoDocumentoViajante.UseVisualStyleBackColor = True
        '
        'lblTipoDocumentoViajante
        '
        Me.lblTipoDocumentoViajante.AutoSize = True
        Me.lblTipoDocumentoViajante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDocumentoViajante.Location = New System.Drawing.Point(271, 6)
        Me.lblTipoDocumentoViajante.Name = "lblTipoDocumentoViajante"
        Me.lblTipoDocumentoViajante.Size = New System.Drawing.Size(98, 13)
        Me.lblTipoDocumentoViajante.TabIndex = 196
        Me.lblTipoDocumentoViajante.Tag = "DS_TIPO_DOCUMENTO"
        Me.lblTipoDocumentoViajante.Text = "Tipo documento"
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label164.Location = New System.Drawing.Point(36, 5)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(126, 13)
        Me.Label164.TabIndex = 193
        Me.Label164.Tag = ""
        Me.Label164.Text = "Tipo Documento Viajante"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtTelefone)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 316)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1328, 24)
        Me.Panel3.TabIndex = 17
        Me.Panel3.Tag = "tag_DtNascimento"
        '
        'txtTelefone
        '
        Me.txtTelefone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelefone.Location = New System.Drawing.Point(180, 2)
        Me.txtTelefone.MaxLength = 10
        Me.txtTelefone.Name = "txtTelefone"
        Me.txtTelefone.Size = New System.Drawing.Size(86, 21)
        Me.txtTelefone.TabIndex = 12
        Me.txtTelefone.Tag = "NR_TELEFONE"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(113, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(49, 13)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Telefone"
        '
        'pnlDDD
        '
        Me.pnlDDD.Controls.Add(Me.txtDDD)
        Me.pnlDDD.Controls.Add(Me.Label11)
        Me.pnlDDD.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDDD.Location = New System.Drawing.Point(0, 292)
        Me.pnlDDD.Name = "pnlDDD"
        Me.pnlDDD.Size = New System.Drawing.Size(1328, 24)
        Me.pnlDDD.TabIndex = 16
        Me.pnlDDD.Tag = "tag_DtNascimento"
        '
        'txtDDD
        '
        Me.txtDDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDDD.Location = New System.Drawing.Point(180, 2)
        Me.txtDDD.MaxLength = 10
        Me.txtDDD.Name = "txtDDD"
        Me.txtDDD.Size = New System.Drawing.Size(41, 21)
        Me.txtDDD.TabIndex = 12
        Me.txtDDD.Tag = "NR_DDD"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(134, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(28, 13)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "DDD"
        '
        'panel_DtNascimento
        '
        Me.panel_DtNascimento.Controls.Add(Me.txtDtNascimento)
        Me.panel_DtNascimento.Controls.Add(Me.Label8)
        Me.panel_DtNascimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_DtNascimento.Location = New System.Drawing.Point(0, 268)
        Me.panel_DtNascimento.Name = "panel_DtNascimento"
        Me.panel_DtNascimento.Size = New System.Drawing.Size(1328, 24)
        Me.panel_DtNascimento.TabIndex = 12
        Me.panel_DtNascimento.Tag = "tag_DtNascimento"
        '
        'txtDtNascimento
        '
        Me.txtDtNascimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtNascimento.Location = New System.Drawing.Point(180, 2)
        Me.txtDtNascimento.MaxLength = 10
        Me.txtDtNascimento.Name = "txtDtNascimento"
        Me.txtDtNascimento.Size = New System.Drawing.Size(85, 21)
        Me.txtDtNascimento.TabIndex = 12
        Me.txtDtNascimento.Tag = "DT_ANIVERSARIO"
        Me.txtDtNascimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(70, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Dt. Nascimento"
        '
        'pnlIE
        '
        Me.pnlIE.Controls.Add(Me.txtIE)
        Me.pnlIE.Controls.Add(Me.Label5)
        Me.pnlIE.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIE.Location = New System.Drawing.Point(0, 245)
        Me.pnlIE.Name = "pnlIE"
        Me.pnlIE.Size = New System.Drawing.Size(1328, 23)
        Me.pnlIE.TabIndex = 11
        Me.pnlIE.Tag = ""
        Me.pnlIE.Visible = False
        '
        'txtIE
        '
        Me.txtIE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIE.Location = New System.Drawing.Point(180, 2)
        Me.txtIE.MaxLength = 25
        Me.txtIE.Name = "txtIE"
        Me.txtIE.Size = New System.Drawing.Size(158, 21)
        Me.txtIE.TabIndex = 11
        Me.txtIE.Tag = "NR_IE"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(52, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Inscrição Estadual"
        '
        'panel_Bairro
        '
        Me.panel_Bairro.Controls.Add(Me.txtBairro)
        Me.panel_Bairro.Controls.Add(Me.Label12)
        Me.panel_Bairro.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Bairro.Location = New System.Drawing.Point(0, 219)
        Me.panel_Bairro.Name = "panel_Bairro"
        Me.panel_Bairro.Size = New System.Drawing.Size(1328, 26)
        Me.panel_Bairro.TabIndex = 10
        Me.panel_Bairro.Tag = ""
        '
        'txtBairro
        '
        Me.txtBairro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBairro.Location = New System.Drawing.Point(180, 3)
        Me.txtBairro.MaxLength = 40
        Me.txtBairro.Name = "txtBairro"
        Me.txtBairro.Size = New System.Drawing.Size(335, 21)
        Me.txtBairro.TabIndex = 10
        Me.txtBairro.Tag = "DS_BAIRRO"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(121, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 13)
        Me.Label12.TabIndex = 48
        Me.Label12.Text = "Bairro"
        '
        'pnael_Numero
        '
        Me.pnael_Numero.Controls.Add(Me.txtNumero)
        Me.pnael_Numero.Controls.Add(Me.Label16)
        Me.pnael_Numero.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnael_Numero.Location = New System.Drawing.Point(0, 196)
        Me.pnael_Numero.Name = "pnael_Numero"
        Me.pnael_Numero.Size = New System.Drawing.Size(1328, 23)
        Me.pnael_Numero.TabIndex = 9
        Me.pnael_Numero.Tag = ""
        '
        'txtNumero
        '
        Me.txtNumero.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumero.Location = New System.Drawing.Point(180, 2)
        Me.txtNumero.MaxLength = 9
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(60, 21)
        Me.txtNumero.TabIndex = 9
        Me.txtNumero.Tag = "NR_NUMERO"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(111, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(51, 13)
        Me.Label16.TabIndex = 40
        Me.Label16.Text = "Número"
        '
        'panel_Endereco
        '
        Me.panel_Endereco.Controls.Add(Me.btnBuscarCep)
        Me.panel_Endereco.Controls.Add(Me.txtEndereco)
        Me.panel_Endereco.Controls.Add(Me.Label17)
        Me.panel_Endereco.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Endereco.Location = New System.Drawing.Point(0, 171)
        Me.panel_Endereco.Name = "panel_Endereco"
        Me.panel_Endereco.Size = New System.Drawing.Size(1328, 25)
        Me.panel_Endereco.TabIndex = 8
        Me.panel_Endereco.Tag = ""
        '
        'btnBuscarCep
        '
        Me.btnBuscarCep.Enabled = False
        Me.btnBuscarCep.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarCep.Location = New System.Drawing.Point(712, 2)
        Me.btnBuscarCep.Name = "btnBuscarCep"
        Me.btnBuscarCep.Size = New System.Drawing.Size(76, 23)
        Me.btnBuscarCep.TabIndex = 40
        Me.btnBuscarCep.TabStop = False
        Me.btnBuscarCep.Tag = ""
        Me.btnBuscarCep.Text = "Buscar CEP"
        Me.btnBuscarCep.UseVisualStyleBackColor = True
        '
        'txtEndereco
        '
        Me.txtEndereco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndereco.Location = New System.Drawing.Point(180, 3)
        Me.txtEndereco.MaxLength = 60
        Me.txtEndereco.Name = "txtEndereco"
        Me.txtEndereco.Size = New System.Drawing.Size(532, 21)
        Me.txtEndereco.TabIndex = 8
        Me.txtEndereco.Tag = "DS_ENDERECO"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(103, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 13)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "Endereço"
        '
        'panel_Cidade
        '
        Me.panel_Cidade.Controls.Add(Me.txtCidade)
        Me.panel_Cidade.Controls.Add(Me.lblCidade)
        Me.panel_Cidade.Controls.Add(Me.btnCidade)
        Me.panel_Cidade.Controls.Add(Me.Label35)
        Me.panel_Cidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Cidade.Location = New System.Drawing.Point(0, 148)
        Me.panel_Cidade.Name = "panel_Cidade"
        Me.panel_Cidade.Size = New System.Drawing.Size(1328, 23)
        Me.panel_Cidade.TabIndex = 7
        Me.panel_Cidade.Tag = ""
        '
        'txtCidade
        '
        Me.txtCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCidade.Location = New System.Drawing.Point(180, 2)
        Me.txtCidade.Name = "txtCidade"
        Me.txtCidade.Size = New System.Drawing.Size(60, 21)
        Me.txtCidade.TabIndex = 7
        Me.txtCidade.Tag = "CD_CIDADE"
        Me.txtCidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCidade
        '
        Me.lblCidade.AutoSize = True
        Me.lblCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCidade.Location = New System.Drawing.Point(267, 6)
        Me.lblCidade.Name = "lblCidade"
        Me.lblCidade.Size = New System.Drawing.Size(49, 13)
        Me.lblCidade.TabIndex = 9
        Me.lblCidade.Tag = "DS_CIDADE"
        Me.lblCidade.Text = "CIDADE"
        '
        'btnCidade
        '
        Me.btnCidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCidade.Location = New System.Drawing.Point(240, 1)
        Me.btnCidade.Name = "btnCidade"
        Me.btnCidade.Size = New System.Drawing.Size(25, 23)
        Me.btnCidade.TabIndex = 2
        Me.btnCidade.TabStop = False
        Me.btnCidade.Text = "..."
        Me.btnCidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCidade.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(117, 6)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(45, 13)
        Me.Label35.TabIndex = 98
        Me.Label35.Text = "Cidade"
        '
        'pnlCep
        '
        Me.pnlCep.Controls.Add(Me.txtCEP)
        Me.pnlCep.Controls.Add(Me.Label10)
        Me.pnlCep.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCep.Location = New System.Drawing.Point(0, 124)
        Me.pnlCep.Name = "pnlCep"
        Me.pnlCep.Size = New System.Drawing.Size(1328, 24)
        Me.pnlCep.TabIndex = 6
        Me.pnlCep.Tag = ""
        '
        'txtCEP
        '
        Me.txtCEP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCEP.Location = New System.Drawing.Point(180, 2)
        Me.txtCEP.MaxLength = 8
        Me.txtCEP.Name = "txtCEP"
        Me.txtCEP.Size = New System.Drawing.Size(60, 21)
        Me.txtCEP.TabIndex = 6
        Me.txtCEP.Tag = "NR_CEP"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(135, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "CEP"
        '
        'pnlFilial
        '
        Me.pnlFilial.Controls.Add(Me.txtFilial)
        Me.pnlFilial.Controls.Add(Me.Label2)
        Me.pnlFilial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilial.Location = New System.Drawing.Point(0, 100)
        Me.pnlFilial.Name = "pnlFilial"
        Me.pnlFilial.Size = New System.Drawing.Size(1328, 24)
        Me.pnlFilial.TabIndex = 5
        Me.pnlFilial.Tag = ""
        Me.pnlFilial.Visible = False
        '
        'txtFilial
        '
        Me.txtFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilial.Location = New System.Drawing.Point(180, 2)
        Me.txtFilial.Name = "txtFilial"
        Me.txtFilial.Size = New System.Drawing.Size(60, 21)
        Me.txtFilial.TabIndex = 5
        Me.txtFilial.Tag = "CD_FILIAL"
        Me.txtFilial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(130, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Filial"
        '
        'pnlCpfCnpj
        '
        Me.pnlCpfCnpj.Controls.Add(Me.txtNrCpfCnpj)
        Me.pnlCpfCnpj.Controls.Add(Me.Label3)
        Me.pnlCpfCnpj.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCpfCnpj.Location = New System.Drawing.Point(0, 77)
        Me.pnlCpfCnpj.Name = "pnlCpfCnpj"
        Me.pnlCpfCnpj.Size = New System.Drawing.Size(1328, 23)
        Me.pnlCpfCnpj.TabIndex = 4
        Me.pnlCpfCnpj.Tag = ""
        '
        'txtNrCpfCnpj
        '
        Me.txtNrCpfCnpj.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNrCpfCnpj.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNrCpfCnpj.Location = New System.Drawing.Point(180, 2)
        Me.txtNrCpfCnpj.MaxLength = 14
        Me.txtNrCpfCnpj.Name = "txtNrCpfCnpj"
        Me.txtNrCpfCnpj.Size = New System.Drawing.Size(116, 21)
        Me.txtNrCpfCnpj.TabIndex = 4
        Me.txtNrCpfCnpj.Tag = "NR_CPFCNPJ"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(103, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "CNPJ/CPF"
        '
        'pnlNomeFantasia
        '
        Me.pnlNomeFantasia.Controls.Add(Me.txtFantasia)
        Me.pnlNomeFantasia.Controls.Add(Me.Label7)
        Me.pnlNomeFantasia.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNomeFantasia.Location = New System.Drawing.Point(0, 54)
        Me.pnlNomeFantasia.Name = "pnlNomeFantasia"
        Me.pnlNomeFantasia.Size = New System.Drawing.Size(1328, 23)
        Me.pnlNomeFantasia.TabIndex = 3
        Me.pnlNomeFantasia.Tag = ""
        '
        'txtFantasia
        '
        Me.txtFantasia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFantasia.Location = New System.Drawing.Point(180, 1)
        Me.txtFantasia.MaxLength = 100
        Me.txtFantasia.Name = "txtFantasia"
        Me.txtFantasia.Size = New System.Drawing.Size(532, 21)
        Me.txtFantasia.TabIndex = 3
        Me.txtFantasia.Tag = "DS_FANTASIA"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(73, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Nome Fantasia"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtEntidade)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1328, 26)
        Me.Panel1.TabIndex = 2
        Me.Panel1.Tag = ""
        Me.Panel1.Visible = False
        '
        'txtEntidade
        '
        Me.txtEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntidade.Location = New System.Drawing.Point(180, 2)
        Me.txtEntidade.MaxLength = 100
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(532, 21)
        Me.txtEntidade.TabIndex = 2
        Me.txtEntidade.Tag = "DS_ENTIDADE"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(85, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Razão Social"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cbEstrangeiro)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.txtCodigo)
        Me.Panel4.Controls.Add(Me.lblCod)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1328, 28)
        Me.Panel4.TabIndex = 1
        Me.Panel4.Tag = ""
        '
        'cbEstrangeiro
        '
        Me.cbEstrangeiro.AutoSize = True
        Me.cbEstrangeiro.Location = New System.Drawing.Point(303, 8)
        Me.cbEstrangeiro.Name = "cbEstrangeiro"
        Me.cbEstrangeiro.Size = New System.Drawing.Size(79, 17)
        Me.cbEstrangeiro.TabIndex = 316
        Me.cbEstrangeiro.Text = "Estrangeiro"
        Me.cbEstrangeiro.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(118, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(180, 6)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigo.TabIndex = 1
        Me.txtCodigo.Tag = "CD_ENTIDADE"
        '
        'lblCod
        '
        Me.lblCod.AutoSize = True
        Me.lblCod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCod.Location = New System.Drawing.Point(245, 10)
        Me.lblCod.Name = "lblCod"
        Me.lblCod.Size = New System.Drawing.Size(42, 13)
        Me.lblCod.TabIndex = 1
        Me.lblCod.Tag = "CD_ENTIDADE"
        Me.lblCod.Text = "00000"
        Me.lblCod.Visible = False
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Cabecalho.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1328, 2)
        Me.pnl_Cabecalho.TabIndex = 4
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1326, 22)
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
        Me.lbl_DtCadastro.Tag = "DT_CADASTRO"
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
        Me.lbl_Usuario.Tag = "CD_USUARIO"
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
        Me.lbl_DtAtualizacao.Tag = "DT_ATUALIZACAO"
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
        Me.lbl_UsuarioAt.Tag = "CD_USUARIOAT"
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'barMenu
        '
        Me.barMenu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnPesquisar, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator2})
        Me.barMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.barMenu.Location = New System.Drawing.Point(0, 0)
        Me.barMenu.Name = "barMenu"
        Me.barMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.barMenu.Size = New System.Drawing.Size(1328, 25)
        Me.barMenu.TabIndex = 3
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
        Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(23, 22)
        '
        'btnExcluir
        '
        Me.btnExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExcluir.Image = CType(resources.GetObject("btnExcluir.Image"), System.Drawing.Image)
        Me.btnExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(23, 22)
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
        '
        'btnSalvar
        '
        Me.btnSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSalvar.Image = CType(resources.GetObject("btnSalvar.Image"), System.Drawing.Image)
        Me.btnSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(23, 22)
        '
        'btnCancelar
        '
        Me.btnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        Me.btnInformacao.Text = "ToolStripButton4"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'FrmClientesRapido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1328, 552)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Controls.Add(Me.barMenu)
        Me.KeyPreview = True
        Me.Name = "FrmClientesRapido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Clientes Rapido"
        Me.pnl_Principal.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlNumeroDocumentoViajante.ResumeLayout(False)
        Me.pnlNumeroDocumentoViajante.PerformLayout()
        Me.pnlTipoDocumentoViajante.ResumeLayout(False)
        Me.pnlTipoDocumentoViajante.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlDDD.ResumeLayout(False)
        Me.pnlDDD.PerformLayout()
        Me.panel_DtNascimento.ResumeLayout(False)
        Me.panel_DtNascimento.PerformLayout()
        Me.pnlIE.ResumeLayout(False)
        Me.pnlIE.PerformLayout()
        Me.panel_Bairro.ResumeLayout(False)
        Me.panel_Bairro.PerformLayout()
        Me.pnael_Numero.ResumeLayout(False)
        Me.pnael_Numero.PerformLayout()
        Me.panel_Endereco.ResumeLayout(False)
        Me.panel_Endereco.PerformLayout()
        Me.panel_Cidade.ResumeLayout(False)
        Me.panel_Cidade.PerformLayout()
        Me.pnlCep.ResumeLayout(False)
        Me.pnlCep.PerformLayout()
        Me.pnlFilial.ResumeLayout(False)
        Me.pnlFilial.PerformLayout()
        Me.pnlCpfCnpj.ResumeLayout(False)
        Me.pnlCpfCnpj.PerformLayout()
        Me.pnlNomeFantasia.ResumeLayout(False)
        Me.pnlNomeFantasia.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.barMenu.ResumeLayout(False)
        Me.barMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
