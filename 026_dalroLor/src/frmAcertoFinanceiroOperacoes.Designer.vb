Partial Class frmAcertoFinanceiroOperacoes
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcertoFinanceiroOperacoes))
        Me.pnlDados = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlTitulosTerceiros = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblTabelaContabilTitulosTerceiros = New System.Windows.Forms.Label()
        Me.txtTabelaContabilTitulosTerceiros = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.btnTabelaContabilTitulosTerceiros = New System.Windows.Forms.Button()
        Me.lblHistoricoContabilTitulosTerceiros = New System.Windows.Forms.Label()
        Me.txtHistoricoContabilTitulosTerceiros = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.btnHistoricoContabilTitulosTerceiros = New System.Windows.Forms.Button()
        Me.lblContaContabilTituloTerceiros = New System.Windows.Forms.Label()
        Me.txtContaContabilTituloTerceiros = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.btnContaContabilTituloTerceiros = New System.Windows.Forms.Button()
        Me.lblCarteiraTituloTerceiros = New System.Windows.Forms.Label()
        Me.txtCarteiraTituloTerceiros = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnCarteiraTituloTerceiros = New System.Windows.Forms.Button()
        Me.pnlResgateCheques = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblHistoricoContabilResgate = New System.Windows.Forms.Label()
        Me.txtHistoricoContabilResgate = New System.Windows.Forms.TextBox()
        Me.txtContaCorrenteResgate = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.btnContaCorrenteResgate = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.btnHistoricoContabilResgate = New System.Windows.Forms.Button()
        Me.lblContaCorrenteResgate = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblHistoricoContabilLancamentoDiario = New System.Windows.Forms.Label()
        Me.txtContaContabilLancamentoDiario = New System.Windows.Forms.TextBox()
        Me.txtHistoricoContabilLancamentoDiario = New System.Windows.Forms.TextBox()
        Me.btnContaContabilLancamentoDiario = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btnHistoricoContabilLancamentoDiario = New System.Windows.Forms.Button()
        Me.lblContaContabilLancamentoDiario = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblContaContabilSaidaTroco = New System.Windows.Forms.Label()
        Me.txtContaContabilSaidaTroco = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnContaContabilSaidaTroco = New System.Windows.Forms.Button()
        Me.lblHistoricoContabilTroco = New System.Windows.Forms.Label()
        Me.txtHistoricoContabilTroco = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnHistoricoContabilTroco = New System.Windows.Forms.Button()
        Me.lblContaContabilTroco = New System.Windows.Forms.Label()
        Me.txtContaContabilTroco = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btnContaContabilTroco = New System.Windows.Forms.Button()
        Me.txtLimiteTroco = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbMovimentacoesPermitidas = New System.Windows.Forms.ComboBox()
        Me.lblSituacaoTitulo = New System.Windows.Forms.Label()
        Me.lblFiliaisPermitidas = New System.Windows.Forms.Label()
        Me.txtRestringirSituacaoTitulo = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnRestringirSituacaoTitulo = New System.Windows.Forms.Button()
        Me.txtFiliaisPermitidas = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnFiliaisPermitidas = New System.Windows.Forms.Button()
        Me.txtTabelaContabil = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnTabelaContabil = New System.Windows.Forms.Button()
        Me.lblTabelaContabil = New System.Windows.Forms.Label()
        Me.txtHistoricoContabil = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnHistoricoContabil = New System.Windows.Forms.Button()
        Me.lblHistoricoContabil = New System.Windows.Forms.Label()
        Me.txtContaContabil = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnContaContabil = New System.Windows.Forms.Button()
        Me.lblContaContabil = New System.Windows.Forms.Label()
        Me.txtMoeda = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnMoeda = New System.Windows.Forms.Button()
        Me.lblMoeda = New System.Windows.Forms.Label()
        Me.txtContaCorrente = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnContaCorrente = New System.Windows.Forms.Button()
        Me.lblContaCorrente = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbTipoOperacao = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbAtivo = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.lbkDescricaoPais = New System.Windows.Forms.Label()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlDados.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.pnlTitulosTerceiros.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlResgateCheques.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlDados
        '
        Me.pnlDados.Controls.Add(Me.FlowLayoutPanel1)
        Me.pnlDados.Controls.Add(Me.GroupBox3)
        Me.pnlDados.Controls.Add(Me.GroupBox2)
        Me.pnlDados.Controls.Add(Me.cmbMovimentacoesPermitidas)
        Me.pnlDados.Controls.Add(Me.lblSituacaoTitulo)
        Me.pnlDados.Controls.Add(Me.lblFiliaisPermitidas)
        Me.pnlDados.Controls.Add(Me.txtRestringirSituacaoTitulo)
        Me.pnlDados.Controls.Add(Me.Label19)
        Me.pnlDados.Controls.Add(Me.btnRestringirSituacaoTitulo)
        Me.pnlDados.Controls.Add(Me.txtFiliaisPermitidas)
        Me.pnlDados.Controls.Add(Me.Label16)
        Me.pnlDados.Controls.Add(Me.btnFiliaisPermitidas)
        Me.pnlDados.Controls.Add(Me.txtTabelaContabil)
        Me.pnlDados.Controls.Add(Me.Label14)
        Me.pnlDados.Controls.Add(Me.btnTabelaContabil)
        Me.pnlDados.Controls.Add(Me.lblTabelaContabil)
        Me.pnlDados.Controls.Add(Me.txtHistoricoContabil)
        Me.pnlDados.Controls.Add(Me.Label12)
        Me.pnlDados.Controls.Add(Me.btnHistoricoContabil)
        Me.pnlDados.Controls.Add(Me.lblHistoricoContabil)
        Me.pnlDados.Controls.Add(Me.txtContaContabil)
        Me.pnlDados.Controls.Add(Me.Label9)
        Me.pnlDados.Controls.Add(Me.btnContaContabil)
        Me.pnlDados.Controls.Add(Me.lblContaContabil)
        Me.pnlDados.Controls.Add(Me.txtMoeda)
        Me.pnlDados.Controls.Add(Me.Label7)
        Me.pnlDados.Controls.Add(Me.btnMoeda)
        Me.pnlDados.Controls.Add(Me.lblMoeda)
        Me.pnlDados.Controls.Add(Me.txtContaCorrente)
        Me.pnlDados.Controls.Add(Me.Label5)
        Me.pnlDados.Controls.Add(Me.btnContaCorrente)
        Me.pnlDados.Controls.Add(Me.lblContaCorrente)
        Me.pnlDados.Controls.Add(Me.Label4)
        Me.pnlDados.Controls.Add(Me.cmbTipoOperacao)
        Me.pnlDados.Controls.Add(Me.Label3)
        Me.pnlDados.Controls.Add(Me.cmbAtivo)
        Me.pnlDados.Controls.Add(Me.Label2)
        Me.pnlDados.Controls.Add(Me.txtEmpresa)
        Me.pnlDados.Controls.Add(Me.lbkDescricaoPais)
        Me.pnlDados.Controls.Add(Me.txtDescricao)
        Me.pnlDados.Controls.Add(Me.Label10)
        Me.pnlDados.Controls.Add(Me.lblEmpresa)
        Me.pnlDados.Controls.Add(Me.txtCodigo)
        Me.pnlDados.Controls.Add(Me.Label1)
        Me.pnlDados.Location = New System.Drawing.Point(0, 50)
        Me.pnlDados.Name = "pnlDados"
        Me.pnlDados.Size = New System.Drawing.Size(875, 775)
        Me.pnlDados.TabIndex = 263
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlTitulosTerceiros)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlResgateCheques)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 534)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(875, 235)
        Me.FlowLayoutPanel1.TabIndex = 312
        '
        'pnlTitulosTerceiros
        '
        Me.pnlTitulosTerceiros.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTitulosTerceiros.Controls.Add(Me.GroupBox1)
        Me.pnlTitulosTerceiros.Location = New System.Drawing.Point(3, 3)
        Me.pnlTitulosTerceiros.Name = "pnlTitulosTerceiros"
        Me.pnlTitulosTerceiros.Size = New System.Drawing.Size(861, 139)
        Me.pnlTitulosTerceiros.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTabelaContabilTitulosTerceiros)
        Me.GroupBox1.Controls.Add(Me.txtTabelaContabilTitulosTerceiros)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.btnTabelaContabilTitulosTerceiros)
        Me.GroupBox1.Controls.Add(Me.lblHistoricoContabilTitulosTerceiros)
        Me.GroupBox1.Controls.Add(Me.txtHistoricoContabilTitulosTerceiros)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.btnHistoricoContabilTitulosTerceiros)
        Me.GroupBox1.Controls.Add(Me.lblContaContabilTituloTerceiros)
        Me.GroupBox1.Controls.Add(Me.txtContaContabilTituloTerceiros)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.btnContaContabilTituloTerceiros)
        Me.GroupBox1.Controls.Add(Me.lblCarteiraTituloTerceiros)
        Me.GroupBox1.Controls.Add(Me.txtCarteiraTituloTerceiros)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.btnCarteiraTituloTerceiros)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(861, 139)
        Me.GroupBox1.TabIndex = 327
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configurações Para Titulos de Terceiros"
        '
        'lblTabelaContabilTitulosTerceiros
        '
        Me.lblTabelaContabilTitulosTerceiros.AutoSize = True
        Me.lblTabelaContabilTitulosTerceiros.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTabelaContabilTitulosTerceiros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaContabilTitulosTerceiros.Location = New System.Drawing.Point(265, 96)
        Me.lblTabelaContabilTitulosTerceiros.Name = "lblTabelaContabilTitulosTerceiros"
        Me.lblTabelaContabilTitulosTerceiros.Size = New System.Drawing.Size(94, 13)
        Me.lblTabelaContabilTitulosTerceiros.TabIndex = 341
        Me.lblTabelaContabilTitulosTerceiros.Tag = "DS_TABELA_CONTABIL_TITULO_TERCEIRO"
        Me.lblTabelaContabilTitulosTerceiros.Text = "Tabela Contábil"
        '
        'txtTabelaContabilTitulosTerceiros
        '
        Me.txtTabelaContabilTitulosTerceiros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaContabilTitulosTerceiros.Location = New System.Drawing.Point(178, 91)
        Me.txtTabelaContabilTitulosTerceiros.MaxLength = 9
        Me.txtTabelaContabilTitulosTerceiros.Name = "txtTabelaContabilTitulosTerceiros"
        Me.txtTabelaContabilTitulosTerceiros.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaContabilTitulosTerceiros.TabIndex = 338
        Me.txtTabelaContabilTitulosTerceiros.Tag = "CD_TABELA_CONTABIL_TITULO_TERCEIRO"
        Me.txtTabelaContabilTitulosTerceiros.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label27.Location = New System.Drawing.Point(83, 95)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(81, 13)
        Me.Label27.TabIndex = 340
        Me.Label27.Tag = ""
        Me.Label27.Text = "Tabela Contábil"
        '
        'btnTabelaContabilTitulosTerceiros
        '
        Me.btnTabelaContabilTitulosTerceiros.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabilTitulosTerceiros.Location = New System.Drawing.Point(238, 90)
        Me.btnTabelaContabilTitulosTerceiros.Name = "btnTabelaContabilTitulosTerceiros"
        Me.btnTabelaContabilTitulosTerceiros.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabilTitulosTerceiros.TabIndex = 339
        Me.btnTabelaContabilTitulosTerceiros.Tag = ""
        Me.btnTabelaContabilTitulosTerceiros.Text = "..."
        Me.btnTabelaContabilTitulosTerceiros.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabilTitulosTerceiros.UseVisualStyleBackColor = True
        '
        'lblHistoricoContabilTitulosTerceiros
        '
        Me.lblHistoricoContabilTitulosTerceiros.AutoSize = True
        Me.lblHistoricoContabilTitulosTerceiros.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHistoricoContabilTitulosTerceiros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHistoricoContabilTitulosTerceiros.Location = New System.Drawing.Point(265, 72)
        Me.lblHistoricoContabilTitulosTerceiros.Name = "lblHistoricoContabilTitulosTerceiros"
        Me.lblHistoricoContabilTitulosTerceiros.Size = New System.Drawing.Size(106, 13)
        Me.lblHistoricoContabilTitulosTerceiros.TabIndex = 337
        Me.lblHistoricoContabilTitulosTerceiros.Tag = "DS_HISTORICO_CONTABIL_TITULO_TERCEIRO"
        Me.lblHistoricoContabilTitulosTerceiros.Text = "Histórico Contábil"
        '
        'txtHistoricoContabilTitulosTerceiros
        '
        Me.txtHistoricoContabilTitulosTerceiros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricoContabilTitulosTerceiros.Location = New System.Drawing.Point(178, 67)
        Me.txtHistoricoContabilTitulosTerceiros.MaxLength = 9
        Me.txtHistoricoContabilTitulosTerceiros.Name = "txtHistoricoContabilTitulosTerceiros"
        Me.txtHistoricoContabilTitulosTerceiros.Size = New System.Drawing.Size(60, 21)
        Me.txtHistoricoContabilTitulosTerceiros.TabIndex = 334
        Me.txtHistoricoContabilTitulosTerceiros.Tag = "CD_HISTORICO_CONTABIL_TITULO_TERCEIRO"
        Me.txtHistoricoContabilTitulosTerceiros.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label25.Location = New System.Drawing.Point(74, 71)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(90, 13)
        Me.Label25.TabIndex = 336
        Me.Label25.Tag = ""
        Me.Label25.Text = "Histórico Contábil"
        '
        'btnHistoricoContabilTitulosTerceiros
        '
        Me.btnHistoricoContabilTitulosTerceiros.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHistoricoContabilTitulosTerceiros.Location = New System.Drawing.Point(238, 66)
        Me.btnHistoricoContabilTitulosTerceiros.Name = "btnHistoricoContabilTitulosTerceiros"
        Me.btnHistoricoContabilTitulosTerceiros.Size = New System.Drawing.Size(25, 23)
        Me.btnHistoricoContabilTitulosTerceiros.TabIndex = 335
        Me.btnHistoricoContabilTitulosTerceiros.Tag = ""
        Me.btnHistoricoContabilTitulosTerceiros.Text = "..."
        Me.btnHistoricoContabilTitulosTerceiros.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHistoricoContabilTitulosTerceiros.UseVisualStyleBackColor = True
        '
        'lblContaContabilTituloTerceiros
        '
        Me.lblContaContabilTituloTerceiros.AutoSize = True
        Me.lblContaContabilTituloTerceiros.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContaContabilTituloTerceiros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaContabilTituloTerceiros.Location = New System.Drawing.Point(265, 48)
        Me.lblContaContabilTituloTerceiros.Name = "lblContaContabilTituloTerceiros"
        Me.lblContaContabilTituloTerceiros.Size = New System.Drawing.Size(133, 13)
        Me.lblContaContabilTituloTerceiros.TabIndex = 333
        Me.lblContaContabilTituloTerceiros.Tag = "DS_CONTA_CONTABIL_TITULO_TERCEIRO"
        Me.lblContaContabilTituloTerceiros.Text = "Conta Contábil Crédito"
        '
        'txtContaContabilTituloTerceiros
        '
        Me.txtContaContabilTituloTerceiros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaContabilTituloTerceiros.Location = New System.Drawing.Point(178, 43)
        Me.txtContaContabilTituloTerceiros.MaxLength = 9
        Me.txtContaContabilTituloTerceiros.Name = "txtContaContabilTituloTerceiros"
        Me.txtContaContabilTituloTerceiros.Size = New System.Drawing.Size(60, 21)
        Me.txtContaContabilTituloTerceiros.TabIndex = 330
        Me.txtContaContabilTituloTerceiros.Tag = "CD_CONTA_CONTABIL_TITULO_TERCEIRO"
        Me.txtContaContabilTituloTerceiros.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label23.Location = New System.Drawing.Point(48, 47)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(116, 13)
        Me.Label23.TabIndex = 332
        Me.Label23.Tag = ""
        Me.Label23.Text = "Conta Contábil Crédito"
        '
        'btnContaContabilTituloTerceiros
        '
        Me.btnContaContabilTituloTerceiros.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaContabilTituloTerceiros.Location = New System.Drawing.Point(238, 42)
        Me.btnContaContabilTituloTerceiros.Name = "btnContaContabilTituloTerceiros"
        Me.btnContaContabilTituloTerceiros.Size = New System.Drawing.Size(25, 23)
        Me.btnContaContabilTituloTerceiros.TabIndex = 331
        Me.btnContaContabilTituloTerceiros.Tag = ""
        Me.btnContaContabilTituloTerceiros.Text = "..."
        Me.btnContaContabilTituloTerceiros.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaContabilTituloTerceiros.UseVisualStyleBackColor = True
        '
        'lblCarteiraTituloTerceiros
        '
        Me.lblCarteiraTituloTerceiros.AutoSize = True
        Me.lblCarteiraTituloTerceiros.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCarteiraTituloTerceiros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarteiraTituloTerceiros.Location = New System.Drawing.Point(265, 24)
        Me.lblCarteiraTituloTerceiros.Name = "lblCarteiraTituloTerceiros"
        Me.lblCarteiraTituloTerceiros.Size = New System.Drawing.Size(53, 13)
        Me.lblCarteiraTituloTerceiros.TabIndex = 329
        Me.lblCarteiraTituloTerceiros.Tag = "DS_CARTEIRA"
        Me.lblCarteiraTituloTerceiros.Text = "Carteira"
        '
        'txtCarteiraTituloTerceiros
        '
        Me.txtCarteiraTituloTerceiros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteiraTituloTerceiros.Location = New System.Drawing.Point(178, 19)
        Me.txtCarteiraTituloTerceiros.MaxLength = 9
        Me.txtCarteiraTituloTerceiros.Name = "txtCarteiraTituloTerceiros"
        Me.txtCarteiraTituloTerceiros.Size = New System.Drawing.Size(60, 21)
        Me.txtCarteiraTituloTerceiros.TabIndex = 326
        Me.txtCarteiraTituloTerceiros.Tag = "CD_CARTEIRA_TITULO_TERCEIRO"
        Me.txtCarteiraTituloTerceiros.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label20.Location = New System.Drawing.Point(118, 23)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(46, 13)
        Me.Label20.TabIndex = 328
        Me.Label20.Tag = ""
        Me.Label20.Text = "Carteira"
        '
        'btnCarteiraTituloTerceiros
        '
        Me.btnCarteiraTituloTerceiros.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteiraTituloTerceiros.Location = New System.Drawing.Point(238, 18)
        Me.btnCarteiraTituloTerceiros.Name = "btnCarteiraTituloTerceiros"
        Me.btnCarteiraTituloTerceiros.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteiraTituloTerceiros.TabIndex = 327
        Me.btnCarteiraTituloTerceiros.Tag = ""
        Me.btnCarteiraTituloTerceiros.Text = "..."
        Me.btnCarteiraTituloTerceiros.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteiraTituloTerceiros.UseVisualStyleBackColor = True
        '
        'pnlResgateCheques
        '
        Me.pnlResgateCheques.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlResgateCheques.Controls.Add(Me.GroupBox4)
        Me.pnlResgateCheques.Location = New System.Drawing.Point(3, 148)
        Me.pnlResgateCheques.Name = "pnlResgateCheques"
        Me.pnlResgateCheques.Size = New System.Drawing.Size(861, 83)
        Me.pnlResgateCheques.TabIndex = 4
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblHistoricoContabilResgate)
        Me.GroupBox4.Controls.Add(Me.txtHistoricoContabilResgate)
        Me.GroupBox4.Controls.Add(Me.txtContaCorrenteResgate)
        Me.GroupBox4.Controls.Add(Me.Label31)
        Me.GroupBox4.Controls.Add(Me.btnContaCorrenteResgate)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.btnHistoricoContabilResgate)
        Me.GroupBox4.Controls.Add(Me.lblContaCorrenteResgate)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(861, 83)
        Me.GroupBox4.TabIndex = 328
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Configurações Para Resgate de Cheques"
        '
        'lblHistoricoContabilResgate
        '
        Me.lblHistoricoContabilResgate.AutoSize = True
        Me.lblHistoricoContabilResgate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHistoricoContabilResgate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHistoricoContabilResgate.Location = New System.Drawing.Point(265, 49)
        Me.lblHistoricoContabilResgate.Name = "lblHistoricoContabilResgate"
        Me.lblHistoricoContabilResgate.Size = New System.Drawing.Size(106, 13)
        Me.lblHistoricoContabilResgate.TabIndex = 321
        Me.lblHistoricoContabilResgate.Tag = "DS_HISTORICO_CONTABIL_RESGATE"
        Me.lblHistoricoContabilResgate.Text = "Histórico Contábil"
        '
        'txtHistoricoContabilResgate
        '
        Me.txtHistoricoContabilResgate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricoContabilResgate.Location = New System.Drawing.Point(178, 44)
        Me.txtHistoricoContabilResgate.MaxLength = 9
        Me.txtHistoricoContabilResgate.Name = "txtHistoricoContabilResgate"
        Me.txtHistoricoContabilResgate.Size = New System.Drawing.Size(60, 21)
        Me.txtHistoricoContabilResgate.TabIndex = 318
        Me.txtHistoricoContabilResgate.Tag = "CD_HISTORICO_CONTABIL_RESGATE"
        Me.txtHistoricoContabilResgate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtContaCorrenteResgate
        '
        Me.txtContaCorrenteResgate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaCorrenteResgate.Location = New System.Drawing.Point(178, 20)
        Me.txtContaCorrenteResgate.MaxLength = 9
        Me.txtContaCorrenteResgate.Name = "txtContaCorrenteResgate"
        Me.txtContaCorrenteResgate.Size = New System.Drawing.Size(60, 21)
        Me.txtContaCorrenteResgate.TabIndex = 310
        Me.txtContaCorrenteResgate.Tag = "CD_CONTA_CORRENTE_RESGATE"
        Me.txtContaCorrenteResgate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label31.Location = New System.Drawing.Point(74, 48)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(90, 13)
        Me.Label31.TabIndex = 320
        Me.Label31.Tag = ""
        Me.Label31.Text = "Histórico Contábil"
        '
        'btnContaCorrenteResgate
        '
        Me.btnContaCorrenteResgate.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaCorrenteResgate.Location = New System.Drawing.Point(238, 19)
        Me.btnContaCorrenteResgate.Name = "btnContaCorrenteResgate"
        Me.btnContaCorrenteResgate.Size = New System.Drawing.Size(25, 23)
        Me.btnContaCorrenteResgate.TabIndex = 311
        Me.btnContaCorrenteResgate.Tag = ""
        Me.btnContaCorrenteResgate.Text = "..."
        Me.btnContaCorrenteResgate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaCorrenteResgate.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label35.Location = New System.Drawing.Point(39, 24)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(125, 13)
        Me.Label35.TabIndex = 312
        Me.Label35.Tag = ""
        Me.Label35.Text = "Conta Corrente Resgate"
        '
        'btnHistoricoContabilResgate
        '
        Me.btnHistoricoContabilResgate.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHistoricoContabilResgate.Location = New System.Drawing.Point(238, 43)
        Me.btnHistoricoContabilResgate.Name = "btnHistoricoContabilResgate"
        Me.btnHistoricoContabilResgate.Size = New System.Drawing.Size(25, 23)
        Me.btnHistoricoContabilResgate.TabIndex = 319
        Me.btnHistoricoContabilResgate.Tag = ""
        Me.btnHistoricoContabilResgate.Text = "..."
        Me.btnHistoricoContabilResgate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHistoricoContabilResgate.UseVisualStyleBackColor = True
        '
        'lblContaCorrenteResgate
        '
        Me.lblContaCorrenteResgate.AutoSize = True
        Me.lblContaCorrenteResgate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContaCorrenteResgate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaCorrenteResgate.Location = New System.Drawing.Point(265, 25)
        Me.lblContaCorrenteResgate.Name = "lblContaCorrenteResgate"
        Me.lblContaCorrenteResgate.Size = New System.Drawing.Size(93, 13)
        Me.lblContaCorrenteResgate.TabIndex = 313
        Me.lblContaCorrenteResgate.Tag = "DS_CONTA_CORRENTE_RESGATE"
        Me.lblContaCorrenteResgate.Text = "Conta Corrente"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblHistoricoContabilLancamentoDiario)
        Me.GroupBox3.Controls.Add(Me.txtContaContabilLancamentoDiario)
        Me.GroupBox3.Controls.Add(Me.txtHistoricoContabilLancamentoDiario)
        Me.GroupBox3.Controls.Add(Me.btnContaContabilLancamentoDiario)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.btnHistoricoContabilLancamentoDiario)
        Me.GroupBox3.Controls.Add(Me.lblContaContabilLancamentoDiario)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 457)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(861, 75)
        Me.GroupBox3.TabIndex = 311
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Configurações para Lançamentos Diários"
        '
        'lblHistoricoContabilLancamentoDiario
        '
        Me.lblHistoricoContabilLancamentoDiario.AutoSize = True
        Me.lblHistoricoContabilLancamentoDiario.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHistoricoContabilLancamentoDiario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHistoricoContabilLancamentoDiario.Location = New System.Drawing.Point(265, 49)
        Me.lblHistoricoContabilLancamentoDiario.Name = "lblHistoricoContabilLancamentoDiario"
        Me.lblHistoricoContabilLancamentoDiario.Size = New System.Drawing.Size(106, 13)
        Me.lblHistoricoContabilLancamentoDiario.TabIndex = 313
        Me.lblHistoricoContabilLancamentoDiario.Tag = "DS_HISTORICO_CONTABIL_LANCAMENTO_DIARIO"
        Me.lblHistoricoContabilLancamentoDiario.Text = "Histórico Contábil"
        '
        'txtContaContabilLancamentoDiario
        '
        Me.txtContaContabilLancamentoDiario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaContabilLancamentoDiario.Location = New System.Drawing.Point(178, 20)
        Me.txtContaContabilLancamentoDiario.MaxLength = 9
        Me.txtContaContabilLancamentoDiario.Name = "txtContaContabilLancamentoDiario"
        Me.txtContaContabilLancamentoDiario.Size = New System.Drawing.Size(60, 21)
        Me.txtContaContabilLancamentoDiario.TabIndex = 306
        Me.txtContaContabilLancamentoDiario.Tag = "CD_CONTA_CONTABIL_LANCAMENTO_DIARIO"
        Me.txtContaContabilLancamentoDiario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHistoricoContabilLancamentoDiario
        '
        Me.txtHistoricoContabilLancamentoDiario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricoContabilLancamentoDiario.Location = New System.Drawing.Point(178, 44)
        Me.txtHistoricoContabilLancamentoDiario.MaxLength = 9
        Me.txtHistoricoContabilLancamentoDiario.Name = "txtHistoricoContabilLancamentoDiario"
        Me.txtHistoricoContabilLancamentoDiario.Size = New System.Drawing.Size(60, 21)
        Me.txtHistoricoContabilLancamentoDiario.TabIndex = 310
        Me.txtHistoricoContabilLancamentoDiario.Tag = "CD_HISTORICO_CONTABIL_LANCAMENTO_DIARIO"
        Me.txtHistoricoContabilLancamentoDiario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnContaContabilLancamentoDiario
        '
        Me.btnContaContabilLancamentoDiario.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaContabilLancamentoDiario.Location = New System.Drawing.Point(238, 19)
        Me.btnContaContabilLancamentoDiario.Name = "btnContaContabilLancamentoDiario"
        Me.btnContaContabilLancamentoDiario.Size = New System.Drawing.Size(25, 23)
        Me.btnContaContabilLancamentoDiario.TabIndex = 307
        Me.btnContaContabilLancamentoDiario.Tag = ""
        Me.btnContaContabilLancamentoDiario.Text = "..."
        Me.btnContaContabilLancamentoDiario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaContabilLancamentoDiario.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(74, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 13)
        Me.Label8.TabIndex = 312
        Me.Label8.Tag = ""
        Me.Label8.Text = "Histórico Contábil"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label22.Location = New System.Drawing.Point(45, 24)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(119, 13)
        Me.Label22.TabIndex = 308
        Me.Label22.Tag = ""
        Me.Label22.Text = "Conta Contábil Entrada"
        '
        'btnHistoricoContabilLancamentoDiario
        '
        Me.btnHistoricoContabilLancamentoDiario.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHistoricoContabilLancamentoDiario.Location = New System.Drawing.Point(238, 43)
        Me.btnHistoricoContabilLancamentoDiario.Name = "btnHistoricoContabilLancamentoDiario"
        Me.btnHistoricoContabilLancamentoDiario.Size = New System.Drawing.Size(25, 23)
        Me.btnHistoricoContabilLancamentoDiario.TabIndex = 311
        Me.btnHistoricoContabilLancamentoDiario.Tag = ""
        Me.btnHistoricoContabilLancamentoDiario.Text = "..."
        Me.btnHistoricoContabilLancamentoDiario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHistoricoContabilLancamentoDiario.UseVisualStyleBackColor = True
        '
        'lblContaContabilLancamentoDiario
        '
        Me.lblContaContabilLancamentoDiario.AutoSize = True
        Me.lblContaContabilLancamentoDiario.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContaContabilLancamentoDiario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaContabilLancamentoDiario.Location = New System.Drawing.Point(265, 25)
        Me.lblContaContabilLancamentoDiario.Name = "lblContaContabilLancamentoDiario"
        Me.lblContaContabilLancamentoDiario.Size = New System.Drawing.Size(133, 13)
        Me.lblContaContabilLancamentoDiario.TabIndex = 309
        Me.lblContaContabilLancamentoDiario.Tag = "DS_CONTA_CONTABIL_LANCAMENTO_DIARIO"
        Me.lblContaContabilLancamentoDiario.Text = "Conta Contábil Crédito"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblContaContabilSaidaTroco)
        Me.GroupBox2.Controls.Add(Me.txtContaContabilSaidaTroco)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.btnContaContabilSaidaTroco)
        Me.GroupBox2.Controls.Add(Me.lblHistoricoContabilTroco)
        Me.GroupBox2.Controls.Add(Me.txtHistoricoContabilTroco)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.btnHistoricoContabilTroco)
        Me.GroupBox2.Controls.Add(Me.lblContaContabilTroco)
        Me.GroupBox2.Controls.Add(Me.txtContaContabilTroco)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.btnContaContabilTroco)
        Me.GroupBox2.Controls.Add(Me.txtLimiteTroco)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 331)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(861, 125)
        Me.GroupBox2.TabIndex = 310
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Configurações para Troco"
        '
        'lblContaContabilSaidaTroco
        '
        Me.lblContaContabilSaidaTroco.AutoSize = True
        Me.lblContaContabilSaidaTroco.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContaContabilSaidaTroco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaContabilSaidaTroco.Location = New System.Drawing.Point(265, 46)
        Me.lblContaContabilSaidaTroco.Name = "lblContaContabilSaidaTroco"
        Me.lblContaContabilSaidaTroco.Size = New System.Drawing.Size(120, 13)
        Me.lblContaContabilSaidaTroco.TabIndex = 309
        Me.lblContaContabilSaidaTroco.Tag = "DS_CONTA_CONTABIL_TROCO_SAIDA"
        Me.lblContaContabilSaidaTroco.Text = "Conta Contábi Saida"
        '
        'txtContaContabilSaidaTroco
        '
        Me.txtContaContabilSaidaTroco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaContabilSaidaTroco.Location = New System.Drawing.Point(178, 41)
        Me.txtContaContabilSaidaTroco.MaxLength = 9
        Me.txtContaContabilSaidaTroco.Name = "txtContaContabilSaidaTroco"
        Me.txtContaContabilSaidaTroco.Size = New System.Drawing.Size(60, 21)
        Me.txtContaContabilSaidaTroco.TabIndex = 306
        Me.txtContaContabilSaidaTroco.Tag = "CD_CONTA_CONTABIL_TROCO_SAIDA"
        Me.txtContaContabilSaidaTroco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(56, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(107, 13)
        Me.Label11.TabIndex = 308
        Me.Label11.Tag = ""
        Me.Label11.Text = "Conta Contábil Saida"
        '
        'btnContaContabilSaidaTroco
        '
        Me.btnContaContabilSaidaTroco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaContabilSaidaTroco.Location = New System.Drawing.Point(238, 40)
        Me.btnContaContabilSaidaTroco.Name = "btnContaContabilSaidaTroco"
        Me.btnContaContabilSaidaTroco.Size = New System.Drawing.Size(25, 23)
        Me.btnContaContabilSaidaTroco.TabIndex = 307
        Me.btnContaContabilSaidaTroco.Tag = ""
        Me.btnContaContabilSaidaTroco.Text = "..."
        Me.btnContaContabilSaidaTroco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaContabilSaidaTroco.UseVisualStyleBackColor = True
        '
        'lblHistoricoContabilTroco
        '
        Me.lblHistoricoContabilTroco.AutoSize = True
        Me.lblHistoricoContabilTroco.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHistoricoContabilTroco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHistoricoContabilTroco.Location = New System.Drawing.Point(265, 70)
        Me.lblHistoricoContabilTroco.Name = "lblHistoricoContabilTroco"
        Me.lblHistoricoContabilTroco.Size = New System.Drawing.Size(106, 13)
        Me.lblHistoricoContabilTroco.TabIndex = 305
        Me.lblHistoricoContabilTroco.Tag = "DS_HISTORICO_CONTABIL_TROCO"
        Me.lblHistoricoContabilTroco.Text = "Histórico Contábil"
        '
        'txtHistoricoContabilTroco
        '
        Me.txtHistoricoContabilTroco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricoContabilTroco.Location = New System.Drawing.Point(178, 65)
        Me.txtHistoricoContabilTroco.MaxLength = 9
        Me.txtHistoricoContabilTroco.Name = "txtHistoricoContabilTroco"
        Me.txtHistoricoContabilTroco.Size = New System.Drawing.Size(60, 21)
        Me.txtHistoricoContabilTroco.TabIndex = 302
        Me.txtHistoricoContabilTroco.Tag = "CD_HISTORICO_CONTABIL_TROCO"
        Me.txtHistoricoContabilTroco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label13.Location = New System.Drawing.Point(73, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 13)
        Me.Label13.TabIndex = 304
        Me.Label13.Tag = ""
        Me.Label13.Text = "Histórico Contábil"
        '
        'btnHistoricoContabilTroco
        '
        Me.btnHistoricoContabilTroco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHistoricoContabilTroco.Location = New System.Drawing.Point(238, 65)
        Me.btnHistoricoContabilTroco.Name = "btnHistoricoContabilTroco"
        Me.btnHistoricoContabilTroco.Size = New System.Drawing.Size(25, 22)
        Me.btnHistoricoContabilTroco.TabIndex = 303
        Me.btnHistoricoContabilTroco.Tag = ""
        Me.btnHistoricoContabilTroco.Text = "..."
        Me.btnHistoricoContabilTroco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHistoricoContabilTroco.UseVisualStyleBackColor = True
        '
        'lblContaContabilTroco
        '
        Me.lblContaContabilTroco.AutoSize = True
        Me.lblContaContabilTroco.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContaContabilTroco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaContabilTroco.Location = New System.Drawing.Point(265, 22)
        Me.lblContaContabilTroco.Name = "lblContaContabilTroco"
        Me.lblContaContabilTroco.Size = New System.Drawing.Size(133, 13)
        Me.lblContaContabilTroco.TabIndex = 301
        Me.lblContaContabilTroco.Tag = "DS_CONTA_CONTABIL_TROCO"
        Me.lblContaContabilTroco.Text = "Conta Contábil Crédito"
        '
        'txtContaContabilTroco
        '
        Me.txtContaContabilTroco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaContabilTroco.Location = New System.Drawing.Point(178, 17)
        Me.txtContaContabilTroco.MaxLength = 9
        Me.txtContaContabilTroco.Name = "txtContaContabilTroco"
        Me.txtContaContabilTroco.Size = New System.Drawing.Size(60, 21)
        Me.txtContaContabilTroco.TabIndex = 298
        Me.txtContaContabilTroco.Tag = "CD_CONTA_CONTABIL_TROCO"
        Me.txtContaContabilTroco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label17.Location = New System.Drawing.Point(44, 21)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(119, 13)
        Me.Label17.TabIndex = 300
        Me.Label17.Tag = ""
        Me.Label17.Text = "Conta Contábil Entrada"
        '
        'btnContaContabilTroco
        '
        Me.btnContaContabilTroco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaContabilTroco.Location = New System.Drawing.Point(238, 16)
        Me.btnContaContabilTroco.Name = "btnContaContabilTroco"
        Me.btnContaContabilTroco.Size = New System.Drawing.Size(25, 23)
        Me.btnContaContabilTroco.TabIndex = 299
        Me.btnContaContabilTroco.Tag = ""
        Me.btnContaContabilTroco.Text = "..."
        Me.btnContaContabilTroco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaContabilTroco.UseVisualStyleBackColor = True
        '
        'txtLimiteTroco
        '
        Me.txtLimiteTroco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLimiteTroco.Location = New System.Drawing.Point(178, 89)
        Me.txtLimiteTroco.MaxLength = 9
        Me.txtLimiteTroco.Name = "txtLimiteTroco"
        Me.txtLimiteTroco.Size = New System.Drawing.Size(85, 21)
        Me.txtLimiteTroco.TabIndex = 297
        Me.txtLimiteTroco.Tag = "VL_LIMITE_TROCO"
        Me.txtLimiteTroco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label18.Location = New System.Drawing.Point(53, 93)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 13)
        Me.Label18.TabIndex = 298
        Me.Label18.Tag = ""
        Me.Label18.Text = "% Limite de Troco"
        '
        'cmbMovimentacoesPermitidas
        '
        Me.cmbMovimentacoesPermitidas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMovimentacoesPermitidas.FormattingEnabled = True
        Me.cmbMovimentacoesPermitidas.Items.AddRange(New Object() {"Resgate de Cheques", "Caixa/Conta Corrente", "Cheque Recebidos", "Títulos de Terceiros"})
        Me.cmbMovimentacoesPermitidas.Location = New System.Drawing.Point(181, 136)
        Me.cmbMovimentacoesPermitidas.Name = "cmbMovimentacoesPermitidas"
        Me.cmbMovimentacoesPermitidas.Size = New System.Drawing.Size(176, 21)
        Me.cmbMovimentacoesPermitidas.TabIndex = 305
        Me.cmbMovimentacoesPermitidas.Tag = "NR_TIPO_MOVIMENTACAO"
        '
        'lblSituacaoTitulo
        '
        Me.lblSituacaoTitulo.AutoSize = True
        Me.lblSituacaoTitulo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSituacaoTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacaoTitulo.Location = New System.Drawing.Point(268, 308)
        Me.lblSituacaoTitulo.Name = "lblSituacaoTitulo"
        Me.lblSituacaoTitulo.Size = New System.Drawing.Size(126, 13)
        Me.lblSituacaoTitulo.TabIndex = 304
        Me.lblSituacaoTitulo.Tag = "DS_Situacao"
        Me.lblSituacaoTitulo.Text = "Situacoes Permitidas"
        '
        'lblFiliaisPermitidas
        '
        Me.lblFiliaisPermitidas.AutoSize = True
        Me.lblFiliaisPermitidas.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFiliaisPermitidas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiliaisPermitidas.Location = New System.Drawing.Point(268, 285)
        Me.lblFiliaisPermitidas.Name = "lblFiliaisPermitidas"
        Me.lblFiliaisPermitidas.Size = New System.Drawing.Size(102, 13)
        Me.lblFiliaisPermitidas.TabIndex = 303
        Me.lblFiliaisPermitidas.Tag = "DS_FILIAL"
        Me.lblFiliaisPermitidas.Text = "Filiais Permitidas"
        '
        'txtRestringirSituacaoTitulo
        '
        Me.txtRestringirSituacaoTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRestringirSituacaoTitulo.Location = New System.Drawing.Point(181, 304)
        Me.txtRestringirSituacaoTitulo.MaxLength = 9
        Me.txtRestringirSituacaoTitulo.Name = "txtRestringirSituacaoTitulo"
        Me.txtRestringirSituacaoTitulo.Size = New System.Drawing.Size(60, 21)
        Me.txtRestringirSituacaoTitulo.TabIndex = 299
        Me.txtRestringirSituacaoTitulo.Tag = "Tag"
        Me.txtRestringirSituacaoTitulo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label19.Location = New System.Drawing.Point(25, 308)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(141, 13)
        Me.Label19.TabIndex = 301
        Me.Label19.Tag = ""
        Me.Label19.Text = "Restringir Situação do Título"
        '
        'btnRestringirSituacaoTitulo
        '
        Me.btnRestringirSituacaoTitulo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRestringirSituacaoTitulo.Location = New System.Drawing.Point(241, 303)
        Me.btnRestringirSituacaoTitulo.Name = "btnRestringirSituacaoTitulo"
        Me.btnRestringirSituacaoTitulo.Size = New System.Drawing.Size(25, 23)
        Me.btnRestringirSituacaoTitulo.TabIndex = 300
        Me.btnRestringirSituacaoTitulo.Tag = ""
        Me.btnRestringirSituacaoTitulo.Text = "..."
        Me.btnRestringirSituacaoTitulo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRestringirSituacaoTitulo.UseVisualStyleBackColor = True
        '
        'txtFiliaisPermitidas
        '
        Me.txtFiliaisPermitidas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFiliaisPermitidas.Location = New System.Drawing.Point(181, 280)
        Me.txtFiliaisPermitidas.MaxLength = 9
        Me.txtFiliaisPermitidas.Name = "txtFiliaisPermitidas"
        Me.txtFiliaisPermitidas.Size = New System.Drawing.Size(60, 21)
        Me.txtFiliaisPermitidas.TabIndex = 293
        Me.txtFiliaisPermitidas.Tag = "tag"
        Me.txtFiliaisPermitidas.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label16.Location = New System.Drawing.Point(64, 284)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(102, 13)
        Me.Label16.TabIndex = 295
        Me.Label16.Tag = ""
        Me.Label16.Text = "Filiais Permitidas"
        '
        'btnFiliaisPermitidas
        '
        Me.btnFiliaisPermitidas.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFiliaisPermitidas.Location = New System.Drawing.Point(241, 279)
        Me.btnFiliaisPermitidas.Name = "btnFiliaisPermitidas"
        Me.btnFiliaisPermitidas.Size = New System.Drawing.Size(25, 23)
        Me.btnFiliaisPermitidas.TabIndex = 294
        Me.btnFiliaisPermitidas.Tag = ""
        Me.btnFiliaisPermitidas.Text = "..."
        Me.btnFiliaisPermitidas.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFiliaisPermitidas.UseVisualStyleBackColor = True
        '
        'txtTabelaContabil
        '
        Me.txtTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaContabil.Location = New System.Drawing.Point(181, 256)
        Me.txtTabelaContabil.MaxLength = 9
        Me.txtTabelaContabil.Name = "txtTabelaContabil"
        Me.txtTabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaContabil.TabIndex = 289
        Me.txtTabelaContabil.Tag = "CD_TABELA_CONTABIL"
        Me.txtTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(85, 260)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 291
        Me.Label14.Tag = ""
        Me.Label14.Text = "Tabela Contábil"
        '
        'btnTabelaContabil
        '
        Me.btnTabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabil.Location = New System.Drawing.Point(241, 255)
        Me.btnTabelaContabil.Name = "btnTabelaContabil"
        Me.btnTabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabil.TabIndex = 290
        Me.btnTabelaContabil.Tag = ""
        Me.btnTabelaContabil.Text = "..."
        Me.btnTabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabil.UseVisualStyleBackColor = True
        '
        'lblTabelaContabil
        '
        Me.lblTabelaContabil.AutoSize = True
        Me.lblTabelaContabil.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaContabil.Location = New System.Drawing.Point(268, 260)
        Me.lblTabelaContabil.Name = "lblTabelaContabil"
        Me.lblTabelaContabil.Size = New System.Drawing.Size(94, 13)
        Me.lblTabelaContabil.TabIndex = 292
        Me.lblTabelaContabil.Tag = "DS_TABELA_CONTABIL"
        Me.lblTabelaContabil.Text = "Tabela Contábil"
        '
        'txtHistoricoContabil
        '
        Me.txtHistoricoContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricoContabil.Location = New System.Drawing.Point(181, 232)
        Me.txtHistoricoContabil.MaxLength = 9
        Me.txtHistoricoContabil.Name = "txtHistoricoContabil"
        Me.txtHistoricoContabil.Size = New System.Drawing.Size(60, 21)
        Me.txtHistoricoContabil.TabIndex = 285
        Me.txtHistoricoContabil.Tag = "CD_HISTORICO_CONTABIL"
        Me.txtHistoricoContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(60, 236)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(106, 13)
        Me.Label12.TabIndex = 287
        Me.Label12.Tag = ""
        Me.Label12.Text = "Histórico Contábil"
        '
        'btnHistoricoContabil
        '
        Me.btnHistoricoContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHistoricoContabil.Location = New System.Drawing.Point(241, 231)
        Me.btnHistoricoContabil.Name = "btnHistoricoContabil"
        Me.btnHistoricoContabil.Size = New System.Drawing.Size(25, 23)
        Me.btnHistoricoContabil.TabIndex = 286
        Me.btnHistoricoContabil.Tag = ""
        Me.btnHistoricoContabil.Text = "..."
        Me.btnHistoricoContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHistoricoContabil.UseVisualStyleBackColor = True
        '
        'lblHistoricoContabil
        '
        Me.lblHistoricoContabil.AutoSize = True
        Me.lblHistoricoContabil.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHistoricoContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHistoricoContabil.Location = New System.Drawing.Point(268, 236)
        Me.lblHistoricoContabil.Name = "lblHistoricoContabil"
        Me.lblHistoricoContabil.Size = New System.Drawing.Size(106, 13)
        Me.lblHistoricoContabil.TabIndex = 288
        Me.lblHistoricoContabil.Tag = "DS_HISTORICO_CONTABIL"
        Me.lblHistoricoContabil.Text = "Histórico Contábil"
        '
        'txtContaContabil
        '
        Me.txtContaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaContabil.Location = New System.Drawing.Point(181, 208)
        Me.txtContaContabil.MaxLength = 9
        Me.txtContaContabil.Name = "txtContaContabil"
        Me.txtContaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txtContaContabil.TabIndex = 281
        Me.txtContaContabil.Tag = "CD_CONTA_CONTABIL"
        Me.txtContaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(88, 212)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 13)
        Me.Label9.TabIndex = 283
        Me.Label9.Tag = ""
        Me.Label9.Text = "Conta Contábil"
        '
        'btnContaContabil
        '
        Me.btnContaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaContabil.Location = New System.Drawing.Point(241, 207)
        Me.btnContaContabil.Name = "btnContaContabil"
        Me.btnContaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btnContaContabil.TabIndex = 282
        Me.btnContaContabil.Tag = ""
        Me.btnContaContabil.Text = "..."
        Me.btnContaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaContabil.UseVisualStyleBackColor = True
        '
        'lblContaContabil
        '
        Me.lblContaContabil.AutoSize = True
        Me.lblContaContabil.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaContabil.Location = New System.Drawing.Point(268, 212)
        Me.lblContaContabil.Name = "lblContaContabil"
        Me.lblContaContabil.Size = New System.Drawing.Size(89, 13)
        Me.lblContaContabil.TabIndex = 284
        Me.lblContaContabil.Tag = "DS_CONTA_CONTABIL"
        Me.lblContaContabil.Text = "Conta Contábil"
        '
        'txtMoeda
        '
        Me.txtMoeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMoeda.Location = New System.Drawing.Point(181, 184)
        Me.txtMoeda.MaxLength = 9
        Me.txtMoeda.Name = "txtMoeda"
        Me.txtMoeda.Size = New System.Drawing.Size(60, 21)
        Me.txtMoeda.TabIndex = 277
        Me.txtMoeda.Tag = "CD_MOEDA"
        Me.txtMoeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(121, 188)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 279
        Me.Label7.Tag = ""
        Me.Label7.Text = "Moeda"
        '
        'btnMoeda
        '
        Me.btnMoeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoeda.Location = New System.Drawing.Point(241, 183)
        Me.btnMoeda.Name = "btnMoeda"
        Me.btnMoeda.Size = New System.Drawing.Size(25, 23)
        Me.btnMoeda.TabIndex = 278
        Me.btnMoeda.Tag = ""
        Me.btnMoeda.Text = "..."
        Me.btnMoeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMoeda.UseVisualStyleBackColor = True
        '
        'lblMoeda
        '
        Me.lblMoeda.AutoSize = True
        Me.lblMoeda.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMoeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMoeda.Location = New System.Drawing.Point(268, 188)
        Me.lblMoeda.Name = "lblMoeda"
        Me.lblMoeda.Size = New System.Drawing.Size(45, 13)
        Me.lblMoeda.TabIndex = 280
        Me.lblMoeda.Tag = "DS_MOEDA"
        Me.lblMoeda.Text = "Moeda"
        '
        'txtContaCorrente
        '
        Me.txtContaCorrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaCorrente.Location = New System.Drawing.Point(181, 160)
        Me.txtContaCorrente.MaxLength = 9
        Me.txtContaCorrente.Name = "txtContaCorrente"
        Me.txtContaCorrente.Size = New System.Drawing.Size(60, 21)
        Me.txtContaCorrente.TabIndex = 273
        Me.txtContaCorrente.Tag = "CD_CONTA_CORRENTE"
        Me.txtContaCorrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(73, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 13)
        Me.Label5.TabIndex = 275
        Me.Label5.Tag = ""
        Me.Label5.Text = "Conta Corrente"
        '
        'btnContaCorrente
        '
        Me.btnContaCorrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaCorrente.Location = New System.Drawing.Point(241, 159)
        Me.btnContaCorrente.Name = "btnContaCorrente"
        Me.btnContaCorrente.Size = New System.Drawing.Size(25, 23)
        Me.btnContaCorrente.TabIndex = 274
        Me.btnContaCorrente.Tag = ""
        Me.btnContaCorrente.Text = "..."
        Me.btnContaCorrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaCorrente.UseVisualStyleBackColor = True
        '
        'lblContaCorrente
        '
        Me.lblContaCorrente.AutoSize = True
        Me.lblContaCorrente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContaCorrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaCorrente.Location = New System.Drawing.Point(268, 164)
        Me.lblContaCorrente.Name = "lblContaCorrente"
        Me.lblContaCorrente.Size = New System.Drawing.Size(93, 13)
        Me.lblContaCorrente.TabIndex = 276
        Me.lblContaCorrente.Tag = "DS_CONTA_CORRENTE"
        Me.lblContaCorrente.Text = "Conta Corrente"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(48, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 272
        Me.Label4.Tag = ""
        Me.Label4.Text = "Tipo Movimentação"
        '
        'cmbTipoOperacao
        '
        Me.cmbTipoOperacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoOperacao.FormattingEnabled = True
        Me.cmbTipoOperacao.Items.AddRange(New Object() {"Pagamento", "Recebimento"})
        Me.cmbTipoOperacao.Location = New System.Drawing.Point(181, 112)
        Me.cmbTipoOperacao.Name = "cmbTipoOperacao"
        Me.cmbTipoOperacao.Size = New System.Drawing.Size(102, 21)
        Me.cmbTipoOperacao.TabIndex = 268
        Me.cmbTipoOperacao.Tag = "X_TIPO"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(61, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 13)
        Me.Label3.TabIndex = 267
        Me.Label3.Tag = ""
        Me.Label3.Text = "Tipo da Operação"
        '
        'cmbAtivo
        '
        Me.cmbAtivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAtivo.FormattingEnabled = True
        Me.cmbAtivo.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmbAtivo.Location = New System.Drawing.Point(181, 88)
        Me.cmbAtivo.Name = "cmbAtivo"
        Me.cmbAtivo.Size = New System.Drawing.Size(60, 21)
        Me.cmbAtivo.TabIndex = 266
        Me.cmbAtivo.Tag = "X_ATIVO"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(129, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 265
        Me.Label2.Tag = ""
        Me.Label2.Text = "Ativo"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmpresa.Location = New System.Drawing.Point(181, 40)
        Me.txtEmpresa.MaxLength = 9
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(60, 21)
        Me.txtEmpresa.TabIndex = 3
        Me.txtEmpresa.Tag = "CD_EMPRESA"
        Me.txtEmpresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbkDescricaoPais
        '
        Me.lbkDescricaoPais.AutoSize = True
        Me.lbkDescricaoPais.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbkDescricaoPais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbkDescricaoPais.Location = New System.Drawing.Point(111, 44)
        Me.lbkDescricaoPais.Name = "lbkDescricaoPais"
        Me.lbkDescricaoPais.Size = New System.Drawing.Size(56, 13)
        Me.lbkDescricaoPais.TabIndex = 96
        Me.lbkDescricaoPais.Tag = ""
        Me.lbkDescricaoPais.Text = "Empresa"
        '
        'txtDescricao
        '
        Me.txtDescricao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricao.Location = New System.Drawing.Point(181, 64)
        Me.txtDescricao.MaxLength = 120
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(570, 21)
        Me.txtDescricao.TabIndex = 2
        Me.txtDescricao.Tag = "DS_DESCRICAO"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(105, 67)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 81
        Me.Label10.Tag = ""
        Me.Label10.Text = "Descrição"
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmpresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.Location = New System.Drawing.Point(244, 44)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(56, 13)
        Me.lblEmpresa.TabIndex = 97
        Me.lblEmpresa.Tag = "DS_EMPRESA"
        Me.lblEmpresa.Text = "Empresa"
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(181, 16)
        Me.txtCodigo.MaxLength = 9
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigo.TabIndex = 1
        Me.txtCodigo.Tag = "CD_OPERACAO"
        Me.txtCodigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(122, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnPesquisar, Me.separador2, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(875, 25)
        Me.bar_Menu.TabIndex = 264
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Enabled = False
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Enabled = False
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
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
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
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(875, 22)
        Me.stb_Usuarios.TabIndex = 265
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(94, 17)
        Me.ed_DtCadastro.Text = "Adicionado em: "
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
        Me.lbl_Usuario.Tag = "DS_USUARIO_CADASTRO"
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
        Me.lbl_UsuarioAt.Tag = "DS_USUARIO_ATUALIZACAO"
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'frmAcertoFinanceiroOperacoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(875, 828)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.pnlDados)
        Me.Name = "frmAcertoFinanceiroOperacoes"
        Me.Text = "Cadastro de Operações"
        Me.pnlDados.ResumeLayout(False)
        Me.pnlDados.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.pnlTitulosTerceiros.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlResgateCheques.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
