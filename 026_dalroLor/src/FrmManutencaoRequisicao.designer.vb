Partial Class FrmManutencaoRequisicao
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmManutencaoRequisicao))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tlpnlPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlMenu = New System.Windows.Forms.Panel()
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btnExecutar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDeselecionarTodos = New System.Windows.Forms.ToolStripButton()
        Me.btnSelecionarTodos = New System.Windows.Forms.ToolStripButton()
        Me.btnLimpar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Configura_Campos = New System.Windows.Forms.ToolStripButton()
        Me.btnAtalhos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPermissoes = New System.Windows.Forms.ToolStripButton()
        Me.btnSair = New System.Windows.Forms.ToolStripButton()
        Me.lay_filtros = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbOperacao = New System.Windows.Forms.ComboBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFormaPagamento = New System.Windows.Forms.TextBox()
        Me.btnFormaPagamento = New System.Windows.Forms.Button()
        Me.lblFormaPagamento = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtCarteira = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnCarteira = New System.Windows.Forms.Button()
        Me.lblCarteira = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtVendedor = New System.Windows.Forms.TextBox()
        Me.btnVendedor = New System.Windows.Forms.Button()
        Me.lblVendedor = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtEntidade = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnEntidade = New System.Windows.Forms.Button()
        Me.lblEntidade = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDataInicial = New System.Windows.Forms.TextBox()
        Me.txtDataFinal = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRequisicao = New System.Windows.Forms.Label()
        Me.txtRequisicao = New System.Windows.Forms.TextBox()
        Me.btnPesRequisicao = New System.Windows.Forms.Button()
        Me.pnlGridProdutos = New System.Windows.Forms.Panel()
        Me.gbxProdutosRelacionados = New System.Windows.Forms.GroupBox()
        Me.dgvProdutos = New System.Windows.Forms.DataGridView()
        Me.pnlGridRequisicoes = New System.Windows.Forms.Panel()
        Me.dgvRequisicoes = New System.Windows.Forms.DataGridView()
        Me.RequisicaoSelecionar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.RequisicaoCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoCodigoStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoDescricaoStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoCodigoOperacao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoDataEmissao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoCodigoCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoNomeCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoDescricaoCidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoUf = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoFantasia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoValorTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoCodigoOrdemServico = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequisicaoImpressa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORIGINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_DEVOLVIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_SALDO_FATURAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_VALOR_DESCONTO_DIGITADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tlpnlPrincipal.SuspendLayout()
        Me.pnlMenu.SuspendLayout()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.lay_filtros.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.pnlGridProdutos.SuspendLayout()
        Me.gbxProdutosRelacionados.SuspendLayout()
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGridRequisicoes.SuspendLayout()
        CType(Me.dgvRequisicoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpnlPrincipal
        '
        Me.tlpnlPrincipal.ColumnCount = 1
        Me.tlpnlPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpnlPrincipal.Controls.Add(Me.pnlMenu, 0, 0)
        Me.tlpnlPrincipal.Controls.Add(Me.lay_filtros, 0, 1)
        Me.tlpnlPrincipal.Controls.Add(Me.pnlGridProdutos, 0, 3)
        Me.tlpnlPrincipal.Controls.Add(Me.pnlGridRequisicoes, 0, 2)
        Me.tlpnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpnlPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tlpnlPrincipal.Name = "tlpnlPrincipal"
        Me.tlpnlPrincipal.RowCount = 4
        Me.tlpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.tlpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpnlPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpnlPrincipal.Size = New System.Drawing.Size(1129, 707)
        Me.tlpnlPrincipal.TabIndex = 0
        '
        'pnlMenu
        '
        Me.pnlMenu.Controls.Add(Me.nav_Bar)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenu.Location = New System.Drawing.Point(3, 3)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(1123, 24)
        Me.pnlMenu.TabIndex = 0
        '
        'nav_Bar
        '
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Nothing
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPesquisar, Me.btnExecutar, Me.ToolStripSeparator7, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator8, Me.btnDeselecionarTodos, Me.btnSelecionarTodos, Me.btnLimpar, Me.ToolStripSeparator6, Me.btnImprimir, Me.btn_Configura_Campos, Me.btnAtalhos, Me.ToolStripSeparator1, Me.btnPermissoes, Me.btnSair})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Nothing
        Me.nav_Bar.MoveLastItem = Nothing
        Me.nav_Bar.MoveNextItem = Nothing
        Me.nav_Bar.MovePreviousItem = Nothing
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Nothing
        Me.nav_Bar.Size = New System.Drawing.Size(1123, 25)
        Me.nav_Bar.TabIndex = 1
        '
        'btnPesquisar
        '
        Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btnPesquisar.ToolTipText = "Ajuda"
        '
        'btnExecutar
        '
        Me.btnExecutar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExecutar.Image = CType(resources.GetObject("btnExecutar.Image"), System.Drawing.Image)
        Me.btnExecutar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExecutar.Name = "btnExecutar"
        Me.btnExecutar.Size = New System.Drawing.Size(23, 22)
        Me.btnExecutar.ToolTipText = "Pesquisa"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
        Me.btnAjuda.ToolTipText = "Gravar Baixa dos Títulos"
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'btnDeselecionarTodos
        '
        Me.btnDeselecionarTodos.CheckOnClick = True
        Me.btnDeselecionarTodos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeselecionarTodos.Image = CType(resources.GetObject("btnDeselecionarTodos.Image"), System.Drawing.Image)
        Me.btnDeselecionarTodos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeselecionarTodos.Name = "btnDeselecionarTodos"
        Me.btnDeselecionarTodos.Size = New System.Drawing.Size(23, 22)
        Me.btnDeselecionarTodos.Text = "Atualizar Situação de Títulos"
        '
        'btnSelecionarTodos
        '
        Me.btnSelecionarTodos.CheckOnClick = True
        Me.btnSelecionarTodos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSelecionarTodos.Image = CType(resources.GetObject("btnSelecionarTodos.Image"), System.Drawing.Image)
        Me.btnSelecionarTodos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSelecionarTodos.Name = "btnSelecionarTodos"
        Me.btnSelecionarTodos.Size = New System.Drawing.Size(23, 22)
        Me.btnSelecionarTodos.Text = "Selecionar Multíplos Títulos para Estornar"
        '
        'btnLimpar
        '
        Me.btnLimpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnLimpar.Image = CType(resources.GetObject("btnLimpar.Image"), System.Drawing.Image)
        Me.btnLimpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLimpar.Name = "btnLimpar"
        Me.btnLimpar.Size = New System.Drawing.Size(23, 22)
        Me.btnLimpar.ToolTipText = "Limpar Campos"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btnImprimir
        '
        Me.btnImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimir.Image = CType(resources.GetObject("btnImprimir.Image"), System.Drawing.Image)
        Me.btnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btnImprimir.Text = "ToolStripButton1"
        '
        'btn_Configura_Campos
        '
        Me.btn_Configura_Campos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Configura_Campos.Image = CType(resources.GetObject("btn_Configura_Campos.Image"), System.Drawing.Image)
        Me.btn_Configura_Campos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Configura_Campos.Name = "btn_Configura_Campos"
        Me.btn_Configura_Campos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Configura_Campos.ToolTipText = "Configurar Visualização dos Campos"
        '
        'btnAtalhos
        '
        Me.btnAtalhos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAtalhos.Image = CType(resources.GetObject("btnAtalhos.Image"), System.Drawing.Image)
        Me.btnAtalhos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAtalhos.Name = "btnAtalhos"
        Me.btnAtalhos.Size = New System.Drawing.Size(23, 22)
        Me.btnAtalhos.ToolTipText = "Fechar Janela Atual"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnPermissoes
        '
        Me.btnPermissoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPermissoes.Image = CType(resources.GetObject("btnPermissoes.Image"), System.Drawing.Image)
        Me.btnPermissoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPermissoes.Name = "btnPermissoes"
        Me.btnPermissoes.Size = New System.Drawing.Size(23, 22)
        Me.btnPermissoes.Text = "ToolStripButton2"
        '
        'btnSair
        '
        Me.btnSair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
        Me.btnSair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(23, 22)
        Me.btnSair.Text = "ToolStripButton3"
        '
        'lay_filtros
        '
        Me.lay_filtros.Controls.Add(Me.Panel6)
        Me.lay_filtros.Controls.Add(Me.Panel5)
        Me.lay_filtros.Controls.Add(Me.Panel4)
        Me.lay_filtros.Controls.Add(Me.Panel3)
        Me.lay_filtros.Controls.Add(Me.Panel2)
        Me.lay_filtros.Controls.Add(Me.Panel1)
        Me.lay_filtros.Controls.Add(Me.Panel10)
        Me.lay_filtros.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_filtros.Location = New System.Drawing.Point(3, 33)
        Me.lay_filtros.Name = "lay_filtros"
        Me.lay_filtros.Size = New System.Drawing.Size(1123, 169)
        Me.lay_filtros.TabIndex = 1
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label7)
        Me.Panel6.Controls.Add(Me.cmbOperacao)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 144)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1123, 24)
        Me.Panel6.TabIndex = 134
        Me.Panel6.Tag = "tag_operacao"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(76, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 123
        Me.Label7.Tag = "tag_operacao"
        Me.Label7.Text = "Operação"
        '
        'cmbOperacao
        '
        Me.cmbOperacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOperacao.FormattingEnabled = True
        Me.cmbOperacao.Items.AddRange(New Object() {"ENTRADA", "SAÍDA", "TODOS"})
        Me.cmbOperacao.Location = New System.Drawing.Point(143, 2)
        Me.cmbOperacao.Name = "cmbOperacao"
        Me.cmbOperacao.Size = New System.Drawing.Size(121, 21)
        Me.cmbOperacao.TabIndex = 122
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Controls.Add(Me.txtFormaPagamento)
        Me.Panel5.Controls.Add(Me.btnFormaPagamento)
        Me.Panel5.Controls.Add(Me.lblFormaPagamento)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 120)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1123, 24)
        Me.Panel5.TabIndex = 133
        Me.Panel5.Tag = "tag_forma_pagamento"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(28, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(109, 13)
        Me.Label6.TabIndex = 120
        Me.Label6.Tag = "tag_forma_pagamento"
        Me.Label6.Text = "Forma de Pagamento"
        '
        'txtFormaPagamento
        '
        Me.txtFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamento.Location = New System.Drawing.Point(143, 2)
        Me.txtFormaPagamento.Name = "txtFormaPagamento"
        Me.txtFormaPagamento.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamento.TabIndex = 118
        Me.txtFormaPagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnFormaPagamento
        '
        Me.btnFormaPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamento.Location = New System.Drawing.Point(203, 1)
        Me.btnFormaPagamento.Name = "btnFormaPagamento"
        Me.btnFormaPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamento.TabIndex = 119
        Me.btnFormaPagamento.TabStop = False
        Me.btnFormaPagamento.Text = "..."
        Me.btnFormaPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamento.UseVisualStyleBackColor = True
        '
        'lblFormaPagamento
        '
        Me.lblFormaPagamento.AutoSize = True
        Me.lblFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamento.Location = New System.Drawing.Point(231, 5)
        Me.lblFormaPagamento.Name = "lblFormaPagamento"
        Me.lblFormaPagamento.Size = New System.Drawing.Size(136, 13)
        Me.lblFormaPagamento.TabIndex = 121
        Me.lblFormaPagamento.Text = "FORMA DE PAGAMENTO"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtCarteira)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.btnCarteira)
        Me.Panel4.Controls.Add(Me.lblCarteira)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 96)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1123, 24)
        Me.Panel4.TabIndex = 132
        Me.Panel4.Tag = "tag_Carteira"
        '
        'txtCarteira
        '
        Me.txtCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteira.Location = New System.Drawing.Point(143, 2)
        Me.txtCarteira.Name = "txtCarteira"
        Me.txtCarteira.Size = New System.Drawing.Size(60, 21)
        Me.txtCarteira.TabIndex = 114
        Me.txtCarteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(91, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 116
        Me.Label5.Tag = "tag_Carteira"
        Me.Label5.Text = "Carteira"
        '
        'btnCarteira
        '
        Me.btnCarteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteira.Location = New System.Drawing.Point(203, 1)
        Me.btnCarteira.Name = "btnCarteira"
        Me.btnCarteira.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteira.TabIndex = 115
        Me.btnCarteira.TabStop = False
        Me.btnCarteira.Text = "..."
        Me.btnCarteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteira.UseVisualStyleBackColor = True
        '
        'lblCarteira
        '
        Me.lblCarteira.AutoSize = True
        Me.lblCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarteira.Location = New System.Drawing.Point(231, 6)
        Me.lblCarteira.Name = "lblCarteira"
        Me.lblCarteira.Size = New System.Drawing.Size(64, 13)
        Me.lblCarteira.TabIndex = 117
        Me.lblCarteira.Text = "CARTEIRA"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.txtVendedor)
        Me.Panel3.Controls.Add(Me.btnVendedor)
        Me.Panel3.Controls.Add(Me.lblVendedor)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 72)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1123, 24)
        Me.Panel3.TabIndex = 131
        Me.Panel3.Tag = "tag_Vendedor"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(83, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 112
        Me.Label4.Tag = "tag_Vendedor"
        Me.Label4.Text = "Vendedor"
        '
        'txtVendedor
        '
        Me.txtVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVendedor.Location = New System.Drawing.Point(143, 2)
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Size = New System.Drawing.Size(60, 21)
        Me.txtVendedor.TabIndex = 110
        Me.txtVendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnVendedor
        '
        Me.btnVendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVendedor.Location = New System.Drawing.Point(203, 1)
        Me.btnVendedor.Name = "btnVendedor"
        Me.btnVendedor.Size = New System.Drawing.Size(25, 23)
        Me.btnVendedor.TabIndex = 111
        Me.btnVendedor.TabStop = False
        Me.btnVendedor.Text = "..."
        Me.btnVendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnVendedor.UseVisualStyleBackColor = True
        '
        'lblVendedor
        '
        Me.lblVendedor.AutoSize = True
        Me.lblVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendedor.Location = New System.Drawing.Point(231, 6)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(65, 13)
        Me.lblVendedor.TabIndex = 113
        Me.lblVendedor.Text = "VENDEDOR"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtEntidade)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.btnEntidade)
        Me.Panel2.Controls.Add(Me.lblEntidade)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1123, 24)
        Me.Panel2.TabIndex = 130
        Me.Panel2.Tag = "tag_Entidade"
        '
        'txtEntidade
        '
        Me.txtEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntidade.Location = New System.Drawing.Point(143, 2)
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(60, 21)
        Me.txtEntidade.TabIndex = 102
        Me.txtEntidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(88, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 104
        Me.Label3.Tag = "tag_Entidade"
        Me.Label3.Text = "Entidade"
        '
        'btnEntidade
        '
        Me.btnEntidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEntidade.Location = New System.Drawing.Point(203, 1)
        Me.btnEntidade.Name = "btnEntidade"
        Me.btnEntidade.Size = New System.Drawing.Size(25, 23)
        Me.btnEntidade.TabIndex = 103
        Me.btnEntidade.TabStop = False
        Me.btnEntidade.Text = "..."
        Me.btnEntidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEntidade.UseVisualStyleBackColor = True
        '
        'lblEntidade
        '
        Me.lblEntidade.AutoSize = True
        Me.lblEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntidade.Location = New System.Drawing.Point(231, 6)
        Me.lblEntidade.Name = "lblEntidade"
        Me.lblEntidade.Size = New System.Drawing.Size(62, 13)
        Me.lblEntidade.TabIndex = 105
        Me.lblEntidade.Text = "ENTIDADE"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtDataInicial)
        Me.Panel1.Controls.Add(Me.txtDataFinal)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1123, 24)
        Me.Panel1.TabIndex = 129
        Me.Panel1.Tag = "tag_Data_Emissao"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(51, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 108
        Me.Label2.Tag = "tag_Data_Emissao"
        Me.Label2.Text = "Data de Emissão"
        '
        'txtDataInicial
        '
        Me.txtDataInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicial.Location = New System.Drawing.Point(143, 2)
        Me.txtDataInicial.Name = "txtDataInicial"
        Me.txtDataInicial.Size = New System.Drawing.Size(86, 21)
        Me.txtDataInicial.TabIndex = 106
        Me.txtDataInicial.Tag = ""
        Me.txtDataInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDataFinal
        '
        Me.txtDataFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFinal.Location = New System.Drawing.Point(252, 2)
        Me.txtDataFinal.Name = "txtDataFinal"
        Me.txtDataFinal.Size = New System.Drawing.Size(86, 21)
        Me.txtDataFinal.TabIndex = 107
        Me.txtDataFinal.Tag = ""
        Me.txtDataFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(234, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 109
        Me.Label15.Tag = ""
        Me.Label15.Text = "à"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.Label1)
        Me.Panel10.Controls.Add(Me.lblRequisicao)
        Me.Panel10.Controls.Add(Me.txtRequisicao)
        Me.Panel10.Controls.Add(Me.btnPesRequisicao)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1123, 24)
        Me.Panel10.TabIndex = 128
        Me.Panel10.Tag = "tag_Requisicao"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(79, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 126
        Me.Label1.Tag = "tag_Requisicao"
        Me.Label1.Text = "Requisição"
        '
        'lblRequisicao
        '
        Me.lblRequisicao.AutoSize = True
        Me.lblRequisicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRequisicao.Location = New System.Drawing.Point(231, 5)
        Me.lblRequisicao.Name = "lblRequisicao"
        Me.lblRequisicao.Size = New System.Drawing.Size(35, 13)
        Me.lblRequisicao.TabIndex = 127
        Me.lblRequisicao.Tag = ""
        Me.lblRequisicao.Text = "0000"
        '
        'txtRequisicao
        '
        Me.txtRequisicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRequisicao.Location = New System.Drawing.Point(143, 2)
        Me.txtRequisicao.Name = "txtRequisicao"
        Me.txtRequisicao.Size = New System.Drawing.Size(60, 21)
        Me.txtRequisicao.TabIndex = 124
        Me.txtRequisicao.Tag = ""
        Me.txtRequisicao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnPesRequisicao
        '
        Me.btnPesRequisicao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPesRequisicao.Location = New System.Drawing.Point(203, 1)
        Me.btnPesRequisicao.Name = "btnPesRequisicao"
        Me.btnPesRequisicao.Size = New System.Drawing.Size(25, 23)
        Me.btnPesRequisicao.TabIndex = 125
        Me.btnPesRequisicao.TabStop = False
        Me.btnPesRequisicao.Tag = ""
        Me.btnPesRequisicao.Text = "..."
        Me.btnPesRequisicao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPesRequisicao.UseVisualStyleBackColor = True
        '
        'pnlGridProdutos
        '
        Me.pnlGridProdutos.Controls.Add(Me.gbxProdutosRelacionados)
        Me.pnlGridProdutos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGridProdutos.Location = New System.Drawing.Point(3, 459)
        Me.pnlGridProdutos.Name = "pnlGridProdutos"
        Me.pnlGridProdutos.Size = New System.Drawing.Size(1123, 245)
        Me.pnlGridProdutos.TabIndex = 3
        '
        'gbxProdutosRelacionados
        '
        Me.gbxProdutosRelacionados.Controls.Add(Me.dgvProdutos)
        Me.gbxProdutosRelacionados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxProdutosRelacionados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxProdutosRelacionados.Location = New System.Drawing.Point(0, 0)
        Me.gbxProdutosRelacionados.Name = "gbxProdutosRelacionados"
        Me.gbxProdutosRelacionados.Size = New System.Drawing.Size(1123, 245)
        Me.gbxProdutosRelacionados.TabIndex = 0
        Me.gbxProdutosRelacionados.TabStop = False
        Me.gbxProdutosRelacionados.Text = " Itens Requisição"
        '
        'dgvProdutos
        '
        Me.dgvProdutos.AllowUserToAddRows = False
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProdutos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvProdutos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProdutos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_REQUISICAO, Me.CD_ITEM, Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL, Me.NR_QUANTIDADE_ORIGINAL, Me.NR_QUANTIDADE, Me.NR_QUANTIDADE_DEVOLVIDA, Me.NR_SALDO_FATURAR, Me.VL_UNITARIO, Me.PR_DESCONTO, Me.VL_DESCONTO, Me.VL_TOTAL, Me.X_VALOR_DESCONTO_DIGITADO})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvProdutos.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvProdutos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProdutos.Location = New System.Drawing.Point(3, 16)
        Me.dgvProdutos.MultiSelect = False
        Me.dgvProdutos.Name = "dgvProdutos"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProdutos.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvProdutos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProdutos.Size = New System.Drawing.Size(1117, 226)
        Me.dgvProdutos.TabIndex = 0
        '
        'pnlGridRequisicoes
        '
        Me.pnlGridRequisicoes.Controls.Add(Me.dgvRequisicoes)
        Me.pnlGridRequisicoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGridRequisicoes.Location = New System.Drawing.Point(3, 208)
        Me.pnlGridRequisicoes.Name = "pnlGridRequisicoes"
        Me.pnlGridRequisicoes.Size = New System.Drawing.Size(1123, 245)
        Me.pnlGridRequisicoes.TabIndex = 2
        '
        'dgvRequisicoes
        '
        Me.dgvRequisicoes.AllowUserToAddRows = False
        Me.dgvRequisicoes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRequisicoes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RequisicaoSelecionar, Me.RequisicaoCodigo, Me.RequisicaoCodigoStatus, Me.RequisicaoDescricaoStatus, Me.RequisicaoCodigoOperacao, Me.RequisicaoDataEmissao, Me.RequisicaoCodigoCliente, Me.RequisicaoNomeCliente, Me.RequisicaoDescricaoCidade, Me.RequisicaoUf, Me.RequisicaoFantasia, Me.RequisicaoValorTotal, Me.RequisicaoCodigoOrdemServico, Me.RequisicaoImpressa})
        Me.dgvRequisicoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvRequisicoes.Location = New System.Drawing.Point(0, 0)
        Me.dgvRequisicoes.MultiSelect = False
        Me.dgvRequisicoes.Name = "dgvRequisicoes"
        Me.dgvRequisicoes.ReadOnly = True
        Me.dgvRequisicoes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRequisicoes.Size = New System.Drawing.Size(1123, 245)
        Me.dgvRequisicoes.TabIndex = 0
        '
        'RequisicaoSelecionar
        '
        Me.RequisicaoSelecionar.DataPropertyName = "RequisicaoSelecionar"
        Me.RequisicaoSelecionar.HeaderText = ""
        Me.RequisicaoSelecionar.Name = "RequisicaoSelecionar"
        Me.RequisicaoSelecionar.ReadOnly = True
        Me.RequisicaoSelecionar.Width = 35
        '
        'RequisicaoCodigo
        '
        Me.RequisicaoCodigo.DataPropertyName = "CD_REQUISICAO"
        Me.RequisicaoCodigo.HeaderText = "Código"
        Me.RequisicaoCodigo.Name = "RequisicaoCodigo"
        Me.RequisicaoCodigo.ReadOnly = True
        Me.RequisicaoCodigo.Width = 80
        '
        'RequisicaoCodigoStatus
        '
        Me.RequisicaoCodigoStatus.DataPropertyName = "CD_STATUS"
        Me.RequisicaoCodigoStatus.HeaderText = ""
        Me.RequisicaoCodigoStatus.Name = "RequisicaoCodigoStatus"
        Me.RequisicaoCodigoStatus.ReadOnly = True
        Me.RequisicaoCodigoStatus.Width = 30
        '
        'RequisicaoDescricaoStatus
        '
        Me.RequisicaoDescricaoStatus.DataPropertyName = "DS_STATUS"
        Me.RequisicaoDescricaoStatus.HeaderText = "Status"
        Me.RequisicaoDescricaoStatus.Name = "RequisicaoDescricaoStatus"
        Me.RequisicaoDescricaoStatus.ReadOnly = True
        '
        'RequisicaoCodigoOperacao
        '
        Me.RequisicaoCodigoOperacao.DataPropertyName = "CD_OPERACAO"
        Me.RequisicaoCodigoOperacao.HeaderText = "Operação"
        Me.RequisicaoCodigoOperacao.Name = "RequisicaoCodigoOperacao"
        Me.RequisicaoCodigoOperacao.ReadOnly = True
        '
        'RequisicaoDataEmissao
        '
        Me.RequisicaoDataEmissao.DataPropertyName = "DT_EMISSAO"
        Me.RequisicaoDataEmissao.HeaderText = "Data Emissão"
        Me.RequisicaoDataEmissao.Name = "RequisicaoDataEmissao"
        Me.RequisicaoDataEmissao.ReadOnly = True
        Me.RequisicaoDataEmissao.Width = 110
        '
        'RequisicaoCodigoCliente
        '
        Me.RequisicaoCodigoCliente.DataPropertyName = "CD_ENTIDADE"
        Me.RequisicaoCodigoCliente.HeaderText = ""
        Me.RequisicaoCodigoCliente.Name = "RequisicaoCodigoCliente"
        Me.RequisicaoCodigoCliente.ReadOnly = True
        Me.RequisicaoCodigoCliente.Width = 80
        '
        'RequisicaoNomeCliente
        '
        Me.RequisicaoNomeCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RequisicaoNomeCliente.DataPropertyName = "DS_ENTIDADE"
        Me.RequisicaoNomeCliente.HeaderText = "Cliente"
        Me.RequisicaoNomeCliente.Name = "RequisicaoNomeCliente"
        Me.RequisicaoNomeCliente.ReadOnly = True
        '
        'RequisicaoDescricaoCidade
        '
        Me.RequisicaoDescricaoCidade.DataPropertyName = "DS_CIDADE"
        Me.RequisicaoDescricaoCidade.HeaderText = "Cidade"
        Me.RequisicaoDescricaoCidade.Name = "RequisicaoDescricaoCidade"
        Me.RequisicaoDescricaoCidade.ReadOnly = True
        Me.RequisicaoDescricaoCidade.Width = 150
        '
        'RequisicaoUf
        '
        Me.RequisicaoUf.DataPropertyName = "DS_UF"
        Me.RequisicaoUf.HeaderText = "UF"
        Me.RequisicaoUf.Name = "RequisicaoUf"
        Me.RequisicaoUf.ReadOnly = True
        Me.RequisicaoUf.Width = 50
        '
        'RequisicaoFantasia
        '
        Me.RequisicaoFantasia.DataPropertyName = "DS_FANTASIA"
        Me.RequisicaoFantasia.HeaderText = "Fantasia"
        Me.RequisicaoFantasia.Name = "RequisicaoFantasia"
        Me.RequisicaoFantasia.ReadOnly = True
        Me.RequisicaoFantasia.Width = 150
        '
        'RequisicaoValorTotal
        '
        Me.RequisicaoValorTotal.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.RequisicaoValorTotal.DefaultCellStyle = DataGridViewCellStyle10
        Me.RequisicaoValorTotal.HeaderText = "Total"
        Me.RequisicaoValorTotal.Name = "RequisicaoValorTotal"
        Me.RequisicaoValorTotal.ReadOnly = True
        Me.RequisicaoValorTotal.Width = 120
        '
        'RequisicaoCodigoOrdemServico
        '
        Me.RequisicaoCodigoOrdemServico.DataPropertyName = "CD_ORDEM_SERVICO"
        Me.RequisicaoCodigoOrdemServico.HeaderText = "CD_ORDEM"
        Me.RequisicaoCodigoOrdemServico.Name = "RequisicaoCodigoOrdemServico"
        Me.RequisicaoCodigoOrdemServico.ReadOnly = True
        Me.RequisicaoCodigoOrdemServico.Visible = False
        '
        'RequisicaoImpressa
        '
        Me.RequisicaoImpressa.DataPropertyName = "X_REQUISICAO_IMPRESSA"
        Me.RequisicaoImpressa.HeaderText = "X_REQUISICAO_IMPRESSA"
        Me.RequisicaoImpressa.Name = "RequisicaoImpressa"
        Me.RequisicaoImpressa.ReadOnly = True
        Me.RequisicaoImpressa.Visible = False
        '
        'CD_REQUISICAO
        '
        Me.CD_REQUISICAO.DataPropertyName = "CD_REQUISICAO"
        Me.CD_REQUISICAO.HeaderText = "Requisição"
        Me.CD_REQUISICAO.Name = "CD_REQUISICAO"
        Me.CD_REQUISICAO.Width = 80
        '
        'CD_ITEM
        '
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.ReadOnly = True
        Me.CD_ITEM.Width = 50
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL.HeaderText = "Cód"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 50
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.ReadOnly = True
        Me.CD_IDENTIFICACAO.Width = 120
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.MinimumWidth = 50
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'NR_QUANTIDADE_ORIGINAL
        '
        Me.NR_QUANTIDADE_ORIGINAL.DataPropertyName = "NR_QUANTIDADE_ORIGINAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Format = "N2"
        Me.NR_QUANTIDADE_ORIGINAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_QUANTIDADE_ORIGINAL.HeaderText = "Qtd. Original"
        Me.NR_QUANTIDADE_ORIGINAL.Name = "NR_QUANTIDADE_ORIGINAL"
        Me.NR_QUANTIDADE_ORIGINAL.ReadOnly = True
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle4.Format = "N2"
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_QUANTIDADE.HeaderText = "Qtd. Devolvida"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 120
        '
        'NR_QUANTIDADE_DEVOLVIDA
        '
        Me.NR_QUANTIDADE_DEVOLVIDA.DataPropertyName = "NR_QUANTIDADE_DEVOLVIDA"
        DataGridViewCellStyle5.Format = "N2"
        Me.NR_QUANTIDADE_DEVOLVIDA.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_QUANTIDADE_DEVOLVIDA.HeaderText = "Qtd. Total Devolvida"
        Me.NR_QUANTIDADE_DEVOLVIDA.Name = "NR_QUANTIDADE_DEVOLVIDA"
        Me.NR_QUANTIDADE_DEVOLVIDA.ReadOnly = True
        Me.NR_QUANTIDADE_DEVOLVIDA.Width = 130
        '
        'NR_SALDO_FATURAR
        '
        Me.NR_SALDO_FATURAR.DataPropertyName = "NR_SALDO_FATURAR"
        DataGridViewCellStyle6.Format = "N2"
        Me.NR_SALDO_FATURAR.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_SALDO_FATURAR.HeaderText = "Saldo a Faturar"
        Me.NR_SALDO_FATURAR.Name = "NR_SALDO_FATURAR"
        Me.NR_SALDO_FATURAR.ReadOnly = True
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_UNITARIO.HeaderText = "Vl. Unit."
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.ReadOnly = True
        '
        'PR_DESCONTO
        '
        Me.PR_DESCONTO.DataPropertyName = "PR_DESCONTO"
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.PR_DESCONTO.DefaultCellStyle = DataGridViewCellStyle8
        Me.PR_DESCONTO.HeaderText = "% Desc."
        Me.PR_DESCONTO.Name = "PR_DESCONTO"
        Me.PR_DESCONTO.ReadOnly = True
        Me.PR_DESCONTO.Width = 120
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_DESCONTO.HeaderText = "Vl. Desc."
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.ReadOnly = True
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle12
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        Me.VL_TOTAL.Width = 120
        '
        'X_VALOR_DESCONTO_DIGITADO
        '
        Me.X_VALOR_DESCONTO_DIGITADO.DataPropertyName = "X_VALOR_DESCONTO_DIGITADO"
        Me.X_VALOR_DESCONTO_DIGITADO.HeaderText = "X_VALOR_DESCONTO_DIGITADO"
        Me.X_VALOR_DESCONTO_DIGITADO.Name = "X_VALOR_DESCONTO_DIGITADO"
        Me.X_VALOR_DESCONTO_DIGITADO.Visible = False
        '
        'FrmManutencaoRequisicao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1129, 707)
        Me.Controls.Add(Me.tlpnlPrincipal)
        Me.Name = "FrmManutencaoRequisicao"
        Me.Text = "Manutenção Requisiçoes"
        Me.tlpnlPrincipal.ResumeLayout(False)
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlMenu.PerformLayout()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.lay_filtros.ResumeLayout(False)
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
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.pnlGridProdutos.ResumeLayout(False)
        Me.gbxProdutosRelacionados.ResumeLayout(False)
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGridRequisicoes.ResumeLayout(False)
        CType(Me.dgvRequisicoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
