Partial Class FrmEmpresaIntegracaoConfiguracao
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEmpresaIntegracaoConfiguracao))
        Me.PnlDados = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbImportarLancamentos = New System.Windows.Forms.ComboBox()
        Me.cmbAgruparDuplicatasCartao = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtFormaPagamentoLancamentos = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnFormaPagamentoLancamentos = New System.Windows.Forms.Button()
        Me.lblFormaPagamentoLancamentos = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.gbxCartao = New System.Windows.Forms.GroupBox()
        Me.txtFormaPagamentoValeCombustivel = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnFormaPagamentoValeCombustivel = New System.Windows.Forms.Button()
        Me.lblFormaPagamentoValeCombustivel = New System.Windows.Forms.Label()
        Me.txtFormaPagamentoValePresente = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.brnFormaPagamentoValePresente = New System.Windows.Forms.Button()
        Me.lblFormaPagamentoValePresente = New System.Windows.Forms.Label()
        Me.txtFormaPagamentoValeRefeicao = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnFormaPagamentoValeRefeicao = New System.Windows.Forms.Button()
        Me.lblFormaPagamentoValeRefeicao = New System.Windows.Forms.Label()
        Me.txtFormaPagamentoValeAlimentacao = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnFormaPagamentoValeAlimentacao = New System.Windows.Forms.Button()
        Me.lblFormaPagamentoValeAlimentacao = New System.Windows.Forms.Label()
        Me.txtFormaPagamentoCartaoDebito = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnFormaPagamentoCartaoDebito = New System.Windows.Forms.Button()
        Me.lblFormaPagamentoCartaoDebito = New System.Windows.Forms.Label()
        Me.txtFormaPagamentoCartaoCredito = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnFormaPagamentoCartaoCredito = New System.Windows.Forms.Button()
        Me.lblFormaPagamentoCartaoCredito = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.gbxDuplicatasFiscais = New System.Windows.Forms.GroupBox()
        Me.cmbAtualizarTitulos = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.gbxContasReceber = New System.Windows.Forms.GroupBox()
        Me.txtContaReceberCarteiraPadrao = New System.Windows.Forms.TextBox()
        Me.lbContaReceberCarteiraPadrao = New System.Windows.Forms.Label()
        Me.btnContaReceberCarteiraPadrao = New System.Windows.Forms.Button()
        Me.lblContaReceberCarteiraPadrao = New System.Windows.Forms.Label()
        Me.txtContaReceberFormaPagamentoPadrao = New System.Windows.Forms.TextBox()
        Me.lbContaReceberFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.btnContaReceberFormaPagamentoPadrao = New System.Windows.Forms.Button()
        Me.lblContaReceberFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.gbxContasPagar = New System.Windows.Forms.GroupBox()
        Me.txtContaPagarCarteiraPadrao = New System.Windows.Forms.TextBox()
        Me.lbContaPagarCarteiraPadrao = New System.Windows.Forms.Label()
        Me.btnContaPagarCarteiraPadrao = New System.Windows.Forms.Button()
        Me.lblContaPagarCarteiraPadrao = New System.Windows.Forms.Label()
        Me.txtContaPagarFormaPagamentoPadrao = New System.Windows.Forms.TextBox()
        Me.lbContaPagarFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.btnContaPagarFormaPagamentoPadrao = New System.Windows.Forms.Button()
        Me.lblContaPagarFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.cmbImportarDuplicatasFiscais = New System.Windows.Forms.ComboBox()
        Me.lbTipoMovimentacao = New System.Windows.Forms.Label()
        Me.gbxTributos = New System.Windows.Forms.GroupBox()
        Me.gbxFolhaPagamento = New System.Windows.Forms.GroupBox()
        Me.txtFolhaPagamentoCarteiraPadrao = New System.Windows.Forms.TextBox()
        Me.lbFolhaPagamentoCarteiraPadrao = New System.Windows.Forms.Label()
        Me.btnFolhaPagamentoCarteiraPadrao = New System.Windows.Forms.Button()
        Me.lblFolhaPagamentoCarteiraPadrao = New System.Windows.Forms.Label()
        Me.txtFolhaPagamentoFormaPagamentoPadrao = New System.Windows.Forms.TextBox()
        Me.lbFolhaPagamentoFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.btnFolhaPagamentoFormaPagamentoPadrao = New System.Windows.Forms.Button()
        Me.lblFolhaPagamentoFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.txtFolhaPagamentoEntidadePadrao = New System.Windows.Forms.TextBox()
        Me.lbFolhaPagamentoEntidadePadrao = New System.Windows.Forms.Label()
        Me.btnFolhaPagamentoEntidadePadrao = New System.Windows.Forms.Button()
        Me.lblFolhaPagamentoEntidadePadrao = New System.Windows.Forms.Label()
        Me.gbxFgts = New System.Windows.Forms.GroupBox()
        Me.txtFgtsCarteiraPadrao = New System.Windows.Forms.TextBox()
        Me.lbFgtsCarteiraPadrao = New System.Windows.Forms.Label()
        Me.btnFgtsCarteiraPadrao = New System.Windows.Forms.Button()
        Me.lblFgtsCarteiraPadrao = New System.Windows.Forms.Label()
        Me.txtFgtsFormaPagamentoPadrao = New System.Windows.Forms.TextBox()
        Me.lbFgtsFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.btnFgtsFormaPagamentoPadrao = New System.Windows.Forms.Button()
        Me.lblFgtsFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.txtFgtsEntidadePadrao = New System.Windows.Forms.TextBox()
        Me.lbFgtsEntidadePadrao = New System.Windows.Forms.Label()
        Me.btnFgtsEntidadePadrao = New System.Windows.Forms.Button()
        Me.lblFgtsEntidadePadrao = New System.Windows.Forms.Label()
        Me.gbxGps = New System.Windows.Forms.GroupBox()
        Me.txtGpsCarteiraPadrao = New System.Windows.Forms.TextBox()
        Me.lbGpsCarteiraPadrao = New System.Windows.Forms.Label()
        Me.btnGpsCarteiraPadrao = New System.Windows.Forms.Button()
        Me.lblGpsCarteiraPadrao = New System.Windows.Forms.Label()
        Me.txtGpsFormaPagamentoPadrao = New System.Windows.Forms.TextBox()
        Me.lbGpsFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.btnGpsFormaPagamentoPadrao = New System.Windows.Forms.Button()
        Me.lblGpsFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.txtGpsEntidadePadrao = New System.Windows.Forms.TextBox()
        Me.lbGpsEntidadePadrao = New System.Windows.Forms.Label()
        Me.btnGpsEntidadePadrao = New System.Windows.Forms.Button()
        Me.lblGpsEntidadePadrao = New System.Windows.Forms.Label()
        Me.GbxSindicais = New System.Windows.Forms.GroupBox()
        Me.txtSindicaisCarteiraPadrao = New System.Windows.Forms.TextBox()
        Me.lbSindicaisCarteiraPadrao = New System.Windows.Forms.Label()
        Me.btnSindicaisCarteiraPadrao = New System.Windows.Forms.Button()
        Me.lblSindicaisCarteiraPadrao = New System.Windows.Forms.Label()
        Me.txtSindicaisFormaPagamentoPadrao = New System.Windows.Forms.TextBox()
        Me.lbSindicaisFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.btnSindicaisFormaPagamentoPadrao = New System.Windows.Forms.Button()
        Me.lblSindicaisFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.txtSinciaisEntidadePadrao = New System.Windows.Forms.TextBox()
        Me.lbSinciaisEntidadePadrao = New System.Windows.Forms.Label()
        Me.btnSinciaisEntidadePadrao = New System.Windows.Forms.Button()
        Me.lblSinciaisEntidadePadrao = New System.Windows.Forms.Label()
        Me.gbxMunicipais = New System.Windows.Forms.GroupBox()
        Me.txtMunicipaisCarteiraPadrao = New System.Windows.Forms.TextBox()
        Me.lbMunicipaisCarteiraPadrao = New System.Windows.Forms.Label()
        Me.btnMunicipaisCarteiraPadrao = New System.Windows.Forms.Button()
        Me.lblMunicipaisCarteiraPadrao = New System.Windows.Forms.Label()
        Me.txtMunicipaisFormaPagamentoPadrao = New System.Windows.Forms.TextBox()
        Me.lbMunicipaisFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.btnMunicipaisFormaPagamentoPadrao = New System.Windows.Forms.Button()
        Me.lblMunicipaisFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.txtMunicipaisEntidadePadrao = New System.Windows.Forms.TextBox()
        Me.lbMunicipaisEntidadePadrao = New System.Windows.Forms.Label()
        Me.btnMunicipaisEntidadePadrao = New System.Windows.Forms.Button()
        Me.lblMunicipaisEntidadePadrao = New System.Windows.Forms.Label()
        Me.gbxEstaduais = New System.Windows.Forms.GroupBox()
        Me.txtEstaduaisCarteiraPadrao = New System.Windows.Forms.TextBox()
        Me.lbEstaduaisCarteiraPadrao = New System.Windows.Forms.Label()
        Me.btnEstaduaisCarteiraPadrao = New System.Windows.Forms.Button()
        Me.lblEstaduaisCarteiraPadrao = New System.Windows.Forms.Label()
        Me.txtEstaduaisFormaPagamentoPadrao = New System.Windows.Forms.TextBox()
        Me.lbEstaduaisFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.btnEstaduaisFormaPagamentoPadrao = New System.Windows.Forms.Button()
        Me.lblEstaduaisFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.txtEstaduaisEntidadePadrao = New System.Windows.Forms.TextBox()
        Me.lbEstatuaisEntidadePadrao = New System.Windows.Forms.Label()
        Me.btnEstatuaisEntidadePadrao = New System.Windows.Forms.Button()
        Me.lblEstaduaisEntidadePadrao = New System.Windows.Forms.Label()
        Me.gbxFederais = New System.Windows.Forms.GroupBox()
        Me.txtFederaisCarteiraPadrao = New System.Windows.Forms.TextBox()
        Me.lbFederaisCarteiraPadrao = New System.Windows.Forms.Label()
        Me.btnFederaisCarteiraPadrao = New System.Windows.Forms.Button()
        Me.lblFederaisCarteiraPadrao = New System.Windows.Forms.Label()
        Me.txtFederaisFormaPagamentoPadrao = New System.Windows.Forms.TextBox()
        Me.lbFederaisFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.btnFederaisFormaPagamentoPadrao = New System.Windows.Forms.Button()
        Me.lblFederaisFormaPagamentoPadrao = New System.Windows.Forms.Label()
        Me.txtFederaisEntidadePadrao = New System.Windows.Forms.TextBox()
        Me.lbFederaisEntidadePadrao = New System.Windows.Forms.Label()
        Me.btnFederaisEntidadePadrao = New System.Windows.Forms.Button()
        Me.lblFederaisEntidadePadrao = New System.Windows.Forms.Label()
        Me.gbxGerais = New System.Windows.Forms.GroupBox()
        Me.txtGeraisFilial = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDataInicialIntegracao = New System.Windows.Forms.TextBox()
        Me.labelDataRecebimento = New System.Windows.Forms.Label()
        Me.txtGeraisHoraIntegracaoDiaria = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbDescricaoCiclo = New System.Windows.Forms.Label()
        Me.txtGeraisEmpresa = New System.Windows.Forms.TextBox()
        Me.lbGeraisEmpresa = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lbCodigo = New System.Windows.Forms.Label()
        Me.cmbGeraisIntegracaoAutomatizada = New System.Windows.Forms.ComboBox()
        Me.lbGeraisIntegracaoAutomatizada = New System.Windows.Forms.Label()
        Me.txtGeraisPeriodoCicloIntegracao = New System.Windows.Forms.TextBox()
        Me.lbGeraisPeriodoCicloIntegracao = New System.Windows.Forms.Label()
        Me.txtGeraisConexaoIntegracao = New System.Windows.Forms.TextBox()
        Me.lbGeraisConexaoIntegracao = New System.Windows.Forms.Label()
        Me.btnGeraisConexaoIntegracao = New System.Windows.Forms.Button()
        Me.lblGeraisConexaoIntegracao = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.pnlMenu = New System.Windows.Forms.Panel()
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.PnlDados.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbxCartao.SuspendLayout()
        Me.gbxDuplicatasFiscais.SuspendLayout()
        Me.gbxContasReceber.SuspendLayout()
        Me.gbxContasPagar.SuspendLayout()
        Me.gbxTributos.SuspendLayout()
        Me.gbxFolhaPagamento.SuspendLayout()
        Me.gbxFgts.SuspendLayout()
        Me.gbxGps.SuspendLayout()
        Me.GbxSindicais.SuspendLayout()
        Me.gbxMunicipais.SuspendLayout()
        Me.gbxEstaduais.SuspendLayout()
        Me.gbxFederais.SuspendLayout()
        Me.gbxGerais.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.pnlMenu.SuspendLayout()
        Me.pnlPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlDados
        '
        Me.PnlDados.AutoScroll = True
        Me.PnlDados.AutoSize = True
        Me.PnlDados.Controls.Add(Me.GroupBox1)
        Me.PnlDados.Controls.Add(Me.gbxDuplicatasFiscais)
        Me.PnlDados.Controls.Add(Me.gbxTributos)
        Me.PnlDados.Controls.Add(Me.gbxGerais)
        Me.PnlDados.Controls.Add(Me.stb_Usuarios)
        Me.PnlDados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlDados.Location = New System.Drawing.Point(2, 25)
        Me.PnlDados.Name = "PnlDados"
        Me.PnlDados.Size = New System.Drawing.Size(1025, 1028)
        Me.PnlDados.TabIndex = 259
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbImportarLancamentos)
        Me.GroupBox1.Controls.Add(Me.cmbAgruparDuplicatasCartao)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.gbxCartao)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 1274)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1008, 297)
        Me.GroupBox1.TabIndex = 268
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Agrupamento Duplicatas Fiscais"
        '
        'cmbImportarLancamentos
        '
        Me.cmbImportarLancamentos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbImportarLancamentos.FormattingEnabled = True
        Me.cmbImportarLancamentos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbImportarLancamentos.Location = New System.Drawing.Point(244, 43)
        Me.cmbImportarLancamentos.Name = "cmbImportarLancamentos"
        Me.cmbImportarLancamentos.Size = New System.Drawing.Size(85, 21)
        Me.cmbImportarLancamentos.TabIndex = 314
        Me.cmbImportarLancamentos.Tag = "X_IMPORTAR_LANCAMENTO_SEM_DUPLICATA"
        '
        'cmbAgruparDuplicatasCartao
        '
        Me.cmbAgruparDuplicatasCartao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAgruparDuplicatasCartao.FormattingEnabled = True
        Me.cmbAgruparDuplicatasCartao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbAgruparDuplicatasCartao.Location = New System.Drawing.Point(244, 19)
        Me.cmbAgruparDuplicatasCartao.Name = "cmbAgruparDuplicatasCartao"
        Me.cmbAgruparDuplicatasCartao.Size = New System.Drawing.Size(85, 21)
        Me.cmbAgruparDuplicatasCartao.TabIndex = 313
        Me.cmbAgruparDuplicatasCartao.Tag = "X_AGRUPAR_DUPLICATAS_CARTAO"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtFormaPagamentoLancamentos)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.btnFormaPagamentoLancamentos)
        Me.GroupBox2.Controls.Add(Me.lblFormaPagamentoLancamentos)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 245)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(800, 49)
        Me.GroupBox2.TabIndex = 312
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lançamentos Sem Duplicatas - Formas de pagamento"
        '
        'txtFormaPagamentoLancamentos
        '
        Me.txtFormaPagamentoLancamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamentoLancamentos.Location = New System.Drawing.Point(232, 18)
        Me.txtFormaPagamentoLancamentos.MaxLength = 9
        Me.txtFormaPagamentoLancamentos.Name = "txtFormaPagamentoLancamentos"
        Me.txtFormaPagamentoLancamentos.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamentoLancamentos.TabIndex = 313
        Me.txtFormaPagamentoLancamentos.Tag = "CD_FORMA_PAGAMENTO_LANCAMENTO_SEM_DUPLICATA"
        Me.txtFormaPagamentoLancamentos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label18.Location = New System.Drawing.Point(171, 23)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(46, 13)
        Me.Label18.TabIndex = 315
        Me.Label18.Tag = ""
        Me.Label18.Text = "A vista"
        '
        'btnFormaPagamentoLancamentos
        '
        Me.btnFormaPagamentoLancamentos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamentoLancamentos.Location = New System.Drawing.Point(292, 17)
        Me.btnFormaPagamentoLancamentos.Name = "btnFormaPagamentoLancamentos"
        Me.btnFormaPagamentoLancamentos.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamentoLancamentos.TabIndex = 314
        Me.btnFormaPagamentoLancamentos.Tag = ""
        Me.btnFormaPagamentoLancamentos.Text = "..."
        Me.btnFormaPagamentoLancamentos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamentoLancamentos.UseVisualStyleBackColor = True
        '
        'lblFormaPagamentoLancamentos
        '
        Me.lblFormaPagamentoLancamentos.AutoSize = True
        Me.lblFormaPagamentoLancamentos.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormaPagamentoLancamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamentoLancamentos.Location = New System.Drawing.Point(319, 21)
        Me.lblFormaPagamentoLancamentos.Name = "lblFormaPagamentoLancamentos"
        Me.lblFormaPagamentoLancamentos.Size = New System.Drawing.Size(171, 13)
        Me.lblFormaPagamentoLancamentos.TabIndex = 316
        Me.lblFormaPagamentoLancamentos.Tag = "DS_FORMA_PAGAMENTO_LANCAMENTO_SEM_DUPLICATA"
        Me.lblFormaPagamentoLancamentos.Text = "Forma de Pagamento Padrão"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(11, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(218, 13)
        Me.Label11.TabIndex = 310
        Me.Label11.Tag = ""
        Me.Label11.Text = "Importa Lançamentos sem Duplicada"
        '
        'gbxCartao
        '
        Me.gbxCartao.Controls.Add(Me.txtFormaPagamentoValeCombustivel)
        Me.gbxCartao.Controls.Add(Me.Label2)
        Me.gbxCartao.Controls.Add(Me.btnFormaPagamentoValeCombustivel)
        Me.gbxCartao.Controls.Add(Me.lblFormaPagamentoValeCombustivel)
        Me.gbxCartao.Controls.Add(Me.txtFormaPagamentoValePresente)
        Me.gbxCartao.Controls.Add(Me.Label16)
        Me.gbxCartao.Controls.Add(Me.brnFormaPagamentoValePresente)
        Me.gbxCartao.Controls.Add(Me.lblFormaPagamentoValePresente)
        Me.gbxCartao.Controls.Add(Me.txtFormaPagamentoValeRefeicao)
        Me.gbxCartao.Controls.Add(Me.Label14)
        Me.gbxCartao.Controls.Add(Me.btnFormaPagamentoValeRefeicao)
        Me.gbxCartao.Controls.Add(Me.lblFormaPagamentoValeRefeicao)
        Me.gbxCartao.Controls.Add(Me.txtFormaPagamentoValeAlimentacao)
        Me.gbxCartao.Controls.Add(Me.Label12)
        Me.gbxCartao.Controls.Add(Me.btnFormaPagamentoValeAlimentacao)
        Me.gbxCartao.Controls.Add(Me.lblFormaPagamentoValeAlimentacao)
        Me.gbxCartao.Controls.Add(Me.txtFormaPagamentoCartaoDebito)
        Me.gbxCartao.Controls.Add(Me.Label6)
        Me.gbxCartao.Controls.Add(Me.btnFormaPagamentoCartaoDebito)
        Me.gbxCartao.Controls.Add(Me.lblFormaPagamentoCartaoDebito)
        Me.gbxCartao.Controls.Add(Me.txtFormaPagamentoCartaoCredito)
        Me.gbxCartao.Controls.Add(Me.Label8)
        Me.gbxCartao.Controls.Add(Me.btnFormaPagamentoCartaoCredito)
        Me.gbxCartao.Controls.Add(Me.lblFormaPagamentoCartaoCredito)
        Me.gbxCartao.Location = New System.Drawing.Point(12, 73)
        Me.gbxCartao.Name = "gbxCartao"
        Me.gbxCartao.Size = New System.Drawing.Size(800, 168)
        Me.gbxCartao.TabIndex = 308
        Me.gbxCartao.TabStop = False
        Me.gbxCartao.Text = "Duplicatas Cartões - Formas de Pagamento"
        '
        'txtFormaPagamentoValeCombustivel
        '
        Me.txtFormaPagamentoValeCombustivel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamentoValeCombustivel.Location = New System.Drawing.Point(232, 139)
        Me.txtFormaPagamentoValeCombustivel.MaxLength = 9
        Me.txtFormaPagamentoValeCombustivel.Name = "txtFormaPagamentoValeCombustivel"
        Me.txtFormaPagamentoValeCombustivel.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamentoValeCombustivel.TabIndex = 333
        Me.txtFormaPagamentoValeCombustivel.Tag = "CD_FORMA_PAGAMENTO_DUPLICATA_VALE_COMBUSTIVEL"
        Me.txtFormaPagamentoValeCombustivel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(113, 143)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 335
        Me.Label2.Tag = ""
        Me.Label2.Text = "Vale Combustível"
        '
        'btnFormaPagamentoValeCombustivel
        '
        Me.btnFormaPagamentoValeCombustivel.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamentoValeCombustivel.Location = New System.Drawing.Point(292, 138)
        Me.btnFormaPagamentoValeCombustivel.Name = "btnFormaPagamentoValeCombustivel"
        Me.btnFormaPagamentoValeCombustivel.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamentoValeCombustivel.TabIndex = 334
        Me.btnFormaPagamentoValeCombustivel.Tag = ""
        Me.btnFormaPagamentoValeCombustivel.Text = "..."
        Me.btnFormaPagamentoValeCombustivel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamentoValeCombustivel.UseVisualStyleBackColor = True
        '
        'lblFormaPagamentoValeCombustivel
        '
        Me.lblFormaPagamentoValeCombustivel.AutoSize = True
        Me.lblFormaPagamentoValeCombustivel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormaPagamentoValeCombustivel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamentoValeCombustivel.Location = New System.Drawing.Point(319, 142)
        Me.lblFormaPagamentoValeCombustivel.Name = "lblFormaPagamentoValeCombustivel"
        Me.lblFormaPagamentoValeCombustivel.Size = New System.Drawing.Size(171, 13)
        Me.lblFormaPagamentoValeCombustivel.TabIndex = 336
        Me.lblFormaPagamentoValeCombustivel.Tag = "DS_FORMA_PAGAMENTO_DUPLICATA_VALE_COMBUSTIVEL"
        Me.lblFormaPagamentoValeCombustivel.Text = "Forma de Pagamento Padrão"
        '
        'txtFormaPagamentoValePresente
        '
        Me.txtFormaPagamentoValePresente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamentoValePresente.Location = New System.Drawing.Point(232, 115)
        Me.txtFormaPagamentoValePresente.MaxLength = 9
        Me.txtFormaPagamentoValePresente.Name = "txtFormaPagamentoValePresente"
        Me.txtFormaPagamentoValePresente.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamentoValePresente.TabIndex = 329
        Me.txtFormaPagamentoValePresente.Tag = "CD_FORMA_PAGAMENTO_DUPLICATA_VALE_PRESENTE"
        Me.txtFormaPagamentoValePresente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label16.Location = New System.Drawing.Point(132, 119)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(85, 13)
        Me.Label16.TabIndex = 331
        Me.Label16.Tag = ""
        Me.Label16.Text = "Vale Presente"
        '
        'brnFormaPagamentoValePresente
        '
        Me.brnFormaPagamentoValePresente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.brnFormaPagamentoValePresente.Location = New System.Drawing.Point(292, 114)
        Me.brnFormaPagamentoValePresente.Name = "brnFormaPagamentoValePresente"
        Me.brnFormaPagamentoValePresente.Size = New System.Drawing.Size(25, 23)
        Me.brnFormaPagamentoValePresente.TabIndex = 330
        Me.brnFormaPagamentoValePresente.Tag = ""
        Me.brnFormaPagamentoValePresente.Text = "..."
        Me.brnFormaPagamentoValePresente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.brnFormaPagamentoValePresente.UseVisualStyleBackColor = True
        '
        'lblFormaPagamentoValePresente
        '
        Me.lblFormaPagamentoValePresente.AutoSize = True
        Me.lblFormaPagamentoValePresente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormaPagamentoValePresente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamentoValePresente.Location = New System.Drawing.Point(319, 118)
        Me.lblFormaPagamentoValePresente.Name = "lblFormaPagamentoValePresente"
        Me.lblFormaPagamentoValePresente.Size = New System.Drawing.Size(171, 13)
        Me.lblFormaPagamentoValePresente.TabIndex = 332
        Me.lblFormaPagamentoValePresente.Tag = "DS_FORMA_PAGAMENTO_DUPLICATA_VALE_PRESENTE"
        Me.lblFormaPagamentoValePresente.Text = "Forma de Pagamento Padrão"
        '
        'txtFormaPagamentoValeRefeicao
        '
        Me.txtFormaPagamentoValeRefeicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamentoValeRefeicao.Location = New System.Drawing.Point(232, 91)
        Me.txtFormaPagamentoValeRefeicao.MaxLength = 9
        Me.txtFormaPagamentoValeRefeicao.Name = "txtFormaPagamentoValeRefeicao"
        Me.txtFormaPagamentoValeRefeicao.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamentoValeRefeicao.TabIndex = 325
        Me.txtFormaPagamentoValeRefeicao.Tag = "CD_FORMA_PAGAMENTO_DUPLICATA_VALE_REFEICAO"
        Me.txtFormaPagamentoValeRefeicao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(134, 95)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 13)
        Me.Label14.TabIndex = 327
        Me.Label14.Tag = ""
        Me.Label14.Text = "Vale Refeição"
        '
        'btnFormaPagamentoValeRefeicao
        '
        Me.btnFormaPagamentoValeRefeicao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamentoValeRefeicao.Location = New System.Drawing.Point(292, 90)
        Me.btnFormaPagamentoValeRefeicao.Name = "btnFormaPagamentoValeRefeicao"
        Me.btnFormaPagamentoValeRefeicao.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamentoValeRefeicao.TabIndex = 326
        Me.btnFormaPagamentoValeRefeicao.Tag = ""
        Me.btnFormaPagamentoValeRefeicao.Text = "..."
        Me.btnFormaPagamentoValeRefeicao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamentoValeRefeicao.UseVisualStyleBackColor = True
        '
        'lblFormaPagamentoValeRefeicao
        '
        Me.lblFormaPagamentoValeRefeicao.AutoSize = True
        Me.lblFormaPagamentoValeRefeicao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormaPagamentoValeRefeicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamentoValeRefeicao.Location = New System.Drawing.Point(319, 94)
        Me.lblFormaPagamentoValeRefeicao.Name = "lblFormaPagamentoValeRefeicao"
        Me.lblFormaPagamentoValeRefeicao.Size = New System.Drawing.Size(171, 13)
        Me.lblFormaPagamentoValeRefeicao.TabIndex = 328
        Me.lblFormaPagamentoValeRefeicao.Tag = "DS_FORMA_PAGAMENTO_DUPLICATA_VALE_REFEICAO"
        Me.lblFormaPagamentoValeRefeicao.Text = "Forma de Pagamento Padrão"
        '
        'txtFormaPagamentoValeAlimentacao
        '
        Me.txtFormaPagamentoValeAlimentacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamentoValeAlimentacao.Location = New System.Drawing.Point(232, 67)
        Me.txtFormaPagamentoValeAlimentacao.MaxLength = 9
        Me.txtFormaPagamentoValeAlimentacao.Name = "txtFormaPagamentoValeAlimentacao"
        Me.txtFormaPagamentoValeAlimentacao.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamentoValeAlimentacao.TabIndex = 321
        Me.txtFormaPagamentoValeAlimentacao.Tag = "CD_FORMA_PAGAMENTO_DUPLICATA_VALE_ALIMENTACAO"
        Me.txtFormaPagamentoValeAlimentacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(112, 71)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(105, 13)
        Me.Label12.TabIndex = 323
        Me.Label12.Tag = ""
        Me.Label12.Text = "Vale Alimentação"
        '
        'btnFormaPagamentoValeAlimentacao
        '
        Me.btnFormaPagamentoValeAlimentacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamentoValeAlimentacao.Location = New System.Drawing.Point(292, 66)
        Me.btnFormaPagamentoValeAlimentacao.Name = "btnFormaPagamentoValeAlimentacao"
        Me.btnFormaPagamentoValeAlimentacao.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamentoValeAlimentacao.TabIndex = 322
        Me.btnFormaPagamentoValeAlimentacao.Tag = ""
        Me.btnFormaPagamentoValeAlimentacao.Text = "..."
        Me.btnFormaPagamentoValeAlimentacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamentoValeAlimentacao.UseVisualStyleBackColor = True
        '
        'lblFormaPagamentoValeAlimentacao
        '
        Me.lblFormaPagamentoValeAlimentacao.AutoSize = True
        Me.lblFormaPagamentoValeAlimentacao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormaPagamentoValeAlimentacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamentoValeAlimentacao.Location = New System.Drawing.Point(319, 70)
        Me.lblFormaPagamentoValeAlimentacao.Name = "lblFormaPagamentoValeAlimentacao"
        Me.lblFormaPagamentoValeAlimentacao.Size = New System.Drawing.Size(171, 13)
        Me.lblFormaPagamentoValeAlimentacao.TabIndex = 324
        Me.lblFormaPagamentoValeAlimentacao.Tag = "DS_FORMA_PAGAMENTO_DUPLICATA_VALE_ALIMENTACAO"
        Me.lblFormaPagamentoValeAlimentacao.Text = "Forma de Pagamento Padrão"
        '
        'txtFormaPagamentoCartaoDebito
        '
        Me.txtFormaPagamentoCartaoDebito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamentoCartaoDebito.Location = New System.Drawing.Point(232, 43)
        Me.txtFormaPagamentoCartaoDebito.MaxLength = 9
        Me.txtFormaPagamentoCartaoDebito.Name = "txtFormaPagamentoCartaoDebito"
        Me.txtFormaPagamentoCartaoDebito.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamentoCartaoDebito.TabIndex = 317
        Me.txtFormaPagamentoCartaoDebito.Tag = "CD_FORMA_PAGAMENTO_DUPLICATA_CARTAO_DEBITO"
        Me.txtFormaPagamentoCartaoDebito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(132, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 319
        Me.Label6.Tag = ""
        Me.Label6.Text = "Cartão Débito"
        '
        'btnFormaPagamentoCartaoDebito
        '
        Me.btnFormaPagamentoCartaoDebito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamentoCartaoDebito.Location = New System.Drawing.Point(292, 42)
        Me.btnFormaPagamentoCartaoDebito.Name = "btnFormaPagamentoCartaoDebito"
        Me.btnFormaPagamentoCartaoDebito.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamentoCartaoDebito.TabIndex = 318
        Me.btnFormaPagamentoCartaoDebito.Tag = ""
        Me.btnFormaPagamentoCartaoDebito.Text = "..."
        Me.btnFormaPagamentoCartaoDebito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamentoCartaoDebito.UseVisualStyleBackColor = True
        '
        'lblFormaPagamentoCartaoDebito
        '
        Me.lblFormaPagamentoCartaoDebito.AutoSize = True
        Me.lblFormaPagamentoCartaoDebito.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormaPagamentoCartaoDebito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamentoCartaoDebito.Location = New System.Drawing.Point(319, 47)
        Me.lblFormaPagamentoCartaoDebito.Name = "lblFormaPagamentoCartaoDebito"
        Me.lblFormaPagamentoCartaoDebito.Size = New System.Drawing.Size(171, 13)
        Me.lblFormaPagamentoCartaoDebito.TabIndex = 320
        Me.lblFormaPagamentoCartaoDebito.Tag = "DS_FORMA_PAGAMENTO_DUPLICATA_CARTAO_DEBITO"
        Me.lblFormaPagamentoCartaoDebito.Text = "Forma de Pagamento Padrão"
        '
        'txtFormaPagamentoCartaoCredito
        '
        Me.txtFormaPagamentoCartaoCredito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamentoCartaoCredito.Location = New System.Drawing.Point(232, 19)
        Me.txtFormaPagamentoCartaoCredito.MaxLength = 9
        Me.txtFormaPagamentoCartaoCredito.Name = "txtFormaPagamentoCartaoCredito"
        Me.txtFormaPagamentoCartaoCredito.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamentoCartaoCredito.TabIndex = 313
        Me.txtFormaPagamentoCartaoCredito.Tag = "CD_FORMA_PAGAMENTO_DUPLICATA_CARTAO_CREDITO"
        Me.txtFormaPagamentoCartaoCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(128, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 13)
        Me.Label8.TabIndex = 315
        Me.Label8.Tag = ""
        Me.Label8.Text = "Cartão Crédito"
        '
        'btnFormaPagamentoCartaoCredito
        '
        Me.btnFormaPagamentoCartaoCredito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamentoCartaoCredito.Location = New System.Drawing.Point(292, 18)
        Me.btnFormaPagamentoCartaoCredito.Name = "btnFormaPagamentoCartaoCredito"
        Me.btnFormaPagamentoCartaoCredito.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamentoCartaoCredito.TabIndex = 314
        Me.btnFormaPagamentoCartaoCredito.Tag = ""
        Me.btnFormaPagamentoCartaoCredito.Text = "..."
        Me.btnFormaPagamentoCartaoCredito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamentoCartaoCredito.UseVisualStyleBackColor = True
        '
        'lblFormaPagamentoCartaoCredito
        '
        Me.lblFormaPagamentoCartaoCredito.AutoSize = True
        Me.lblFormaPagamentoCartaoCredito.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormaPagamentoCartaoCredito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamentoCartaoCredito.Location = New System.Drawing.Point(319, 22)
        Me.lblFormaPagamentoCartaoCredito.Name = "lblFormaPagamentoCartaoCredito"
        Me.lblFormaPagamentoCartaoCredito.Size = New System.Drawing.Size(171, 13)
        Me.lblFormaPagamentoCartaoCredito.TabIndex = 316
        Me.lblFormaPagamentoCartaoCredito.Tag = "DS_FORMA_PAGAMENTO_DUPLICATA_CARTAO_CREDITO"
        Me.lblFormaPagamentoCartaoCredito.Text = "Forma de Pagamento Padrão"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(72, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(157, 13)
        Me.Label10.TabIndex = 306
        Me.Label10.Tag = ""
        Me.Label10.Text = "Agrupa Duplicatas Cartões"
        '
        'gbxDuplicatasFiscais
        '
        Me.gbxDuplicatasFiscais.Controls.Add(Me.cmbAtualizarTitulos)
        Me.gbxDuplicatasFiscais.Controls.Add(Me.Label4)
        Me.gbxDuplicatasFiscais.Controls.Add(Me.gbxContasReceber)
        Me.gbxDuplicatasFiscais.Controls.Add(Me.gbxContasPagar)
        Me.gbxDuplicatasFiscais.Controls.Add(Me.cmbImportarDuplicatasFiscais)
        Me.gbxDuplicatasFiscais.Controls.Add(Me.lbTipoMovimentacao)
        Me.gbxDuplicatasFiscais.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxDuplicatasFiscais.Location = New System.Drawing.Point(0, 1022)
        Me.gbxDuplicatasFiscais.Name = "gbxDuplicatasFiscais"
        Me.gbxDuplicatasFiscais.Size = New System.Drawing.Size(1008, 252)
        Me.gbxDuplicatasFiscais.TabIndex = 263
        Me.gbxDuplicatasFiscais.TabStop = False
        Me.gbxDuplicatasFiscais.Text = "Duplicatas Fiscais"
        '
        'cmbAtualizarTitulos
        '
        Me.cmbAtualizarTitulos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAtualizarTitulos.FormattingEnabled = True
        Me.cmbAtualizarTitulos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbAtualizarTitulos.Location = New System.Drawing.Point(244, 46)
        Me.cmbAtualizarTitulos.Name = "cmbAtualizarTitulos"
        Me.cmbAtualizarTitulos.Size = New System.Drawing.Size(85, 21)
        Me.cmbAtualizarTitulos.TabIndex = 311
        Me.cmbAtualizarTitulos.Tag = "X_ATUALIZAR_TITULOS"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(64, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(165, 13)
        Me.Label4.TabIndex = 310
        Me.Label4.Tag = ""
        Me.Label4.Text = "Atualizar Títulos Integrados"
        '
        'gbxContasReceber
        '
        Me.gbxContasReceber.Controls.Add(Me.txtContaReceberCarteiraPadrao)
        Me.gbxContasReceber.Controls.Add(Me.lbContaReceberCarteiraPadrao)
        Me.gbxContasReceber.Controls.Add(Me.btnContaReceberCarteiraPadrao)
        Me.gbxContasReceber.Controls.Add(Me.lblContaReceberCarteiraPadrao)
        Me.gbxContasReceber.Controls.Add(Me.txtContaReceberFormaPagamentoPadrao)
        Me.gbxContasReceber.Controls.Add(Me.lbContaReceberFormaPagamentoPadrao)
        Me.gbxContasReceber.Controls.Add(Me.btnContaReceberFormaPagamentoPadrao)
        Me.gbxContasReceber.Controls.Add(Me.lblContaReceberFormaPagamentoPadrao)
        Me.gbxContasReceber.Location = New System.Drawing.Point(12, 152)
        Me.gbxContasReceber.Name = "gbxContasReceber"
        Me.gbxContasReceber.Size = New System.Drawing.Size(800, 81)
        Me.gbxContasReceber.TabIndex = 309
        Me.gbxContasReceber.TabStop = False
        Me.gbxContasReceber.Text = "Contas a Receber"
        '
        'txtContaReceberCarteiraPadrao
        '
        Me.txtContaReceberCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaReceberCarteiraPadrao.Location = New System.Drawing.Point(232, 47)
        Me.txtContaReceberCarteiraPadrao.MaxLength = 9
        Me.txtContaReceberCarteiraPadrao.Name = "txtContaReceberCarteiraPadrao"
        Me.txtContaReceberCarteiraPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtContaReceberCarteiraPadrao.TabIndex = 317
        Me.txtContaReceberCarteiraPadrao.Tag = "CD_CARTEIRA_TRIBUTO_DUPLICATAS_RECEBER"
        Me.txtContaReceberCarteiraPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbContaReceberCarteiraPadrao
        '
        Me.lbContaReceberCarteiraPadrao.AutoSize = True
        Me.lbContaReceberCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbContaReceberCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbContaReceberCarteiraPadrao.Location = New System.Drawing.Point(121, 50)
        Me.lbContaReceberCarteiraPadrao.Name = "lbContaReceberCarteiraPadrao"
        Me.lbContaReceberCarteiraPadrao.Size = New System.Drawing.Size(96, 13)
        Me.lbContaReceberCarteiraPadrao.TabIndex = 319
        Me.lbContaReceberCarteiraPadrao.Tag = ""
        Me.lbContaReceberCarteiraPadrao.Text = "Carteira Padrão"
        '
        'btnContaReceberCarteiraPadrao
        '
        Me.btnContaReceberCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaReceberCarteiraPadrao.Location = New System.Drawing.Point(292, 46)
        Me.btnContaReceberCarteiraPadrao.Name = "btnContaReceberCarteiraPadrao"
        Me.btnContaReceberCarteiraPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnContaReceberCarteiraPadrao.TabIndex = 318
        Me.btnContaReceberCarteiraPadrao.Tag = ""
        Me.btnContaReceberCarteiraPadrao.Text = "..."
        Me.btnContaReceberCarteiraPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaReceberCarteiraPadrao.UseVisualStyleBackColor = True
        '
        'lblContaReceberCarteiraPadrao
        '
        Me.lblContaReceberCarteiraPadrao.AutoSize = True
        Me.lblContaReceberCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContaReceberCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaReceberCarteiraPadrao.Location = New System.Drawing.Point(319, 51)
        Me.lblContaReceberCarteiraPadrao.Name = "lblContaReceberCarteiraPadrao"
        Me.lblContaReceberCarteiraPadrao.Size = New System.Drawing.Size(96, 13)
        Me.lblContaReceberCarteiraPadrao.TabIndex = 320
        Me.lblContaReceberCarteiraPadrao.Tag = "DS_CARTEIRA_TRIBUTO_DUPLICATAS_RECEBER"
        Me.lblContaReceberCarteiraPadrao.Text = "Carteira Padrão"
        '
        'txtContaReceberFormaPagamentoPadrao
        '
        Me.txtContaReceberFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaReceberFormaPagamentoPadrao.Location = New System.Drawing.Point(232, 23)
        Me.txtContaReceberFormaPagamentoPadrao.MaxLength = 9
        Me.txtContaReceberFormaPagamentoPadrao.Name = "txtContaReceberFormaPagamentoPadrao"
        Me.txtContaReceberFormaPagamentoPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtContaReceberFormaPagamentoPadrao.TabIndex = 313
        Me.txtContaReceberFormaPagamentoPadrao.Tag = "CD_FORMA_PAGAMENTO_DUPLICATAS_RECEBER"
        Me.txtContaReceberFormaPagamentoPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbContaReceberFormaPagamentoPadrao
        '
        Me.lbContaReceberFormaPagamentoPadrao.AutoSize = True
        Me.lbContaReceberFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbContaReceberFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbContaReceberFormaPagamentoPadrao.Location = New System.Drawing.Point(46, 28)
        Me.lbContaReceberFormaPagamentoPadrao.Name = "lbContaReceberFormaPagamentoPadrao"
        Me.lbContaReceberFormaPagamentoPadrao.Size = New System.Drawing.Size(171, 13)
        Me.lbContaReceberFormaPagamentoPadrao.TabIndex = 315
        Me.lbContaReceberFormaPagamentoPadrao.Tag = ""
        Me.lbContaReceberFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'btnContaReceberFormaPagamentoPadrao
        '
        Me.btnContaReceberFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaReceberFormaPagamentoPadrao.Location = New System.Drawing.Point(292, 22)
        Me.btnContaReceberFormaPagamentoPadrao.Name = "btnContaReceberFormaPagamentoPadrao"
        Me.btnContaReceberFormaPagamentoPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnContaReceberFormaPagamentoPadrao.TabIndex = 314
        Me.btnContaReceberFormaPagamentoPadrao.Tag = ""
        Me.btnContaReceberFormaPagamentoPadrao.Text = "..."
        Me.btnContaReceberFormaPagamentoPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaReceberFormaPagamentoPadrao.UseVisualStyleBackColor = True
        '
        'lblContaReceberFormaPagamentoPadrao
        '
        Me.lblContaReceberFormaPagamentoPadrao.AutoSize = True
        Me.lblContaReceberFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContaReceberFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaReceberFormaPagamentoPadrao.Location = New System.Drawing.Point(319, 26)
        Me.lblContaReceberFormaPagamentoPadrao.Name = "lblContaReceberFormaPagamentoPadrao"
        Me.lblContaReceberFormaPagamentoPadrao.Size = New System.Drawing.Size(171, 13)
        Me.lblContaReceberFormaPagamentoPadrao.TabIndex = 316
        Me.lblContaReceberFormaPagamentoPadrao.Tag = "DS_FORMA_PAGAMENTO_DUPLICATAS_RECEBER"
        Me.lblContaReceberFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'gbxContasPagar
        '
        Me.gbxContasPagar.Controls.Add(Me.txtContaPagarCarteiraPadrao)
        Me.gbxContasPagar.Controls.Add(Me.lbContaPagarCarteiraPadrao)
        Me.gbxContasPagar.Controls.Add(Me.btnContaPagarCarteiraPadrao)
        Me.gbxContasPagar.Controls.Add(Me.lblContaPagarCarteiraPadrao)
        Me.gbxContasPagar.Controls.Add(Me.txtContaPagarFormaPagamentoPadrao)
        Me.gbxContasPagar.Controls.Add(Me.lbContaPagarFormaPagamentoPadrao)
        Me.gbxContasPagar.Controls.Add(Me.btnContaPagarFormaPagamentoPadrao)
        Me.gbxContasPagar.Controls.Add(Me.lblContaPagarFormaPagamentoPadrao)
        Me.gbxContasPagar.Location = New System.Drawing.Point(12, 70)
        Me.gbxContasPagar.Name = "gbxContasPagar"
        Me.gbxContasPagar.Size = New System.Drawing.Size(800, 76)
        Me.gbxContasPagar.TabIndex = 308
        Me.gbxContasPagar.TabStop = False
        Me.gbxContasPagar.Text = "Contas a Pagar"
        '
        'txtContaPagarCarteiraPadrao
        '
        Me.txtContaPagarCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaPagarCarteiraPadrao.Location = New System.Drawing.Point(232, 43)
        Me.txtContaPagarCarteiraPadrao.MaxLength = 9
        Me.txtContaPagarCarteiraPadrao.Name = "txtContaPagarCarteiraPadrao"
        Me.txtContaPagarCarteiraPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtContaPagarCarteiraPadrao.TabIndex = 317
        Me.txtContaPagarCarteiraPadrao.Tag = "CD_CARTEIRA_TRIBUTO_DUPLICATAS_PAGAR"
        Me.txtContaPagarCarteiraPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbContaPagarCarteiraPadrao
        '
        Me.lbContaPagarCarteiraPadrao.AutoSize = True
        Me.lbContaPagarCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbContaPagarCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbContaPagarCarteiraPadrao.Location = New System.Drawing.Point(121, 46)
        Me.lbContaPagarCarteiraPadrao.Name = "lbContaPagarCarteiraPadrao"
        Me.lbContaPagarCarteiraPadrao.Size = New System.Drawing.Size(96, 13)
        Me.lbContaPagarCarteiraPadrao.TabIndex = 319
        Me.lbContaPagarCarteiraPadrao.Tag = ""
        Me.lbContaPagarCarteiraPadrao.Text = "Carteira Padrão"
        '
        'btnContaPagarCarteiraPadrao
        '
        Me.btnContaPagarCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaPagarCarteiraPadrao.Location = New System.Drawing.Point(292, 42)
        Me.btnContaPagarCarteiraPadrao.Name = "btnContaPagarCarteiraPadrao"
        Me.btnContaPagarCarteiraPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnContaPagarCarteiraPadrao.TabIndex = 318
        Me.btnContaPagarCarteiraPadrao.Tag = ""
        Me.btnContaPagarCarteiraPadrao.Text = "..."
        Me.btnContaPagarCarteiraPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaPagarCarteiraPadrao.UseVisualStyleBackColor = True
        '
        'lblContaPagarCarteiraPadrao
        '
        Me.lblContaPagarCarteiraPadrao.AutoSize = True
        Me.lblContaPagarCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContaPagarCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaPagarCarteiraPadrao.Location = New System.Drawing.Point(319, 47)
        Me.lblContaPagarCarteiraPadrao.Name = "lblContaPagarCarteiraPadrao"
        Me.lblContaPagarCarteiraPadrao.Size = New System.Drawing.Size(96, 13)
        Me.lblContaPagarCarteiraPadrao.TabIndex = 320
        Me.lblContaPagarCarteiraPadrao.Tag = "DS_CARTEIRA_TRIBUTO_DUPLICATAS_PAGAR"
        Me.lblContaPagarCarteiraPadrao.Text = "Carteira Padrão"
        '
        'txtContaPagarFormaPagamentoPadrao
        '
        Me.txtContaPagarFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaPagarFormaPagamentoPadrao.Location = New System.Drawing.Point(232, 19)
        Me.txtContaPagarFormaPagamentoPadrao.MaxLength = 9
        Me.txtContaPagarFormaPagamentoPadrao.Name = "txtContaPagarFormaPagamentoPadrao"
        Me.txtContaPagarFormaPagamentoPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtContaPagarFormaPagamentoPadrao.TabIndex = 313
        Me.txtContaPagarFormaPagamentoPadrao.Tag = "CD_FORMA_PAGAMENTO_DUPLICATAS_PAGAR"
        Me.txtContaPagarFormaPagamentoPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbContaPagarFormaPagamentoPadrao
        '
        Me.lbContaPagarFormaPagamentoPadrao.AutoSize = True
        Me.lbContaPagarFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbContaPagarFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbContaPagarFormaPagamentoPadrao.Location = New System.Drawing.Point(46, 23)
        Me.lbContaPagarFormaPagamentoPadrao.Name = "lbContaPagarFormaPagamentoPadrao"
        Me.lbContaPagarFormaPagamentoPadrao.Size = New System.Drawing.Size(171, 13)
        Me.lbContaPagarFormaPagamentoPadrao.TabIndex = 315
        Me.lbContaPagarFormaPagamentoPadrao.Tag = ""
        Me.lbContaPagarFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'btnContaPagarFormaPagamentoPadrao
        '
        Me.btnContaPagarFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaPagarFormaPagamentoPadrao.Location = New System.Drawing.Point(292, 18)
        Me.btnContaPagarFormaPagamentoPadrao.Name = "btnContaPagarFormaPagamentoPadrao"
        Me.btnContaPagarFormaPagamentoPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnContaPagarFormaPagamentoPadrao.TabIndex = 314
        Me.btnContaPagarFormaPagamentoPadrao.Tag = ""
        Me.btnContaPagarFormaPagamentoPadrao.Text = "..."
        Me.btnContaPagarFormaPagamentoPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaPagarFormaPagamentoPadrao.UseVisualStyleBackColor = True
        '
        'lblContaPagarFormaPagamentoPadrao
        '
        Me.lblContaPagarFormaPagamentoPadrao.AutoSize = True
        Me.lblContaPagarFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContaPagarFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaPagarFormaPagamentoPadrao.Location = New System.Drawing.Point(319, 22)
        Me.lblContaPagarFormaPagamentoPadrao.Name = "lblContaPagarFormaPagamentoPadrao"
        Me.lblContaPagarFormaPagamentoPadrao.Size = New System.Drawing.Size(171, 13)
        Me.lblContaPagarFormaPagamentoPadrao.TabIndex = 316
        Me.lblContaPagarFormaPagamentoPadrao.Tag = "DS_FORMA_PAGAMENTO_DUPLICATAS_PAGAR"
        Me.lblContaPagarFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'cmbImportarDuplicatasFiscais
        '
        Me.cmbImportarDuplicatasFiscais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbImportarDuplicatasFiscais.FormattingEnabled = True
        Me.cmbImportarDuplicatasFiscais.Items.AddRange(New Object() {"Nenhum", "Contas pagar", "Contas receber", "Ambos"})
        Me.cmbImportarDuplicatasFiscais.Location = New System.Drawing.Point(244, 19)
        Me.cmbImportarDuplicatasFiscais.Name = "cmbImportarDuplicatasFiscais"
        Me.cmbImportarDuplicatasFiscais.Size = New System.Drawing.Size(85, 21)
        Me.cmbImportarDuplicatasFiscais.TabIndex = 307
        Me.cmbImportarDuplicatasFiscais.Tag = "NR_IMPORTAR_DUPLICATAS"
        '
        'lbTipoMovimentacao
        '
        Me.lbTipoMovimentacao.AutoSize = True
        Me.lbTipoMovimentacao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbTipoMovimentacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipoMovimentacao.Location = New System.Drawing.Point(68, 23)
        Me.lbTipoMovimentacao.Name = "lbTipoMovimentacao"
        Me.lbTipoMovimentacao.Size = New System.Drawing.Size(161, 13)
        Me.lbTipoMovimentacao.TabIndex = 306
        Me.lbTipoMovimentacao.Tag = ""
        Me.lbTipoMovimentacao.Text = "Importar Duplicatas Fiscais"
        '
        'gbxTributos
        '
        Me.gbxTributos.Controls.Add(Me.gbxFolhaPagamento)
        Me.gbxTributos.Controls.Add(Me.gbxFgts)
        Me.gbxTributos.Controls.Add(Me.gbxGps)
        Me.gbxTributos.Controls.Add(Me.GbxSindicais)
        Me.gbxTributos.Controls.Add(Me.gbxMunicipais)
        Me.gbxTributos.Controls.Add(Me.gbxEstaduais)
        Me.gbxTributos.Controls.Add(Me.gbxFederais)
        Me.gbxTributos.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxTributos.Location = New System.Drawing.Point(0, 244)
        Me.gbxTributos.Name = "gbxTributos"
        Me.gbxTributos.Size = New System.Drawing.Size(1008, 778)
        Me.gbxTributos.TabIndex = 262
        Me.gbxTributos.TabStop = False
        Me.gbxTributos.Text = "Tributos"
        '
        'gbxFolhaPagamento
        '
        Me.gbxFolhaPagamento.Controls.Add(Me.txtFolhaPagamentoCarteiraPadrao)
        Me.gbxFolhaPagamento.Controls.Add(Me.lbFolhaPagamentoCarteiraPadrao)
        Me.gbxFolhaPagamento.Controls.Add(Me.btnFolhaPagamentoCarteiraPadrao)
        Me.gbxFolhaPagamento.Controls.Add(Me.lblFolhaPagamentoCarteiraPadrao)
        Me.gbxFolhaPagamento.Controls.Add(Me.txtFolhaPagamentoFormaPagamentoPadrao)
        Me.gbxFolhaPagamento.Controls.Add(Me.lbFolhaPagamentoFormaPagamentoPadrao)
        Me.gbxFolhaPagamento.Controls.Add(Me.btnFolhaPagamentoFormaPagamentoPadrao)
        Me.gbxFolhaPagamento.Controls.Add(Me.lblFolhaPagamentoFormaPagamentoPadrao)
        Me.gbxFolhaPagamento.Controls.Add(Me.txtFolhaPagamentoEntidadePadrao)
        Me.gbxFolhaPagamento.Controls.Add(Me.lbFolhaPagamentoEntidadePadrao)
        Me.gbxFolhaPagamento.Controls.Add(Me.btnFolhaPagamentoEntidadePadrao)
        Me.gbxFolhaPagamento.Controls.Add(Me.lblFolhaPagamentoEntidadePadrao)
        Me.gbxFolhaPagamento.Location = New System.Drawing.Point(12, 662)
        Me.gbxFolhaPagamento.Name = "gbxFolhaPagamento"
        Me.gbxFolhaPagamento.Size = New System.Drawing.Size(800, 101)
        Me.gbxFolhaPagamento.TabIndex = 6
        Me.gbxFolhaPagamento.TabStop = False
        Me.gbxFolhaPagamento.Text = "Folha de Pagamento"
        '
        'txtFolhaPagamentoCarteiraPadrao
        '
        Me.txtFolhaPagamentoCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFolhaPagamentoCarteiraPadrao.Location = New System.Drawing.Point(232, 67)
        Me.txtFolhaPagamentoCarteiraPadrao.MaxLength = 9
        Me.txtFolhaPagamentoCarteiraPadrao.Name = "txtFolhaPagamentoCarteiraPadrao"
        Me.txtFolhaPagamentoCarteiraPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtFolhaPagamentoCarteiraPadrao.TabIndex = 317
        Me.txtFolhaPagamentoCarteiraPadrao.Tag = "CD_CARTEIRA_TRIBUTO_FOLHA_PAGAMENTO"
        Me.txtFolhaPagamentoCarteiraPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbFolhaPagamentoCarteiraPadrao
        '
        Me.lbFolhaPagamentoCarteiraPadrao.AutoSize = True
        Me.lbFolhaPagamentoCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFolhaPagamentoCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbFolhaPagamentoCarteiraPadrao.Location = New System.Drawing.Point(134, 70)
        Me.lbFolhaPagamentoCarteiraPadrao.Name = "lbFolhaPagamentoCarteiraPadrao"
        Me.lbFolhaPagamentoCarteiraPadrao.Size = New System.Drawing.Size(83, 13)
        Me.lbFolhaPagamentoCarteiraPadrao.TabIndex = 319
        Me.lbFolhaPagamentoCarteiraPadrao.Tag = ""
        Me.lbFolhaPagamentoCarteiraPadrao.Text = "Carteira Padrão"
        '
        'btnFolhaPagamentoCarteiraPadrao
        '
        Me.btnFolhaPagamentoCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFolhaPagamentoCarteiraPadrao.Location = New System.Drawing.Point(292, 66)
        Me.btnFolhaPagamentoCarteiraPadrao.Name = "btnFolhaPagamentoCarteiraPadrao"
        Me.btnFolhaPagamentoCarteiraPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnFolhaPagamentoCarteiraPadrao.TabIndex = 318
        Me.btnFolhaPagamentoCarteiraPadrao.Tag = ""
        Me.btnFolhaPagamentoCarteiraPadrao.Text = "..."
        Me.btnFolhaPagamentoCarteiraPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFolhaPagamentoCarteiraPadrao.UseVisualStyleBackColor = True
        '
        'lblFolhaPagamentoCarteiraPadrao
        '
        Me.lblFolhaPagamentoCarteiraPadrao.AutoSize = True
        Me.lblFolhaPagamentoCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFolhaPagamentoCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolhaPagamentoCarteiraPadrao.Location = New System.Drawing.Point(319, 71)
        Me.lblFolhaPagamentoCarteiraPadrao.Name = "lblFolhaPagamentoCarteiraPadrao"
        Me.lblFolhaPagamentoCarteiraPadrao.Size = New System.Drawing.Size(96, 13)
        Me.lblFolhaPagamentoCarteiraPadrao.TabIndex = 320
        Me.lblFolhaPagamentoCarteiraPadrao.Tag = "DS_CARTEIRA_TRIBUTO_FOLHA_PAGAMENTO"
        Me.lblFolhaPagamentoCarteiraPadrao.Text = "Carteira Padrão"
        '
        'txtFolhaPagamentoFormaPagamentoPadrao
        '
        Me.txtFolhaPagamentoFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFolhaPagamentoFormaPagamentoPadrao.Location = New System.Drawing.Point(232, 43)
        Me.txtFolhaPagamentoFormaPagamentoPadrao.MaxLength = 9
        Me.txtFolhaPagamentoFormaPagamentoPadrao.Name = "txtFolhaPagamentoFormaPagamentoPadrao"
        Me.txtFolhaPagamentoFormaPagamentoPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtFolhaPagamentoFormaPagamentoPadrao.TabIndex = 313
        Me.txtFolhaPagamentoFormaPagamentoPadrao.Tag = "CD_FORMA_PAGAMENTO_TRIBUTO_FOLHA_PAGAMENTO"
        Me.txtFolhaPagamentoFormaPagamentoPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbFolhaPagamentoFormaPagamentoPadrao
        '
        Me.lbFolhaPagamentoFormaPagamentoPadrao.AutoSize = True
        Me.lbFolhaPagamentoFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFolhaPagamentoFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbFolhaPagamentoFormaPagamentoPadrao.Location = New System.Drawing.Point(71, 46)
        Me.lbFolhaPagamentoFormaPagamentoPadrao.Name = "lbFolhaPagamentoFormaPagamentoPadrao"
        Me.lbFolhaPagamentoFormaPagamentoPadrao.Size = New System.Drawing.Size(146, 13)
        Me.lbFolhaPagamentoFormaPagamentoPadrao.TabIndex = 315
        Me.lbFolhaPagamentoFormaPagamentoPadrao.Tag = ""
        Me.lbFolhaPagamentoFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'btnFolhaPagamentoFormaPagamentoPadrao
        '
        Me.btnFolhaPagamentoFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFolhaPagamentoFormaPagamentoPadrao.Location = New System.Drawing.Point(292, 42)
        Me.btnFolhaPagamentoFormaPagamentoPadrao.Name = "btnFolhaPagamentoFormaPagamentoPadrao"
        Me.btnFolhaPagamentoFormaPagamentoPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnFolhaPagamentoFormaPagamentoPadrao.TabIndex = 314
        Me.btnFolhaPagamentoFormaPagamentoPadrao.Tag = ""
        Me.btnFolhaPagamentoFormaPagamentoPadrao.Text = "..."
        Me.btnFolhaPagamentoFormaPagamentoPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFolhaPagamentoFormaPagamentoPadrao.UseVisualStyleBackColor = True
        '
        'lblFolhaPagamentoFormaPagamentoPadrao
        '
        Me.lblFolhaPagamentoFormaPagamentoPadrao.AutoSize = True
        Me.lblFolhaPagamentoFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFolhaPagamentoFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolhaPagamentoFormaPagamentoPadrao.Location = New System.Drawing.Point(319, 46)
        Me.lblFolhaPagamentoFormaPagamentoPadrao.Name = "lblFolhaPagamentoFormaPagamentoPadrao"
        Me.lblFolhaPagamentoFormaPagamentoPadrao.Size = New System.Drawing.Size(171, 13)
        Me.lblFolhaPagamentoFormaPagamentoPadrao.TabIndex = 316
        Me.lblFolhaPagamentoFormaPagamentoPadrao.Tag = "DS_FORMA_PAGAMENTO_TRIBUTO_FOLHA_PAGAMENTO"
        Me.lblFolhaPagamentoFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'txtFolhaPagamentoEntidadePadrao
        '
        Me.txtFolhaPagamentoEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFolhaPagamentoEntidadePadrao.Location = New System.Drawing.Point(232, 19)
        Me.txtFolhaPagamentoEntidadePadrao.MaxLength = 9
        Me.txtFolhaPagamentoEntidadePadrao.Name = "txtFolhaPagamentoEntidadePadrao"
        Me.txtFolhaPagamentoEntidadePadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtFolhaPagamentoEntidadePadrao.TabIndex = 309
        Me.txtFolhaPagamentoEntidadePadrao.Tag = "CD_ENTIDADE_TRIBUTO_FOLHA_PAGAMENTO"
        Me.txtFolhaPagamentoEntidadePadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbFolhaPagamentoEntidadePadrao
        '
        Me.lbFolhaPagamentoEntidadePadrao.AutoSize = True
        Me.lbFolhaPagamentoEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFolhaPagamentoEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbFolhaPagamentoEntidadePadrao.Location = New System.Drawing.Point(131, 22)
        Me.lbFolhaPagamentoEntidadePadrao.Name = "lbFolhaPagamentoEntidadePadrao"
        Me.lbFolhaPagamentoEntidadePadrao.Size = New System.Drawing.Size(86, 13)
        Me.lbFolhaPagamentoEntidadePadrao.TabIndex = 311
        Me.lbFolhaPagamentoEntidadePadrao.Tag = ""
        Me.lbFolhaPagamentoEntidadePadrao.Text = "Entidade Padrão"
        '
        'btnFolhaPagamentoEntidadePadrao
        '
        Me.btnFolhaPagamentoEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFolhaPagamentoEntidadePadrao.Location = New System.Drawing.Point(292, 18)
        Me.btnFolhaPagamentoEntidadePadrao.Name = "btnFolhaPagamentoEntidadePadrao"
        Me.btnFolhaPagamentoEntidadePadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnFolhaPagamentoEntidadePadrao.TabIndex = 310
        Me.btnFolhaPagamentoEntidadePadrao.Tag = ""
        Me.btnFolhaPagamentoEntidadePadrao.Text = "..."
        Me.btnFolhaPagamentoEntidadePadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFolhaPagamentoEntidadePadrao.UseVisualStyleBackColor = True
        '
        'lblFolhaPagamentoEntidadePadrao
        '
        Me.lblFolhaPagamentoEntidadePadrao.AutoSize = True
        Me.lblFolhaPagamentoEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFolhaPagamentoEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolhaPagamentoEntidadePadrao.Location = New System.Drawing.Point(319, 22)
        Me.lblFolhaPagamentoEntidadePadrao.Name = "lblFolhaPagamentoEntidadePadrao"
        Me.lblFolhaPagamentoEntidadePadrao.Size = New System.Drawing.Size(99, 13)
        Me.lblFolhaPagamentoEntidadePadrao.TabIndex = 312
        Me.lblFolhaPagamentoEntidadePadrao.Tag = "DS_ENTIDADE_FOLHA_PAGAMENTO"
        Me.lblFolhaPagamentoEntidadePadrao.Text = "Entidade Padrão"
        '
        'gbxFgts
        '
        Me.gbxFgts.Controls.Add(Me.txtFgtsCarteiraPadrao)
        Me.gbxFgts.Controls.Add(Me.lbFgtsCarteiraPadrao)
        Me.gbxFgts.Controls.Add(Me.btnFgtsCarteiraPadrao)
        Me.gbxFgts.Controls.Add(Me.lblFgtsCarteiraPadrao)
        Me.gbxFgts.Controls.Add(Me.txtFgtsFormaPagamentoPadrao)
        Me.gbxFgts.Controls.Add(Me.lbFgtsFormaPagamentoPadrao)
        Me.gbxFgts.Controls.Add(Me.btnFgtsFormaPagamentoPadrao)
        Me.gbxFgts.Controls.Add(Me.lblFgtsFormaPagamentoPadrao)
        Me.gbxFgts.Controls.Add(Me.txtFgtsEntidadePadrao)
        Me.gbxFgts.Controls.Add(Me.lbFgtsEntidadePadrao)
        Me.gbxFgts.Controls.Add(Me.btnFgtsEntidadePadrao)
        Me.gbxFgts.Controls.Add(Me.lblFgtsEntidadePadrao)
        Me.gbxFgts.Location = New System.Drawing.Point(12, 556)
        Me.gbxFgts.Name = "gbxFgts"
        Me.gbxFgts.Size = New System.Drawing.Size(800, 101)
        Me.gbxFgts.TabIndex = 5
        Me.gbxFgts.TabStop = False
        Me.gbxFgts.Text = "FGTS"
        '
        'txtFgtsCarteiraPadrao
        '
        Me.txtFgtsCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFgtsCarteiraPadrao.Location = New System.Drawing.Point(232, 67)
        Me.txtFgtsCarteiraPadrao.MaxLength = 9
        Me.txtFgtsCarteiraPadrao.Name = "txtFgtsCarteiraPadrao"
        Me.txtFgtsCarteiraPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtFgtsCarteiraPadrao.TabIndex = 317
        Me.txtFgtsCarteiraPadrao.Tag = "CD_CARTEIRA_TRIBUTO_FGTS"
        Me.txtFgtsCarteiraPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbFgtsCarteiraPadrao
        '
        Me.lbFgtsCarteiraPadrao.AutoSize = True
        Me.lbFgtsCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFgtsCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbFgtsCarteiraPadrao.Location = New System.Drawing.Point(134, 70)
        Me.lbFgtsCarteiraPadrao.Name = "lbFgtsCarteiraPadrao"
        Me.lbFgtsCarteiraPadrao.Size = New System.Drawing.Size(83, 13)
        Me.lbFgtsCarteiraPadrao.TabIndex = 319
        Me.lbFgtsCarteiraPadrao.Tag = ""
        Me.lbFgtsCarteiraPadrao.Text = "Carteira Padrão"
        '
        'btnFgtsCarteiraPadrao
        '
        Me.btnFgtsCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFgtsCarteiraPadrao.Location = New System.Drawing.Point(292, 66)
        Me.btnFgtsCarteiraPadrao.Name = "btnFgtsCarteiraPadrao"
        Me.btnFgtsCarteiraPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnFgtsCarteiraPadrao.TabIndex = 318
        Me.btnFgtsCarteiraPadrao.Tag = ""
        Me.btnFgtsCarteiraPadrao.Text = "..."
        Me.btnFgtsCarteiraPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFgtsCarteiraPadrao.UseVisualStyleBackColor = True
        '
        'lblFgtsCarteiraPadrao
        '
        Me.lblFgtsCarteiraPadrao.AutoSize = True
        Me.lblFgtsCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFgtsCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFgtsCarteiraPadrao.Location = New System.Drawing.Point(319, 71)
        Me.lblFgtsCarteiraPadrao.Name = "lblFgtsCarteiraPadrao"
        Me.lblFgtsCarteiraPadrao.Size = New System.Drawing.Size(96, 13)
        Me.lblFgtsCarteiraPadrao.TabIndex = 320
        Me.lblFgtsCarteiraPadrao.Tag = "DS_CARTEIRA_TRIBUTO_FGTS"
        Me.lblFgtsCarteiraPadrao.Text = "Carteira Padrão"
        '
        'txtFgtsFormaPagamentoPadrao
        '
        Me.txtFgtsFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFgtsFormaPagamentoPadrao.Location = New System.Drawing.Point(232, 43)
        Me.txtFgtsFormaPagamentoPadrao.MaxLength = 9
        Me.txtFgtsFormaPagamentoPadrao.Name = "txtFgtsFormaPagamentoPadrao"
        Me.txtFgtsFormaPagamentoPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtFgtsFormaPagamentoPadrao.TabIndex = 313
        Me.txtFgtsFormaPagamentoPadrao.Tag = "CD_FORMA_PAGAMENTO_TRIBUTO_FGTS"
        Me.txtFgtsFormaPagamentoPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbFgtsFormaPagamentoPadrao
        '
        Me.lbFgtsFormaPagamentoPadrao.AutoSize = True
        Me.lbFgtsFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFgtsFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbFgtsFormaPagamentoPadrao.Location = New System.Drawing.Point(71, 46)
        Me.lbFgtsFormaPagamentoPadrao.Name = "lbFgtsFormaPagamentoPadrao"
        Me.lbFgtsFormaPagamentoPadrao.Size = New System.Drawing.Size(146, 13)
        Me.lbFgtsFormaPagamentoPadrao.TabIndex = 315
        Me.lbFgtsFormaPagamentoPadrao.Tag = ""
        Me.lbFgtsFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'btnFgtsFormaPagamentoPadrao
        '
        Me.btnFgtsFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFgtsFormaPagamentoPadrao.Location = New System.Drawing.Point(292, 42)
        Me.btnFgtsFormaPagamentoPadrao.Name = "btnFgtsFormaPagamentoPadrao"
        Me.btnFgtsFormaPagamentoPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnFgtsFormaPagamentoPadrao.TabIndex = 314
        Me.btnFgtsFormaPagamentoPadrao.Tag = ""
        Me.btnFgtsFormaPagamentoPadrao.Text = "..."
        Me.btnFgtsFormaPagamentoPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFgtsFormaPagamentoPadrao.UseVisualStyleBackColor = True
        '
        'lblFgtsFormaPagamentoPadrao
        '
        Me.lblFgtsFormaPagamentoPadrao.AutoSize = True
        Me.lblFgtsFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFgtsFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFgtsFormaPagamentoPadrao.Location = New System.Drawing.Point(319, 46)
        Me.lblFgtsFormaPagamentoPadrao.Name = "lblFgtsFormaPagamentoPadrao"
        Me.lblFgtsFormaPagamentoPadrao.Size = New System.Drawing.Size(171, 13)
        Me.lblFgtsFormaPagamentoPadrao.TabIndex = 316
        Me.lblFgtsFormaPagamentoPadrao.Tag = "DS_FORMA_PAGAMENTO_TRIBUTO_FGTS"
        Me.lblFgtsFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'txtFgtsEntidadePadrao
        '
        Me.txtFgtsEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFgtsEntidadePadrao.Location = New System.Drawing.Point(232, 19)
        Me.txtFgtsEntidadePadrao.MaxLength = 9
        Me.txtFgtsEntidadePadrao.Name = "txtFgtsEntidadePadrao"
        Me.txtFgtsEntidadePadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtFgtsEntidadePadrao.TabIndex = 309
        Me.txtFgtsEntidadePadrao.Tag = "CD_ENTIDADE_TRIBUTO_FGTS"
        Me.txtFgtsEntidadePadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbFgtsEntidadePadrao
        '
        Me.lbFgtsEntidadePadrao.AutoSize = True
        Me.lbFgtsEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFgtsEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbFgtsEntidadePadrao.Location = New System.Drawing.Point(131, 22)
        Me.lbFgtsEntidadePadrao.Name = "lbFgtsEntidadePadrao"
        Me.lbFgtsEntidadePadrao.Size = New System.Drawing.Size(86, 13)
        Me.lbFgtsEntidadePadrao.TabIndex = 311
        Me.lbFgtsEntidadePadrao.Tag = ""
        Me.lbFgtsEntidadePadrao.Text = "Entidade Padrão"
        '
        'btnFgtsEntidadePadrao
        '
        Me.btnFgtsEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFgtsEntidadePadrao.Location = New System.Drawing.Point(292, 18)
        Me.btnFgtsEntidadePadrao.Name = "btnFgtsEntidadePadrao"
        Me.btnFgtsEntidadePadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnFgtsEntidadePadrao.TabIndex = 310
        Me.btnFgtsEntidadePadrao.Tag = ""
        Me.btnFgtsEntidadePadrao.Text = "..."
        Me.btnFgtsEntidadePadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFgtsEntidadePadrao.UseVisualStyleBackColor = True
        '
        'lblFgtsEntidadePadrao
        '
        Me.lblFgtsEntidadePadrao.AutoSize = True
        Me.lblFgtsEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFgtsEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFgtsEntidadePadrao.Location = New System.Drawing.Point(319, 22)
        Me.lblFgtsEntidadePadrao.Name = "lblFgtsEntidadePadrao"
        Me.lblFgtsEntidadePadrao.Size = New System.Drawing.Size(99, 13)
        Me.lblFgtsEntidadePadrao.TabIndex = 312
        Me.lblFgtsEntidadePadrao.Tag = "DS_ENTIDADE_FGTS"
        Me.lblFgtsEntidadePadrao.Text = "Entidade Padrão"
        '
        'gbxGps
        '
        Me.gbxGps.Controls.Add(Me.txtGpsCarteiraPadrao)
        Me.gbxGps.Controls.Add(Me.lbGpsCarteiraPadrao)
        Me.gbxGps.Controls.Add(Me.btnGpsCarteiraPadrao)
        Me.gbxGps.Controls.Add(Me.lblGpsCarteiraPadrao)
        Me.gbxGps.Controls.Add(Me.txtGpsFormaPagamentoPadrao)
        Me.gbxGps.Controls.Add(Me.lbGpsFormaPagamentoPadrao)
        Me.gbxGps.Controls.Add(Me.btnGpsFormaPagamentoPadrao)
        Me.gbxGps.Controls.Add(Me.lblGpsFormaPagamentoPadrao)
        Me.gbxGps.Controls.Add(Me.txtGpsEntidadePadrao)
        Me.gbxGps.Controls.Add(Me.lbGpsEntidadePadrao)
        Me.gbxGps.Controls.Add(Me.btnGpsEntidadePadrao)
        Me.gbxGps.Controls.Add(Me.lblGpsEntidadePadrao)
        Me.gbxGps.Location = New System.Drawing.Point(12, 449)
        Me.gbxGps.Name = "gbxGps"
        Me.gbxGps.Size = New System.Drawing.Size(800, 101)
        Me.gbxGps.TabIndex = 4
        Me.gbxGps.TabStop = False
        Me.gbxGps.Text = "GPS"
        '
        'txtGpsCarteiraPadrao
        '
        Me.txtGpsCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGpsCarteiraPadrao.Location = New System.Drawing.Point(232, 67)
        Me.txtGpsCarteiraPadrao.MaxLength = 9
        Me.txtGpsCarteiraPadrao.Name = "txtGpsCarteiraPadrao"
        Me.txtGpsCarteiraPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtGpsCarteiraPadrao.TabIndex = 317
        Me.txtGpsCarteiraPadrao.Tag = "CD_CARTEIRA_TRIBUTO_GPS"
        Me.txtGpsCarteiraPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbGpsCarteiraPadrao
        '
        Me.lbGpsCarteiraPadrao.AutoSize = True
        Me.lbGpsCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbGpsCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbGpsCarteiraPadrao.Location = New System.Drawing.Point(134, 70)
        Me.lbGpsCarteiraPadrao.Name = "lbGpsCarteiraPadrao"
        Me.lbGpsCarteiraPadrao.Size = New System.Drawing.Size(83, 13)
        Me.lbGpsCarteiraPadrao.TabIndex = 319
        Me.lbGpsCarteiraPadrao.Tag = ""
        Me.lbGpsCarteiraPadrao.Text = "Carteira Padrão"
        '
        'btnGpsCarteiraPadrao
        '
        Me.btnGpsCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGpsCarteiraPadrao.Location = New System.Drawing.Point(292, 66)
        Me.btnGpsCarteiraPadrao.Name = "btnGpsCarteiraPadrao"
        Me.btnGpsCarteiraPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnGpsCarteiraPadrao.TabIndex = 318
        Me.btnGpsCarteiraPadrao.Tag = ""
        Me.btnGpsCarteiraPadrao.Text = "..."
        Me.btnGpsCarteiraPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGpsCarteiraPadrao.UseVisualStyleBackColor = True
        '
        'lblGpsCarteiraPadrao
        '
        Me.lblGpsCarteiraPadrao.AutoSize = True
        Me.lblGpsCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGpsCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGpsCarteiraPadrao.Location = New System.Drawing.Point(319, 71)
        Me.lblGpsCarteiraPadrao.Name = "lblGpsCarteiraPadrao"
        Me.lblGpsCarteiraPadrao.Size = New System.Drawing.Size(96, 13)
        Me.lblGpsCarteiraPadrao.TabIndex = 320
        Me.lblGpsCarteiraPadrao.Tag = "DS_CARTEIRA_TRIBUTO_GPS"
        Me.lblGpsCarteiraPadrao.Text = "Carteira Padrão"
        '
        'txtGpsFormaPagamentoPadrao
        '
        Me.txtGpsFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGpsFormaPagamentoPadrao.Location = New System.Drawing.Point(232, 43)
        Me.txtGpsFormaPagamentoPadrao.MaxLength = 9
        Me.txtGpsFormaPagamentoPadrao.Name = "txtGpsFormaPagamentoPadrao"
        Me.txtGpsFormaPagamentoPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtGpsFormaPagamentoPadrao.TabIndex = 313
        Me.txtGpsFormaPagamentoPadrao.Tag = "CD_FORMA_PAGAMENTO_TRIBUTO_GPS"
        Me.txtGpsFormaPagamentoPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbGpsFormaPagamentoPadrao
        '
        Me.lbGpsFormaPagamentoPadrao.AutoSize = True
        Me.lbGpsFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbGpsFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbGpsFormaPagamentoPadrao.Location = New System.Drawing.Point(71, 46)
        Me.lbGpsFormaPagamentoPadrao.Name = "lbGpsFormaPagamentoPadrao"
        Me.lbGpsFormaPagamentoPadrao.Size = New System.Drawing.Size(146, 13)
        Me.lbGpsFormaPagamentoPadrao.TabIndex = 315
        Me.lbGpsFormaPagamentoPadrao.Tag = ""
        Me.lbGpsFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'btnGpsFormaPagamentoPadrao
        '
        Me.btnGpsFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGpsFormaPagamentoPadrao.Location = New System.Drawing.Point(292, 42)
        Me.btnGpsFormaPagamentoPadrao.Name = "btnGpsFormaPagamentoPadrao"
        Me.btnGpsFormaPagamentoPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnGpsFormaPagamentoPadrao.TabIndex = 314
        Me.btnGpsFormaPagamentoPadrao.Tag = ""
        Me.btnGpsFormaPagamentoPadrao.Text = "..."
        Me.btnGpsFormaPagamentoPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGpsFormaPagamentoPadrao.UseVisualStyleBackColor = True
        '
        'lblGpsFormaPagamentoPadrao
        '
        Me.lblGpsFormaPagamentoPadrao.AutoSize = True
        Me.lblGpsFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGpsFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGpsFormaPagamentoPadrao.Location = New System.Drawing.Point(319, 46)
        Me.lblGpsFormaPagamentoPadrao.Name = "lblGpsFormaPagamentoPadrao"
        Me.lblGpsFormaPagamentoPadrao.Size = New System.Drawing.Size(171, 13)
        Me.lblGpsFormaPagamentoPadrao.TabIndex = 316
        Me.lblGpsFormaPagamentoPadrao.Tag = "DS_FORMA_PAGAMENTO_TRIBUTO_GPS"
        Me.lblGpsFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'txtGpsEntidadePadrao
        '
        Me.txtGpsEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGpsEntidadePadrao.Location = New System.Drawing.Point(232, 19)
        Me.txtGpsEntidadePadrao.MaxLength = 9
        Me.txtGpsEntidadePadrao.Name = "txtGpsEntidadePadrao"
        Me.txtGpsEntidadePadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtGpsEntidadePadrao.TabIndex = 309
        Me.txtGpsEntidadePadrao.Tag = "CD_ENTIDADE_TRIBUTO_GPS"
        Me.txtGpsEntidadePadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbGpsEntidadePadrao
        '
        Me.lbGpsEntidadePadrao.AutoSize = True
        Me.lbGpsEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbGpsEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbGpsEntidadePadrao.Location = New System.Drawing.Point(131, 22)
        Me.lbGpsEntidadePadrao.Name = "lbGpsEntidadePadrao"
        Me.lbGpsEntidadePadrao.Size = New System.Drawing.Size(86, 13)
        Me.lbGpsEntidadePadrao.TabIndex = 311
        Me.lbGpsEntidadePadrao.Tag = ""
        Me.lbGpsEntidadePadrao.Text = "Entidade Padrão"
        '
        'btnGpsEntidadePadrao
        '
        Me.btnGpsEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGpsEntidadePadrao.Location = New System.Drawing.Point(292, 18)
        Me.btnGpsEntidadePadrao.Name = "btnGpsEntidadePadrao"
        Me.btnGpsEntidadePadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnGpsEntidadePadrao.TabIndex = 310
        Me.btnGpsEntidadePadrao.Tag = ""
        Me.btnGpsEntidadePadrao.Text = "..."
        Me.btnGpsEntidadePadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGpsEntidadePadrao.UseVisualStyleBackColor = True
        '
        'lblGpsEntidadePadrao
        '
        Me.lblGpsEntidadePadrao.AutoSize = True
        Me.lblGpsEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGpsEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGpsEntidadePadrao.Location = New System.Drawing.Point(319, 22)
        Me.lblGpsEntidadePadrao.Name = "lblGpsEntidadePadrao"
        Me.lblGpsEntidadePadrao.Size = New System.Drawing.Size(99, 13)
        Me.lblGpsEntidadePadrao.TabIndex = 312
        Me.lblGpsEntidadePadrao.Tag = "DS_ENTIDADE_GPS"
        Me.lblGpsEntidadePadrao.Text = "Entidade Padrão"
        '
        'GbxSindicais
        '
        Me.GbxSindicais.Controls.Add(Me.txtSindicaisCarteiraPadrao)
        Me.GbxSindicais.Controls.Add(Me.lbSindicaisCarteiraPadrao)
        Me.GbxSindicais.Controls.Add(Me.btnSindicaisCarteiraPadrao)
        Me.GbxSindicais.Controls.Add(Me.lblSindicaisCarteiraPadrao)
        Me.GbxSindicais.Controls.Add(Me.txtSindicaisFormaPagamentoPadrao)
        Me.GbxSindicais.Controls.Add(Me.lbSindicaisFormaPagamentoPadrao)
        Me.GbxSindicais.Controls.Add(Me.btnSindicaisFormaPagamentoPadrao)
        Me.GbxSindicais.Controls.Add(Me.lblSindicaisFormaPagamentoPadrao)
        Me.GbxSindicais.Controls.Add(Me.txtSinciaisEntidadePadrao)
        Me.GbxSindicais.Controls.Add(Me.lbSinciaisEntidadePadrao)
        Me.GbxSindicais.Controls.Add(Me.btnSinciaisEntidadePadrao)
        Me.GbxSindicais.Controls.Add(Me.lblSinciaisEntidadePadrao)
        Me.GbxSindicais.Location = New System.Drawing.Point(12, 342)
        Me.GbxSindicais.Name = "GbxSindicais"
        Me.GbxSindicais.Size = New System.Drawing.Size(800, 101)
        Me.GbxSindicais.TabIndex = 3
        Me.GbxSindicais.TabStop = False
        Me.GbxSindicais.Text = "Sindicais"
        '
        'txtSindicaisCarteiraPadrao
        '
        Me.txtSindicaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSindicaisCarteiraPadrao.Location = New System.Drawing.Point(232, 67)
        Me.txtSindicaisCarteiraPadrao.MaxLength = 9
        Me.txtSindicaisCarteiraPadrao.Name = "txtSindicaisCarteiraPadrao"
        Me.txtSindicaisCarteiraPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtSindicaisCarteiraPadrao.TabIndex = 317
        Me.txtSindicaisCarteiraPadrao.Tag = "CD_CARTEIRA_TRIBUTO_SINDICAL"
        Me.txtSindicaisCarteiraPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbSindicaisCarteiraPadrao
        '
        Me.lbSindicaisCarteiraPadrao.AutoSize = True
        Me.lbSindicaisCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbSindicaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbSindicaisCarteiraPadrao.Location = New System.Drawing.Point(134, 70)
        Me.lbSindicaisCarteiraPadrao.Name = "lbSindicaisCarteiraPadrao"
        Me.lbSindicaisCarteiraPadrao.Size = New System.Drawing.Size(83, 13)
        Me.lbSindicaisCarteiraPadrao.TabIndex = 319
        Me.lbSindicaisCarteiraPadrao.Tag = ""
        Me.lbSindicaisCarteiraPadrao.Text = "Carteira Padrão"
        '
        'btnSindicaisCarteiraPadrao
        '
        Me.btnSindicaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSindicaisCarteiraPadrao.Location = New System.Drawing.Point(292, 66)
        Me.btnSindicaisCarteiraPadrao.Name = "btnSindicaisCarteiraPadrao"
        Me.btnSindicaisCarteiraPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnSindicaisCarteiraPadrao.TabIndex = 318
        Me.btnSindicaisCarteiraPadrao.Tag = ""
        Me.btnSindicaisCarteiraPadrao.Text = "..."
        Me.btnSindicaisCarteiraPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSindicaisCarteiraPadrao.UseVisualStyleBackColor = True
        '
        'lblSindicaisCarteiraPadrao
        '
        Me.lblSindicaisCarteiraPadrao.AutoSize = True
        Me.lblSindicaisCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSindicaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSindicaisCarteiraPadrao.Location = New System.Drawing.Point(319, 71)
        Me.lblSindicaisCarteiraPadrao.Name = "lblSindicaisCarteiraPadrao"
        Me.lblSindicaisCarteiraPadrao.Size = New System.Drawing.Size(96, 13)
        Me.lblSindicaisCarteiraPadrao.TabIndex = 320
        Me.lblSindicaisCarteiraPadrao.Tag = "DS_CARTEIRA_TRIBUTO_SINDICAL"
        Me.lblSindicaisCarteiraPadrao.Text = "Carteira Padrão"
        '
        'txtSindicaisFormaPagamentoPadrao
        '
        Me.txtSindicaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSindicaisFormaPagamentoPadrao.Location = New System.Drawing.Point(232, 43)
        Me.txtSindicaisFormaPagamentoPadrao.MaxLength = 9
        Me.txtSindicaisFormaPagamentoPadrao.Name = "txtSindicaisFormaPagamentoPadrao"
        Me.txtSindicaisFormaPagamentoPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtSindicaisFormaPagamentoPadrao.TabIndex = 313
        Me.txtSindicaisFormaPagamentoPadrao.Tag = "CD_FORMA_PAGAMENTO_TRIBUTO_SINDICAL"
        Me.txtSindicaisFormaPagamentoPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbSindicaisFormaPagamentoPadrao
        '
        Me.lbSindicaisFormaPagamentoPadrao.AutoSize = True
        Me.lbSindicaisFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbSindicaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbSindicaisFormaPagamentoPadrao.Location = New System.Drawing.Point(71, 46)
        Me.lbSindicaisFormaPagamentoPadrao.Name = "lbSindicaisFormaPagamentoPadrao"
        Me.lbSindicaisFormaPagamentoPadrao.Size = New System.Drawing.Size(146, 13)
        Me.lbSindicaisFormaPagamentoPadrao.TabIndex = 315
        Me.lbSindicaisFormaPagamentoPadrao.Tag = ""
        Me.lbSindicaisFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'btnSindicaisFormaPagamentoPadrao
        '
        Me.btnSindicaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSindicaisFormaPagamentoPadrao.Location = New System.Drawing.Point(292, 42)
        Me.btnSindicaisFormaPagamentoPadrao.Name = "btnSindicaisFormaPagamentoPadrao"
        Me.btnSindicaisFormaPagamentoPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnSindicaisFormaPagamentoPadrao.TabIndex = 314
        Me.btnSindicaisFormaPagamentoPadrao.Tag = ""
        Me.btnSindicaisFormaPagamentoPadrao.Text = "..."
        Me.btnSindicaisFormaPagamentoPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSindicaisFormaPagamentoPadrao.UseVisualStyleBackColor = True
        '
        'lblSindicaisFormaPagamentoPadrao
        '
        Me.lblSindicaisFormaPagamentoPadrao.AutoSize = True
        Me.lblSindicaisFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSindicaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSindicaisFormaPagamentoPadrao.Location = New System.Drawing.Point(319, 46)
        Me.lblSindicaisFormaPagamentoPadrao.Name = "lblSindicaisFormaPagamentoPadrao"
        Me.lblSindicaisFormaPagamentoPadrao.Size = New System.Drawing.Size(171, 13)
        Me.lblSindicaisFormaPagamentoPadrao.TabIndex = 316
        Me.lblSindicaisFormaPagamentoPadrao.Tag = "DS_FORMA_PAGAMENTO_TRIBUTO_SINDICAL"
        Me.lblSindicaisFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'txtSinciaisEntidadePadrao
        '
        Me.txtSinciaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSinciaisEntidadePadrao.Location = New System.Drawing.Point(232, 19)
        Me.txtSinciaisEntidadePadrao.MaxLength = 9
        Me.txtSinciaisEntidadePadrao.Name = "txtSinciaisEntidadePadrao"
        Me.txtSinciaisEntidadePadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtSinciaisEntidadePadrao.TabIndex = 309
        Me.txtSinciaisEntidadePadrao.Tag = "CD_ENTIDADE_TRIBUTO_SINDICAL"
        Me.txtSinciaisEntidadePadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbSinciaisEntidadePadrao
        '
        Me.lbSinciaisEntidadePadrao.AutoSize = True
        Me.lbSinciaisEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbSinciaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbSinciaisEntidadePadrao.Location = New System.Drawing.Point(131, 22)
        Me.lbSinciaisEntidadePadrao.Name = "lbSinciaisEntidadePadrao"
        Me.lbSinciaisEntidadePadrao.Size = New System.Drawing.Size(86, 13)
        Me.lbSinciaisEntidadePadrao.TabIndex = 311
        Me.lbSinciaisEntidadePadrao.Tag = ""
        Me.lbSinciaisEntidadePadrao.Text = "Entidade Padrão"
        '
        'btnSinciaisEntidadePadrao
        '
        Me.btnSinciaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSinciaisEntidadePadrao.Location = New System.Drawing.Point(292, 18)
        Me.btnSinciaisEntidadePadrao.Name = "btnSinciaisEntidadePadrao"
        Me.btnSinciaisEntidadePadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnSinciaisEntidadePadrao.TabIndex = 310
        Me.btnSinciaisEntidadePadrao.Tag = ""
        Me.btnSinciaisEntidadePadrao.Text = "..."
        Me.btnSinciaisEntidadePadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSinciaisEntidadePadrao.UseVisualStyleBackColor = True
        '
        'lblSinciaisEntidadePadrao
        '
        Me.lblSinciaisEntidadePadrao.AutoSize = True
        Me.lblSinciaisEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSinciaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSinciaisEntidadePadrao.Location = New System.Drawing.Point(319, 22)
        Me.lblSinciaisEntidadePadrao.Name = "lblSinciaisEntidadePadrao"
        Me.lblSinciaisEntidadePadrao.Size = New System.Drawing.Size(99, 13)
        Me.lblSinciaisEntidadePadrao.TabIndex = 312
        Me.lblSinciaisEntidadePadrao.Tag = "DS_ENTIDADE_SINDICAL"
        Me.lblSinciaisEntidadePadrao.Text = "Entidade Padrão"
        '
        'gbxMunicipais
        '
        Me.gbxMunicipais.Controls.Add(Me.txtMunicipaisCarteiraPadrao)
        Me.gbxMunicipais.Controls.Add(Me.lbMunicipaisCarteiraPadrao)
        Me.gbxMunicipais.Controls.Add(Me.btnMunicipaisCarteiraPadrao)
        Me.gbxMunicipais.Controls.Add(Me.lblMunicipaisCarteiraPadrao)
        Me.gbxMunicipais.Controls.Add(Me.txtMunicipaisFormaPagamentoPadrao)
        Me.gbxMunicipais.Controls.Add(Me.lbMunicipaisFormaPagamentoPadrao)
        Me.gbxMunicipais.Controls.Add(Me.btnMunicipaisFormaPagamentoPadrao)
        Me.gbxMunicipais.Controls.Add(Me.lblMunicipaisFormaPagamentoPadrao)
        Me.gbxMunicipais.Controls.Add(Me.txtMunicipaisEntidadePadrao)
        Me.gbxMunicipais.Controls.Add(Me.lbMunicipaisEntidadePadrao)
        Me.gbxMunicipais.Controls.Add(Me.btnMunicipaisEntidadePadrao)
        Me.gbxMunicipais.Controls.Add(Me.lblMunicipaisEntidadePadrao)
        Me.gbxMunicipais.Location = New System.Drawing.Point(12, 235)
        Me.gbxMunicipais.Name = "gbxMunicipais"
        Me.gbxMunicipais.Size = New System.Drawing.Size(800, 101)
        Me.gbxMunicipais.TabIndex = 2
        Me.gbxMunicipais.TabStop = False
        Me.gbxMunicipais.Text = "Municipais"
        '
        'txtMunicipaisCarteiraPadrao
        '
        Me.txtMunicipaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMunicipaisCarteiraPadrao.Location = New System.Drawing.Point(232, 67)
        Me.txtMunicipaisCarteiraPadrao.MaxLength = 9
        Me.txtMunicipaisCarteiraPadrao.Name = "txtMunicipaisCarteiraPadrao"
        Me.txtMunicipaisCarteiraPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtMunicipaisCarteiraPadrao.TabIndex = 317
        Me.txtMunicipaisCarteiraPadrao.Tag = "CD_CARTEIRA_TRIBUTO_MUNICIPAL"
        Me.txtMunicipaisCarteiraPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbMunicipaisCarteiraPadrao
        '
        Me.lbMunicipaisCarteiraPadrao.AutoSize = True
        Me.lbMunicipaisCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbMunicipaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbMunicipaisCarteiraPadrao.Location = New System.Drawing.Point(134, 70)
        Me.lbMunicipaisCarteiraPadrao.Name = "lbMunicipaisCarteiraPadrao"
        Me.lbMunicipaisCarteiraPadrao.Size = New System.Drawing.Size(83, 13)
        Me.lbMunicipaisCarteiraPadrao.TabIndex = 319
        Me.lbMunicipaisCarteiraPadrao.Tag = ""
        Me.lbMunicipaisCarteiraPadrao.Text = "Carteira Padrão"
        '
        'btnMunicipaisCarteiraPadrao
        '
        Me.btnMunicipaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMunicipaisCarteiraPadrao.Location = New System.Drawing.Point(292, 66)
        Me.btnMunicipaisCarteiraPadrao.Name = "btnMunicipaisCarteiraPadrao"
        Me.btnMunicipaisCarteiraPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnMunicipaisCarteiraPadrao.TabIndex = 318
        Me.btnMunicipaisCarteiraPadrao.Tag = ""
        Me.btnMunicipaisCarteiraPadrao.Text = "..."
        Me.btnMunicipaisCarteiraPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMunicipaisCarteiraPadrao.UseVisualStyleBackColor = True
        '
        'lblMunicipaisCarteiraPadrao
        '
        Me.lblMunicipaisCarteiraPadrao.AutoSize = True
        Me.lblMunicipaisCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMunicipaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMunicipaisCarteiraPadrao.Location = New System.Drawing.Point(319, 71)
        Me.lblMunicipaisCarteiraPadrao.Name = "lblMunicipaisCarteiraPadrao"
        Me.lblMunicipaisCarteiraPadrao.Size = New System.Drawing.Size(96, 13)
        Me.lblMunicipaisCarteiraPadrao.TabIndex = 320
        Me.lblMunicipaisCarteiraPadrao.Tag = "DS_CARTEIRA_TRIBUTO_MUNICIPAL"
        Me.lblMunicipaisCarteiraPadrao.Text = "Carteira Padrão"
        '
        'txtMunicipaisFormaPagamentoPadrao
        '
        Me.txtMunicipaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMunicipaisFormaPagamentoPadrao.Location = New System.Drawing.Point(232, 43)
        Me.txtMunicipaisFormaPagamentoPadrao.MaxLength = 9
        Me.txtMunicipaisFormaPagamentoPadrao.Name = "txtMunicipaisFormaPagamentoPadrao"
        Me.txtMunicipaisFormaPagamentoPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtMunicipaisFormaPagamentoPadrao.TabIndex = 313
        Me.txtMunicipaisFormaPagamentoPadrao.Tag = "CD_FORMA_PAGAMENTO_TRIBUTO_MUNICIPAL"
        Me.txtMunicipaisFormaPagamentoPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbMunicipaisFormaPagamentoPadrao
        '
        Me.lbMunicipaisFormaPagamentoPadrao.AutoSize = True
        Me.lbMunicipaisFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbMunicipaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbMunicipaisFormaPagamentoPadrao.Location = New System.Drawing.Point(71, 46)
        Me.lbMunicipaisFormaPagamentoPadrao.Name = "lbMunicipaisFormaPagamentoPadrao"
        Me.lbMunicipaisFormaPagamentoPadrao.Size = New System.Drawing.Size(146, 13)
        Me.lbMunicipaisFormaPagamentoPadrao.TabIndex = 315
        Me.lbMunicipaisFormaPagamentoPadrao.Tag = ""
        Me.lbMunicipaisFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'btnMunicipaisFormaPagamentoPadrao
        '
        Me.btnMunicipaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMunicipaisFormaPagamentoPadrao.Location = New System.Drawing.Point(292, 42)
        Me.btnMunicipaisFormaPagamentoPadrao.Name = "btnMunicipaisFormaPagamentoPadrao"
        Me.btnMunicipaisFormaPagamentoPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnMunicipaisFormaPagamentoPadrao.TabIndex = 314
        Me.btnMunicipaisFormaPagamentoPadrao.Tag = ""
        Me.btnMunicipaisFormaPagamentoPadrao.Text = "..."
        Me.btnMunicipaisFormaPagamentoPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMunicipaisFormaPagamentoPadrao.UseVisualStyleBackColor = True
        '
        'lblMunicipaisFormaPagamentoPadrao
        '
        Me.lblMunicipaisFormaPagamentoPadrao.AutoSize = True
        Me.lblMunicipaisFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMunicipaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMunicipaisFormaPagamentoPadrao.Location = New System.Drawing.Point(319, 46)
        Me.lblMunicipaisFormaPagamentoPadrao.Name = "lblMunicipaisFormaPagamentoPadrao"
        Me.lblMunicipaisFormaPagamentoPadrao.Size = New System.Drawing.Size(171, 13)
        Me.lblMunicipaisFormaPagamentoPadrao.TabIndex = 316
        Me.lblMunicipaisFormaPagamentoPadrao.Tag = "DS_FORMA_PAGAMENTO_TRIBUTO_MUNICIPAL"
        Me.lblMunicipaisFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'txtMunicipaisEntidadePadrao
        '
        Me.txtMunicipaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMunicipaisEntidadePadrao.Location = New System.Drawing.Point(232, 19)
        Me.txtMunicipaisEntidadePadrao.MaxLength = 9
        Me.txtMunicipaisEntidadePadrao.Name = "txtMunicipaisEntidadePadrao"
        Me.txtMunicipaisEntidadePadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtMunicipaisEntidadePadrao.TabIndex = 309
        Me.txtMunicipaisEntidadePadrao.Tag = "CD_ENTIDADE_TRIBUTO_MUNICIPAL"
        Me.txtMunicipaisEntidadePadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbMunicipaisEntidadePadrao
        '
        Me.lbMunicipaisEntidadePadrao.AutoSize = True
        Me.lbMunicipaisEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbMunicipaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbMunicipaisEntidadePadrao.Location = New System.Drawing.Point(131, 22)
        Me.lbMunicipaisEntidadePadrao.Name = "lbMunicipaisEntidadePadrao"
        Me.lbMunicipaisEntidadePadrao.Size = New System.Drawing.Size(86, 13)
        Me.lbMunicipaisEntidadePadrao.TabIndex = 311
        Me.lbMunicipaisEntidadePadrao.Tag = ""
        Me.lbMunicipaisEntidadePadrao.Text = "Entidade Padrão"
        '
        'btnMunicipaisEntidadePadrao
        '
        Me.btnMunicipaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMunicipaisEntidadePadrao.Location = New System.Drawing.Point(292, 18)
        Me.btnMunicipaisEntidadePadrao.Name = "btnMunicipaisEntidadePadrao"
        Me.btnMunicipaisEntidadePadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnMunicipaisEntidadePadrao.TabIndex = 310
        Me.btnMunicipaisEntidadePadrao.Tag = ""
        Me.btnMunicipaisEntidadePadrao.Text = "..."
        Me.btnMunicipaisEntidadePadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMunicipaisEntidadePadrao.UseVisualStyleBackColor = True
        '
        'lblMunicipaisEntidadePadrao
        '
        Me.lblMunicipaisEntidadePadrao.AutoSize = True
        Me.lblMunicipaisEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMunicipaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMunicipaisEntidadePadrao.Location = New System.Drawing.Point(319, 22)
        Me.lblMunicipaisEntidadePadrao.Name = "lblMunicipaisEntidadePadrao"
        Me.lblMunicipaisEntidadePadrao.Size = New System.Drawing.Size(99, 13)
        Me.lblMunicipaisEntidadePadrao.TabIndex = 312
        Me.lblMunicipaisEntidadePadrao.Tag = "DS_ENTIDADE_MUNICIPAL"
        Me.lblMunicipaisEntidadePadrao.Text = "Entidade Padrão"
        '
        'gbxEstaduais
        '
        Me.gbxEstaduais.Controls.Add(Me.txtEstaduaisCarteiraPadrao)
        Me.gbxEstaduais.Controls.Add(Me.lbEstaduaisCarteiraPadrao)
        Me.gbxEstaduais.Controls.Add(Me.btnEstaduaisCarteiraPadrao)
        Me.gbxEstaduais.Controls.Add(Me.lblEstaduaisCarteiraPadrao)
        Me.gbxEstaduais.Controls.Add(Me.txtEstaduaisFormaPagamentoPadrao)
        Me.gbxEstaduais.Controls.Add(Me.lbEstaduaisFormaPagamentoPadrao)
        Me.gbxEstaduais.Controls.Add(Me.btnEstaduaisFormaPagamentoPadrao)
        Me.gbxEstaduais.Controls.Add(Me.lblEstaduaisFormaPagamentoPadrao)
        Me.gbxEstaduais.Controls.Add(Me.txtEstaduaisEntidadePadrao)
        Me.gbxEstaduais.Controls.Add(Me.lbEstatuaisEntidadePadrao)
        Me.gbxEstaduais.Controls.Add(Me.btnEstatuaisEntidadePadrao)
        Me.gbxEstaduais.Controls.Add(Me.lblEstaduaisEntidadePadrao)
        Me.gbxEstaduais.Location = New System.Drawing.Point(12, 128)
        Me.gbxEstaduais.Name = "gbxEstaduais"
        Me.gbxEstaduais.Size = New System.Drawing.Size(800, 101)
        Me.gbxEstaduais.TabIndex = 1
        Me.gbxEstaduais.TabStop = False
        Me.gbxEstaduais.Text = "Estaduais"
        '
        'txtEstaduaisCarteiraPadrao
        '
        Me.txtEstaduaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEstaduaisCarteiraPadrao.Location = New System.Drawing.Point(232, 67)
        Me.txtEstaduaisCarteiraPadrao.MaxLength = 9
        Me.txtEstaduaisCarteiraPadrao.Name = "txtEstaduaisCarteiraPadrao"
        Me.txtEstaduaisCarteiraPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtEstaduaisCarteiraPadrao.TabIndex = 305
        Me.txtEstaduaisCarteiraPadrao.Tag = "CD_CARTEIRA_TRIBUTO_ESTADUAL"
        Me.txtEstaduaisCarteiraPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbEstaduaisCarteiraPadrao
        '
        Me.lbEstaduaisCarteiraPadrao.AutoSize = True
        Me.lbEstaduaisCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbEstaduaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbEstaduaisCarteiraPadrao.Location = New System.Drawing.Point(134, 70)
        Me.lbEstaduaisCarteiraPadrao.Name = "lbEstaduaisCarteiraPadrao"
        Me.lbEstaduaisCarteiraPadrao.Size = New System.Drawing.Size(83, 13)
        Me.lbEstaduaisCarteiraPadrao.TabIndex = 307
        Me.lbEstaduaisCarteiraPadrao.Tag = ""
        Me.lbEstaduaisCarteiraPadrao.Text = "Carteira Padrão"
        '
        'btnEstaduaisCarteiraPadrao
        '
        Me.btnEstaduaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEstaduaisCarteiraPadrao.Location = New System.Drawing.Point(292, 66)
        Me.btnEstaduaisCarteiraPadrao.Name = "btnEstaduaisCarteiraPadrao"
        Me.btnEstaduaisCarteiraPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnEstaduaisCarteiraPadrao.TabIndex = 306
        Me.btnEstaduaisCarteiraPadrao.Tag = ""
        Me.btnEstaduaisCarteiraPadrao.Text = "..."
        Me.btnEstaduaisCarteiraPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEstaduaisCarteiraPadrao.UseVisualStyleBackColor = True
        '
        'lblEstaduaisCarteiraPadrao
        '
        Me.lblEstaduaisCarteiraPadrao.AutoSize = True
        Me.lblEstaduaisCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEstaduaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstaduaisCarteiraPadrao.Location = New System.Drawing.Point(319, 71)
        Me.lblEstaduaisCarteiraPadrao.Name = "lblEstaduaisCarteiraPadrao"
        Me.lblEstaduaisCarteiraPadrao.Size = New System.Drawing.Size(96, 13)
        Me.lblEstaduaisCarteiraPadrao.TabIndex = 308
        Me.lblEstaduaisCarteiraPadrao.Tag = "DS_CARTEIRA_TRIBUTO_ESTADUAL"
        Me.lblEstaduaisCarteiraPadrao.Text = "Carteira Padrão"
        '
        'txtEstaduaisFormaPagamentoPadrao
        '
        Me.txtEstaduaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEstaduaisFormaPagamentoPadrao.Location = New System.Drawing.Point(232, 43)
        Me.txtEstaduaisFormaPagamentoPadrao.MaxLength = 9
        Me.txtEstaduaisFormaPagamentoPadrao.Name = "txtEstaduaisFormaPagamentoPadrao"
        Me.txtEstaduaisFormaPagamentoPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtEstaduaisFormaPagamentoPadrao.TabIndex = 301
        Me.txtEstaduaisFormaPagamentoPadrao.Tag = "CD_FORMA_PAGAMENTO_TRIBUTO_ESTADUAL"
        Me.txtEstaduaisFormaPagamentoPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbEstaduaisFormaPagamentoPadrao
        '
        Me.lbEstaduaisFormaPagamentoPadrao.AutoSize = True
        Me.lbEstaduaisFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbEstaduaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbEstaduaisFormaPagamentoPadrao.Location = New System.Drawing.Point(71, 46)
        Me.lbEstaduaisFormaPagamentoPadrao.Name = "lbEstaduaisFormaPagamentoPadrao"
        Me.lbEstaduaisFormaPagamentoPadrao.Size = New System.Drawing.Size(146, 13)
        Me.lbEstaduaisFormaPagamentoPadrao.TabIndex = 303
        Me.lbEstaduaisFormaPagamentoPadrao.Tag = ""
        Me.lbEstaduaisFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'btnEstaduaisFormaPagamentoPadrao
        '
        Me.btnEstaduaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEstaduaisFormaPagamentoPadrao.Location = New System.Drawing.Point(292, 42)
        Me.btnEstaduaisFormaPagamentoPadrao.Name = "btnEstaduaisFormaPagamentoPadrao"
        Me.btnEstaduaisFormaPagamentoPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnEstaduaisFormaPagamentoPadrao.TabIndex = 302
        Me.btnEstaduaisFormaPagamentoPadrao.Tag = ""
        Me.btnEstaduaisFormaPagamentoPadrao.Text = "..."
        Me.btnEstaduaisFormaPagamentoPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEstaduaisFormaPagamentoPadrao.UseVisualStyleBackColor = True
        '
        'lblEstaduaisFormaPagamentoPadrao
        '
        Me.lblEstaduaisFormaPagamentoPadrao.AutoSize = True
        Me.lblEstaduaisFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEstaduaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstaduaisFormaPagamentoPadrao.Location = New System.Drawing.Point(319, 46)
        Me.lblEstaduaisFormaPagamentoPadrao.Name = "lblEstaduaisFormaPagamentoPadrao"
        Me.lblEstaduaisFormaPagamentoPadrao.Size = New System.Drawing.Size(171, 13)
        Me.lblEstaduaisFormaPagamentoPadrao.TabIndex = 304
        Me.lblEstaduaisFormaPagamentoPadrao.Tag = "DS_FORMA_PAGAMENTO_TRIBUTO_ESTADUAL"
        Me.lblEstaduaisFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'txtEstaduaisEntidadePadrao
        '
        Me.txtEstaduaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEstaduaisEntidadePadrao.Location = New System.Drawing.Point(232, 19)
        Me.txtEstaduaisEntidadePadrao.MaxLength = 9
        Me.txtEstaduaisEntidadePadrao.Name = "txtEstaduaisEntidadePadrao"
        Me.txtEstaduaisEntidadePadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtEstaduaisEntidadePadrao.TabIndex = 297
        Me.txtEstaduaisEntidadePadrao.Tag = "CD_ENTIDADE_TRIBUTO_ESTADUAL"
        Me.txtEstaduaisEntidadePadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbEstatuaisEntidadePadrao
        '
        Me.lbEstatuaisEntidadePadrao.AutoSize = True
        Me.lbEstatuaisEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbEstatuaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbEstatuaisEntidadePadrao.Location = New System.Drawing.Point(131, 22)
        Me.lbEstatuaisEntidadePadrao.Name = "lbEstatuaisEntidadePadrao"
        Me.lbEstatuaisEntidadePadrao.Size = New System.Drawing.Size(86, 13)
        Me.lbEstatuaisEntidadePadrao.TabIndex = 299
        Me.lbEstatuaisEntidadePadrao.Tag = ""
        Me.lbEstatuaisEntidadePadrao.Text = "Entidade Padrão"
        '
        'btnEstatuaisEntidadePadrao
        '
        Me.btnEstatuaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEstatuaisEntidadePadrao.Location = New System.Drawing.Point(292, 18)
        Me.btnEstatuaisEntidadePadrao.Name = "btnEstatuaisEntidadePadrao"
        Me.btnEstatuaisEntidadePadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnEstatuaisEntidadePadrao.TabIndex = 298
        Me.btnEstatuaisEntidadePadrao.Tag = ""
        Me.btnEstatuaisEntidadePadrao.Text = "..."
        Me.btnEstatuaisEntidadePadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEstatuaisEntidadePadrao.UseVisualStyleBackColor = True
        '
        'lblEstaduaisEntidadePadrao
        '
        Me.lblEstaduaisEntidadePadrao.AutoSize = True
        Me.lblEstaduaisEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEstaduaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstaduaisEntidadePadrao.Location = New System.Drawing.Point(319, 22)
        Me.lblEstaduaisEntidadePadrao.Name = "lblEstaduaisEntidadePadrao"
        Me.lblEstaduaisEntidadePadrao.Size = New System.Drawing.Size(99, 13)
        Me.lblEstaduaisEntidadePadrao.TabIndex = 300
        Me.lblEstaduaisEntidadePadrao.Tag = "DS_ENTIDADE_ESTADUAL"
        Me.lblEstaduaisEntidadePadrao.Text = "Entidade Padrão"
        '
        'gbxFederais
        '
        Me.gbxFederais.Controls.Add(Me.txtFederaisCarteiraPadrao)
        Me.gbxFederais.Controls.Add(Me.lbFederaisCarteiraPadrao)
        Me.gbxFederais.Controls.Add(Me.btnFederaisCarteiraPadrao)
        Me.gbxFederais.Controls.Add(Me.lblFederaisCarteiraPadrao)
        Me.gbxFederais.Controls.Add(Me.txtFederaisFormaPagamentoPadrao)
        Me.gbxFederais.Controls.Add(Me.lbFederaisFormaPagamentoPadrao)
        Me.gbxFederais.Controls.Add(Me.btnFederaisFormaPagamentoPadrao)
        Me.gbxFederais.Controls.Add(Me.lblFederaisFormaPagamentoPadrao)
        Me.gbxFederais.Controls.Add(Me.txtFederaisEntidadePadrao)
        Me.gbxFederais.Controls.Add(Me.lbFederaisEntidadePadrao)
        Me.gbxFederais.Controls.Add(Me.btnFederaisEntidadePadrao)
        Me.gbxFederais.Controls.Add(Me.lblFederaisEntidadePadrao)
        Me.gbxFederais.Location = New System.Drawing.Point(12, 20)
        Me.gbxFederais.Name = "gbxFederais"
        Me.gbxFederais.Size = New System.Drawing.Size(800, 102)
        Me.gbxFederais.TabIndex = 0
        Me.gbxFederais.TabStop = False
        Me.gbxFederais.Text = "Federais"
        '
        'txtFederaisCarteiraPadrao
        '
        Me.txtFederaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFederaisCarteiraPadrao.Location = New System.Drawing.Point(232, 67)
        Me.txtFederaisCarteiraPadrao.MaxLength = 9
        Me.txtFederaisCarteiraPadrao.Name = "txtFederaisCarteiraPadrao"
        Me.txtFederaisCarteiraPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtFederaisCarteiraPadrao.TabIndex = 9
        Me.txtFederaisCarteiraPadrao.Tag = "CD_CARTEIRA_TRIBUTO_FEDERAL"
        Me.txtFederaisCarteiraPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbFederaisCarteiraPadrao
        '
        Me.lbFederaisCarteiraPadrao.AutoSize = True
        Me.lbFederaisCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFederaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbFederaisCarteiraPadrao.Location = New System.Drawing.Point(134, 70)
        Me.lbFederaisCarteiraPadrao.Name = "lbFederaisCarteiraPadrao"
        Me.lbFederaisCarteiraPadrao.Size = New System.Drawing.Size(83, 13)
        Me.lbFederaisCarteiraPadrao.TabIndex = 295
        Me.lbFederaisCarteiraPadrao.Tag = ""
        Me.lbFederaisCarteiraPadrao.Text = "Carteira Padrão"
        '
        'btnFederaisCarteiraPadrao
        '
        Me.btnFederaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFederaisCarteiraPadrao.Location = New System.Drawing.Point(292, 66)
        Me.btnFederaisCarteiraPadrao.Name = "btnFederaisCarteiraPadrao"
        Me.btnFederaisCarteiraPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnFederaisCarteiraPadrao.TabIndex = 10
        Me.btnFederaisCarteiraPadrao.Tag = ""
        Me.btnFederaisCarteiraPadrao.Text = "..."
        Me.btnFederaisCarteiraPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFederaisCarteiraPadrao.UseVisualStyleBackColor = True
        '
        'lblFederaisCarteiraPadrao
        '
        Me.lblFederaisCarteiraPadrao.AutoSize = True
        Me.lblFederaisCarteiraPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFederaisCarteiraPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFederaisCarteiraPadrao.Location = New System.Drawing.Point(319, 71)
        Me.lblFederaisCarteiraPadrao.Name = "lblFederaisCarteiraPadrao"
        Me.lblFederaisCarteiraPadrao.Size = New System.Drawing.Size(96, 13)
        Me.lblFederaisCarteiraPadrao.TabIndex = 296
        Me.lblFederaisCarteiraPadrao.Tag = "DS_CARTEIRA_TRIBUTO_FEDERAL"
        Me.lblFederaisCarteiraPadrao.Text = "Carteira Padrão"
        '
        'txtFederaisFormaPagamentoPadrao
        '
        Me.txtFederaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFederaisFormaPagamentoPadrao.Location = New System.Drawing.Point(232, 43)
        Me.txtFederaisFormaPagamentoPadrao.MaxLength = 9
        Me.txtFederaisFormaPagamentoPadrao.Name = "txtFederaisFormaPagamentoPadrao"
        Me.txtFederaisFormaPagamentoPadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtFederaisFormaPagamentoPadrao.TabIndex = 7
        Me.txtFederaisFormaPagamentoPadrao.Tag = "CD_FORMA_PAGAMENTO_TRIBUTO_FEDERAL"
        Me.txtFederaisFormaPagamentoPadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbFederaisFormaPagamentoPadrao
        '
        Me.lbFederaisFormaPagamentoPadrao.AutoSize = True
        Me.lbFederaisFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFederaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbFederaisFormaPagamentoPadrao.Location = New System.Drawing.Point(71, 46)
        Me.lbFederaisFormaPagamentoPadrao.Name = "lbFederaisFormaPagamentoPadrao"
        Me.lbFederaisFormaPagamentoPadrao.Size = New System.Drawing.Size(146, 13)
        Me.lbFederaisFormaPagamentoPadrao.TabIndex = 291
        Me.lbFederaisFormaPagamentoPadrao.Tag = ""
        Me.lbFederaisFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'btnFederaisFormaPagamentoPadrao
        '
        Me.btnFederaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFederaisFormaPagamentoPadrao.Location = New System.Drawing.Point(292, 42)
        Me.btnFederaisFormaPagamentoPadrao.Name = "btnFederaisFormaPagamentoPadrao"
        Me.btnFederaisFormaPagamentoPadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnFederaisFormaPagamentoPadrao.TabIndex = 8
        Me.btnFederaisFormaPagamentoPadrao.Tag = ""
        Me.btnFederaisFormaPagamentoPadrao.Text = "..."
        Me.btnFederaisFormaPagamentoPadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFederaisFormaPagamentoPadrao.UseVisualStyleBackColor = True
        '
        'lblFederaisFormaPagamentoPadrao
        '
        Me.lblFederaisFormaPagamentoPadrao.AutoSize = True
        Me.lblFederaisFormaPagamentoPadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFederaisFormaPagamentoPadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFederaisFormaPagamentoPadrao.Location = New System.Drawing.Point(319, 46)
        Me.lblFederaisFormaPagamentoPadrao.Name = "lblFederaisFormaPagamentoPadrao"
        Me.lblFederaisFormaPagamentoPadrao.Size = New System.Drawing.Size(171, 13)
        Me.lblFederaisFormaPagamentoPadrao.TabIndex = 292
        Me.lblFederaisFormaPagamentoPadrao.Tag = "DS_FORMA_PAGAMENTO_TRIBUTO_FEDERAL"
        Me.lblFederaisFormaPagamentoPadrao.Text = "Forma de Pagamento Padrão"
        '
        'txtFederaisEntidadePadrao
        '
        Me.txtFederaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFederaisEntidadePadrao.Location = New System.Drawing.Point(232, 19)
        Me.txtFederaisEntidadePadrao.MaxLength = 9
        Me.txtFederaisEntidadePadrao.Name = "txtFederaisEntidadePadrao"
        Me.txtFederaisEntidadePadrao.Size = New System.Drawing.Size(60, 21)
        Me.txtFederaisEntidadePadrao.TabIndex = 5
        Me.txtFederaisEntidadePadrao.Tag = "CD_ENTIDADE_TRIBUTO_FEDERAL"
        Me.txtFederaisEntidadePadrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbFederaisEntidadePadrao
        '
        Me.lbFederaisEntidadePadrao.AutoSize = True
        Me.lbFederaisEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFederaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbFederaisEntidadePadrao.Location = New System.Drawing.Point(131, 22)
        Me.lbFederaisEntidadePadrao.Name = "lbFederaisEntidadePadrao"
        Me.lbFederaisEntidadePadrao.Size = New System.Drawing.Size(86, 13)
        Me.lbFederaisEntidadePadrao.TabIndex = 287
        Me.lbFederaisEntidadePadrao.Tag = ""
        Me.lbFederaisEntidadePadrao.Text = "Entidade Padrão"
        '
        'btnFederaisEntidadePadrao
        '
        Me.btnFederaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFederaisEntidadePadrao.Location = New System.Drawing.Point(292, 18)
        Me.btnFederaisEntidadePadrao.Name = "btnFederaisEntidadePadrao"
        Me.btnFederaisEntidadePadrao.Size = New System.Drawing.Size(25, 23)
        Me.btnFederaisEntidadePadrao.TabIndex = 6
        Me.btnFederaisEntidadePadrao.Tag = ""
        Me.btnFederaisEntidadePadrao.Text = "..."
        Me.btnFederaisEntidadePadrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFederaisEntidadePadrao.UseVisualStyleBackColor = True
        '
        'lblFederaisEntidadePadrao
        '
        Me.lblFederaisEntidadePadrao.AutoSize = True
        Me.lblFederaisEntidadePadrao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFederaisEntidadePadrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFederaisEntidadePadrao.Location = New System.Drawing.Point(319, 22)
        Me.lblFederaisEntidadePadrao.Name = "lblFederaisEntidadePadrao"
        Me.lblFederaisEntidadePadrao.Size = New System.Drawing.Size(99, 13)
        Me.lblFederaisEntidadePadrao.TabIndex = 288
        Me.lblFederaisEntidadePadrao.Tag = "DS_ENTIDADE_FEDERAL"
        Me.lblFederaisEntidadePadrao.Text = "Entidade Padrão"
        '
        'gbxGerais
        '
        Me.gbxGerais.Controls.Add(Me.txtGeraisFilial)
        Me.gbxGerais.Controls.Add(Me.Label3)
        Me.gbxGerais.Controls.Add(Me.txtDataInicialIntegracao)
        Me.gbxGerais.Controls.Add(Me.labelDataRecebimento)
        Me.gbxGerais.Controls.Add(Me.txtGeraisHoraIntegracaoDiaria)
        Me.gbxGerais.Controls.Add(Me.Label1)
        Me.gbxGerais.Controls.Add(Me.lbDescricaoCiclo)
        Me.gbxGerais.Controls.Add(Me.txtGeraisEmpresa)
        Me.gbxGerais.Controls.Add(Me.lbGeraisEmpresa)
        Me.gbxGerais.Controls.Add(Me.lblCodigo)
        Me.gbxGerais.Controls.Add(Me.lbCodigo)
        Me.gbxGerais.Controls.Add(Me.cmbGeraisIntegracaoAutomatizada)
        Me.gbxGerais.Controls.Add(Me.lbGeraisIntegracaoAutomatizada)
        Me.gbxGerais.Controls.Add(Me.txtGeraisPeriodoCicloIntegracao)
        Me.gbxGerais.Controls.Add(Me.lbGeraisPeriodoCicloIntegracao)
        Me.gbxGerais.Controls.Add(Me.txtGeraisConexaoIntegracao)
        Me.gbxGerais.Controls.Add(Me.lbGeraisConexaoIntegracao)
        Me.gbxGerais.Controls.Add(Me.btnGeraisConexaoIntegracao)
        Me.gbxGerais.Controls.Add(Me.lblGeraisConexaoIntegracao)
        Me.gbxGerais.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxGerais.Location = New System.Drawing.Point(0, 22)
        Me.gbxGerais.Name = "gbxGerais"
        Me.gbxGerais.Size = New System.Drawing.Size(1008, 222)
        Me.gbxGerais.TabIndex = 264
        Me.gbxGerais.TabStop = False
        Me.gbxGerais.Text = "Gerais"
        '
        'txtGeraisFilial
        '
        Me.txtGeraisFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGeraisFilial.Location = New System.Drawing.Point(244, 64)
        Me.txtGeraisFilial.MaxLength = 9
        Me.txtGeraisFilial.Name = "txtGeraisFilial"
        Me.txtGeraisFilial.Size = New System.Drawing.Size(85, 21)
        Me.txtGeraisFilial.TabIndex = 325
        Me.txtGeraisFilial.Tag = "CD_FILIAL"
        Me.txtGeraisFilial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(197, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 326
        Me.Label3.Tag = ""
        Me.Label3.Text = "Filial"
        '
        'txtDataInicialIntegracao
        '
        Me.txtDataInicialIntegracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicialIntegracao.Location = New System.Drawing.Point(244, 185)
        Me.txtDataInicialIntegracao.MaxLength = 14
        Me.txtDataInicialIntegracao.Name = "txtDataInicialIntegracao"
        Me.txtDataInicialIntegracao.Size = New System.Drawing.Size(85, 21)
        Me.txtDataInicialIntegracao.TabIndex = 324
        Me.txtDataInicialIntegracao.Tag = "DT_INICIAL_INTEGRACAO"
        Me.txtDataInicialIntegracao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelDataRecebimento
        '
        Me.labelDataRecebimento.AutoSize = True
        Me.labelDataRecebimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDataRecebimento.Location = New System.Drawing.Point(92, 188)
        Me.labelDataRecebimento.Name = "labelDataRecebimento"
        Me.labelDataRecebimento.Size = New System.Drawing.Size(137, 13)
        Me.labelDataRecebimento.TabIndex = 323
        Me.labelDataRecebimento.Text = "Data Inicial Integração"
        '
        'txtGeraisHoraIntegracaoDiaria
        '
        Me.txtGeraisHoraIntegracaoDiaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGeraisHoraIntegracaoDiaria.Location = New System.Drawing.Point(244, 161)
        Me.txtGeraisHoraIntegracaoDiaria.MaxLength = 9
        Me.txtGeraisHoraIntegracaoDiaria.Name = "txtGeraisHoraIntegracaoDiaria"
        Me.txtGeraisHoraIntegracaoDiaria.Size = New System.Drawing.Size(60, 21)
        Me.txtGeraisHoraIntegracaoDiaria.TabIndex = 314
        Me.txtGeraisHoraIntegracaoDiaria.Tag = "HR_INTEGRACAO_DIARIA"
        Me.txtGeraisHoraIntegracaoDiaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(80, 164)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 13)
        Me.Label1.TabIndex = 315
        Me.Label1.Tag = ""
        Me.Label1.Text = "Horário integração Diária"
        '
        'lbDescricaoCiclo
        '
        Me.lbDescricaoCiclo.AutoSize = True
        Me.lbDescricaoCiclo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricaoCiclo.Location = New System.Drawing.Point(310, 140)
        Me.lbDescricaoCiclo.Name = "lbDescricaoCiclo"
        Me.lbDescricaoCiclo.Size = New System.Drawing.Size(147, 13)
        Me.lbDescricaoCiclo.TabIndex = 313
        Me.lbDescricaoCiclo.Text = "[MEDIDO EM MINUTOS]"
        '
        'txtGeraisEmpresa
        '
        Me.txtGeraisEmpresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGeraisEmpresa.Location = New System.Drawing.Point(244, 40)
        Me.txtGeraisEmpresa.MaxLength = 9
        Me.txtGeraisEmpresa.Name = "txtGeraisEmpresa"
        Me.txtGeraisEmpresa.Size = New System.Drawing.Size(85, 21)
        Me.txtGeraisEmpresa.TabIndex = 0
        Me.txtGeraisEmpresa.Tag = "CD_EMPRESA"
        Me.txtGeraisEmpresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbGeraisEmpresa
        '
        Me.lbGeraisEmpresa.AutoSize = True
        Me.lbGeraisEmpresa.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbGeraisEmpresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbGeraisEmpresa.Location = New System.Drawing.Point(173, 43)
        Me.lbGeraisEmpresa.Name = "lbGeraisEmpresa"
        Me.lbGeraisEmpresa.Size = New System.Drawing.Size(56, 13)
        Me.lbGeraisEmpresa.TabIndex = 312
        Me.lbGeraisEmpresa.Tag = ""
        Me.lbGeraisEmpresa.Text = "Empresa"
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCodigo.Location = New System.Drawing.Point(241, 19)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(45, 13)
        Me.lblCodigo.TabIndex = 310
        Me.lblCodigo.Tag = "CD_CODIGO"
        Me.lblCodigo.Text = "Código"
        '
        'lbCodigo
        '
        Me.lbCodigo.AutoSize = True
        Me.lbCodigo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbCodigo.Location = New System.Drawing.Point(184, 19)
        Me.lbCodigo.Name = "lbCodigo"
        Me.lbCodigo.Size = New System.Drawing.Size(45, 13)
        Me.lbCodigo.TabIndex = 309
        Me.lbCodigo.Tag = ""
        Me.lbCodigo.Text = "Código"
        '
        'cmbGeraisIntegracaoAutomatizada
        '
        Me.cmbGeraisIntegracaoAutomatizada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGeraisIntegracaoAutomatizada.FormattingEnabled = True
        Me.cmbGeraisIntegracaoAutomatizada.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGeraisIntegracaoAutomatizada.Location = New System.Drawing.Point(244, 112)
        Me.cmbGeraisIntegracaoAutomatizada.Name = "cmbGeraisIntegracaoAutomatizada"
        Me.cmbGeraisIntegracaoAutomatizada.Size = New System.Drawing.Size(85, 21)
        Me.cmbGeraisIntegracaoAutomatizada.TabIndex = 4
        Me.cmbGeraisIntegracaoAutomatizada.Tag = "X_INTEGRACAO_AUTOMATIZADA"
        '
        'lbGeraisIntegracaoAutomatizada
        '
        Me.lbGeraisIntegracaoAutomatizada.AutoSize = True
        Me.lbGeraisIntegracaoAutomatizada.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbGeraisIntegracaoAutomatizada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbGeraisIntegracaoAutomatizada.Location = New System.Drawing.Point(76, 115)
        Me.lbGeraisIntegracaoAutomatizada.Name = "lbGeraisIntegracaoAutomatizada"
        Me.lbGeraisIntegracaoAutomatizada.Size = New System.Drawing.Size(153, 13)
        Me.lbGeraisIntegracaoAutomatizada.TabIndex = 307
        Me.lbGeraisIntegracaoAutomatizada.Tag = ""
        Me.lbGeraisIntegracaoAutomatizada.Text = "Integração Automatizada"
        '
        'txtGeraisPeriodoCicloIntegracao
        '
        Me.txtGeraisPeriodoCicloIntegracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGeraisPeriodoCicloIntegracao.Location = New System.Drawing.Point(244, 137)
        Me.txtGeraisPeriodoCicloIntegracao.MaxLength = 9
        Me.txtGeraisPeriodoCicloIntegracao.Name = "txtGeraisPeriodoCicloIntegracao"
        Me.txtGeraisPeriodoCicloIntegracao.Size = New System.Drawing.Size(60, 21)
        Me.txtGeraisPeriodoCicloIntegracao.TabIndex = 3
        Me.txtGeraisPeriodoCicloIntegracao.Tag = "VL_PERIODO_CICLO"
        Me.txtGeraisPeriodoCicloIntegracao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbGeraisPeriodoCicloIntegracao
        '
        Me.lbGeraisPeriodoCicloIntegracao.AutoSize = True
        Me.lbGeraisPeriodoCicloIntegracao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbGeraisPeriodoCicloIntegracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbGeraisPeriodoCicloIntegracao.Location = New System.Drawing.Point(84, 140)
        Me.lbGeraisPeriodoCicloIntegracao.Name = "lbGeraisPeriodoCicloIntegracao"
        Me.lbGeraisPeriodoCicloIntegracao.Size = New System.Drawing.Size(145, 13)
        Me.lbGeraisPeriodoCicloIntegracao.TabIndex = 303
        Me.lbGeraisPeriodoCicloIntegracao.Tag = ""
        Me.lbGeraisPeriodoCicloIntegracao.Text = "Período Ciclo Integração"
        '
        'txtGeraisConexaoIntegracao
        '
        Me.txtGeraisConexaoIntegracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGeraisConexaoIntegracao.Location = New System.Drawing.Point(244, 88)
        Me.txtGeraisConexaoIntegracao.MaxLength = 9
        Me.txtGeraisConexaoIntegracao.Name = "txtGeraisConexaoIntegracao"
        Me.txtGeraisConexaoIntegracao.Size = New System.Drawing.Size(60, 21)
        Me.txtGeraisConexaoIntegracao.TabIndex = 1
        Me.txtGeraisConexaoIntegracao.Tag = "CD_CONEXAO_INTEGRACAO"
        Me.txtGeraisConexaoIntegracao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbGeraisConexaoIntegracao
        '
        Me.lbGeraisConexaoIntegracao.AutoSize = True
        Me.lbGeraisConexaoIntegracao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbGeraisConexaoIntegracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbGeraisConexaoIntegracao.Location = New System.Drawing.Point(107, 91)
        Me.lbGeraisConexaoIntegracao.Name = "lbGeraisConexaoIntegracao"
        Me.lbGeraisConexaoIntegracao.Size = New System.Drawing.Size(122, 13)
        Me.lbGeraisConexaoIntegracao.TabIndex = 299
        Me.lbGeraisConexaoIntegracao.Tag = ""
        Me.lbGeraisConexaoIntegracao.Text = "Conexão Integração"
        '
        'btnGeraisConexaoIntegracao
        '
        Me.btnGeraisConexaoIntegracao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGeraisConexaoIntegracao.Location = New System.Drawing.Point(304, 87)
        Me.btnGeraisConexaoIntegracao.Name = "btnGeraisConexaoIntegracao"
        Me.btnGeraisConexaoIntegracao.Size = New System.Drawing.Size(25, 23)
        Me.btnGeraisConexaoIntegracao.TabIndex = 2
        Me.btnGeraisConexaoIntegracao.Tag = ""
        Me.btnGeraisConexaoIntegracao.Text = "..."
        Me.btnGeraisConexaoIntegracao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGeraisConexaoIntegracao.UseVisualStyleBackColor = True
        '
        'lblGeraisConexaoIntegracao
        '
        Me.lblGeraisConexaoIntegracao.AutoSize = True
        Me.lblGeraisConexaoIntegracao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGeraisConexaoIntegracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeraisConexaoIntegracao.Location = New System.Drawing.Point(331, 91)
        Me.lblGeraisConexaoIntegracao.Name = "lblGeraisConexaoIntegracao"
        Me.lblGeraisConexaoIntegracao.Size = New System.Drawing.Size(122, 13)
        Me.lblGeraisConexaoIntegracao.TabIndex = 300
        Me.lblGeraisConexaoIntegracao.Tag = "DS_CONEXAO_INTEGRACAO"
        Me.lblGeraisConexaoIntegracao.Text = "Conexão Integração"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1008, 22)
        Me.stb_Usuarios.TabIndex = 267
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
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnEditar, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1025, 25)
        Me.bar_Menu.TabIndex = 268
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
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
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
        'pnlMenu
        '
        Me.pnlMenu.Controls.Add(Me.bar_Menu)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenu.Location = New System.Drawing.Point(2, 0)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(1025, 25)
        Me.pnlMenu.TabIndex = 269
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.Controls.Add(Me.PnlDados)
        Me.pnlPrincipal.Controls.Add(Me.pnlMenu)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.pnlPrincipal.Size = New System.Drawing.Size(1027, 1053)
        Me.pnlPrincipal.TabIndex = 270
        '
        'FrmEmpresaIntegracaoConfiguracao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1027, 1053)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Name = "FrmEmpresaIntegracaoConfiguracao"
        Me.Text = "Configuração Integração Contábil"
        Me.PnlDados.ResumeLayout(False)
        Me.PnlDados.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbxCartao.ResumeLayout(False)
        Me.gbxCartao.PerformLayout()
        Me.gbxDuplicatasFiscais.ResumeLayout(False)
        Me.gbxDuplicatasFiscais.PerformLayout()
        Me.gbxContasReceber.ResumeLayout(False)
        Me.gbxContasReceber.PerformLayout()
        Me.gbxContasPagar.ResumeLayout(False)
        Me.gbxContasPagar.PerformLayout()
        Me.gbxTributos.ResumeLayout(False)
        Me.gbxFolhaPagamento.ResumeLayout(False)
        Me.gbxFolhaPagamento.PerformLayout()
        Me.gbxFgts.ResumeLayout(False)
        Me.gbxFgts.PerformLayout()
        Me.gbxGps.ResumeLayout(False)
        Me.gbxGps.PerformLayout()
        Me.GbxSindicais.ResumeLayout(False)
        Me.GbxSindicais.PerformLayout()
        Me.gbxMunicipais.ResumeLayout(False)
        Me.gbxMunicipais.PerformLayout()
        Me.gbxEstaduais.ResumeLayout(False)
        Me.gbxEstaduais.PerformLayout()
        Me.gbxFederais.ResumeLayout(False)
        Me.gbxFederais.PerformLayout()
        Me.gbxGerais.ResumeLayout(False)
        Me.gbxGerais.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlMenu.PerformLayout()
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlPrincipal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
