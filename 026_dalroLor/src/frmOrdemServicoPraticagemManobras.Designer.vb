Partial Class frmOrdemServicoPraticagemManobras
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrdemServicoPraticagemManobras))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDetalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnDetalhamentoPraticos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDetalhamentoPraticantes = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDetalhamentoRebocadores = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnConfigurarColunasGrid = New System.Windows.Forms.ToolStripButton()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.lblLancha = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLancamento = New System.Windows.Forms.TextBox()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnNavio = New System.Windows.Forms.Button()
        Me.txtNavio = New System.Windows.Forms.TextBox()
        Me.lbkDescricaoNavio = New System.Windows.Forms.Label()
        Me.lblNavio = New System.Windows.Forms.Label()
        Me.lblTipoNavio = New System.Windows.Forms.Label()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnTabelaPreco = New System.Windows.Forms.Button()
        Me.txtTabelaPreco = New System.Windows.Forms.TextBox()
        Me.lbkDescricaoTabelaPreco = New System.Windows.Forms.Label()
        Me.lblTabelaPreco = New System.Windows.Forms.Label()
        Me.lblBandeira = New System.Windows.Forms.Label()
        Me.btnArmador = New System.Windows.Forms.Button()
        Me.txtArmador = New System.Windows.Forms.TextBox()
        Me.lbkDescricaoArmador = New System.Windows.Forms.Label()
        Me.lblArmador = New System.Windows.Forms.Label()
        Me.btnServico = New System.Windows.Forms.Button()
        Me.lbkDescricaoServico = New System.Windows.Forms.Label()
        Me.lblServico = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtQuantidade = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtValorUnitario = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtValorTotal = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtValorDesconto = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtPorcentagemDesconto = New System.Windows.Forms.TextBox()
        Me.labelDataRecebimento = New System.Windows.Forms.Label()
        Me.txtDataInicio = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtHoraInicio = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtDataFim = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtHoraFim = New System.Windows.Forms.TextBox()
        Me.btnBerco = New System.Windows.Forms.Button()
        Me.txtBerco = New System.Windows.Forms.TextBox()
        Me.lbkDescricaoBerco = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtCaladoFW = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCaladoAFT = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblBerco = New System.Windows.Forms.Label()
        Me.lblUnidade = New System.Windows.Forms.Label()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.lblLOA = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lblGRT = New System.Windows.Forms.Label()
        Me.pnlItens = New System.Windows.Forms.Panel()
        Me.txtObservacoes = New System.Windows.Forms.TextBox()
        Me.lblCodigoTipoNavio = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblCodigoBandeira = New System.Windows.Forms.Label()
        Me.gpxTotais = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtValorTotalLiquido = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTotalDescontos = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTotalServicos = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtQuantidadeItens = New System.Windows.Forms.TextBox()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItens.SuspendLayout()
        Me.gpxTotais.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator1, Me.btnDetalhamento, Me.separador4, Me.btn_Historico_Alteracoes, Me.btnConfigurarColunasGrid})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1348, 25)
        Me.bar_Menu.TabIndex = 261
        Me.bar_Menu.Text = "c"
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnDetalhamento
        '
        Me.btnDetalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDetalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDetalhamentoPraticos, Me.btnDetalhamentoPraticantes, Me.btnDetalhamentoRebocadores})
        Me.btnDetalhamento.Image = CType(resources.GetObject("btnDetalhamento.Image"), System.Drawing.Image)
        Me.btnDetalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDetalhamento.Name = "btnDetalhamento"
        Me.btnDetalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btnDetalhamentoPraticos
        '
        Me.btnDetalhamentoPraticos.Name = "btnDetalhamentoPraticos"
        Me.btnDetalhamentoPraticos.Size = New System.Drawing.Size(236, 22)
        Me.btnDetalhamentoPraticos.Text = "Detalhamento de Práticos"
        Me.btnDetalhamentoPraticos.ToolTipText = "Detalhamento de Práticos"
        '
        'btnDetalhamentoPraticantes
        '
        Me.btnDetalhamentoPraticantes.Name = "btnDetalhamentoPraticantes"
        Me.btnDetalhamentoPraticantes.Size = New System.Drawing.Size(236, 22)
        Me.btnDetalhamentoPraticantes.Text = "Detalhamento de Praticantes"
        Me.btnDetalhamentoPraticantes.ToolTipText = "Detalhamento de Praticantes"
        '
        'btnDetalhamentoRebocadores
        '
        Me.btnDetalhamentoRebocadores.Name = "btnDetalhamentoRebocadores"
        Me.btnDetalhamentoRebocadores.Size = New System.Drawing.Size(236, 22)
        Me.btnDetalhamentoRebocadores.Text = "Detalhamento de Rebocadores"
        Me.btnDetalhamentoRebocadores.ToolTipText = "Detalhamento de Rebocadores"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btnConfigurarColunasGrid
        '
        Me.btnConfigurarColunasGrid.AccessibleRole = System.Windows.Forms.AccessibleRole.Caret
        Me.btnConfigurarColunasGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConfigurarColunasGrid.Image = CType(resources.GetObject("btnConfigurarColunasGrid.Image"), System.Drawing.Image)
        Me.btnConfigurarColunasGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConfigurarColunasGrid.Name = "btnConfigurarColunasGrid"
        Me.btnConfigurarColunasGrid.Size = New System.Drawing.Size(23, 22)
        Me.btnConfigurarColunasGrid.ToolTipText = "Configurar Visualização das Colunas"
        '
        'gpxCabecalho
        '
        Me.gpxCabecalho.Controls.Add(Me.lblLancha)
        Me.gpxCabecalho.Controls.Add(Me.Label6)
        Me.gpxCabecalho.Controls.Add(Me.txtCliente)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtLancamento)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1348, 74)
        Me.gpxCabecalho.TabIndex = 264
        Me.gpxCabecalho.TabStop = False
        '
        'lblLancha
        '
        Me.lblLancha.AutoSize = True
        Me.lblLancha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLancha.Location = New System.Drawing.Point(240, 42)
        Me.lblLancha.Name = "lblLancha"
        Me.lblLancha.Size = New System.Drawing.Size(97, 13)
        Me.lblLancha.TabIndex = 69
        Me.lblLancha.Tag = "DS_CLIENTE"
        Me.lblLancha.Text = "Nome do cliente"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(81, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Cliente"
        '
        'txtCliente
        '
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Window
        Me.txtCliente.Enabled = False
        Me.txtCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCliente.Location = New System.Drawing.Point(144, 38)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(90, 21)
        Me.txtCliente.TabIndex = 2
        Me.txtCliente.Tag = "CD_CLIENTE"
        Me.txtCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(50, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Lançamento"
        '
        'txtLancamento
        '
        Me.txtLancamento.BackColor = System.Drawing.SystemColors.Window
        Me.txtLancamento.Enabled = False
        Me.txtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancamento.Location = New System.Drawing.Point(144, 14)
        Me.txtLancamento.Name = "txtLancamento"
        Me.txtLancamento.Size = New System.Drawing.Size(90, 21)
        Me.txtLancamento.TabIndex = 1
        Me.txtLancamento.Tag = "CD_ORDEM"
        Me.txtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgvDetalhamento
        '
        Me.dgvDetalhamento.AllowUserToAddRows = False
        Me.dgvDetalhamento.AllowUserToDeleteRows = False
        Me.dgvDetalhamento.AllowUserToOrderColumns = True
        Me.dgvDetalhamento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDetalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvDetalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_DESCONTO, Me.VL_TOTAL, Me.VL_LIQUIDO})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 482)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1348, 264)
        Me.dgvDetalhamento.TabIndex = 267
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.HeaderText = "Cód. Serviço"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 90
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Item"
        Me.DS_MATERIAL.MinimumWidth = 500
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.MinimumWidth = 120
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 120
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        Me.VL_UNITARIO.HeaderText = "Valor Unitário"
        Me.VL_UNITARIO.MinimumWidth = 120
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.ReadOnly = True
        Me.VL_UNITARIO.Width = 120
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        Me.VL_DESCONTO.HeaderText = "Valor Desconto"
        Me.VL_DESCONTO.MinimumWidth = 120
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.ReadOnly = True
        Me.VL_DESCONTO.Width = 120
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        Me.VL_TOTAL.HeaderText = "Valor Total"
        Me.VL_TOTAL.MinimumWidth = 120
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        Me.VL_TOTAL.Width = 120
        '
        'VL_LIQUIDO
        '
        Me.VL_LIQUIDO.DataPropertyName = "VL_LIQUIDO"
        Me.VL_LIQUIDO.HeaderText = "Valor Liquido"
        Me.VL_LIQUIDO.MinimumWidth = 120
        Me.VL_LIQUIDO.Name = "VL_LIQUIDO"
        Me.VL_LIQUIDO.ReadOnly = True
        Me.VL_LIQUIDO.Width = 120
        '
        'btnNavio
        '
        Me.btnNavio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNavio.Location = New System.Drawing.Point(252, 30)
        Me.btnNavio.Name = "btnNavio"
        Me.btnNavio.Size = New System.Drawing.Size(25, 23)
        Me.btnNavio.TabIndex = 348
        Me.btnNavio.Tag = ""
        Me.btnNavio.Text = "..."
        Me.btnNavio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNavio.UseVisualStyleBackColor = True
        '
        'txtNavio
        '
        Me.txtNavio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNavio.Location = New System.Drawing.Point(192, 31)
        Me.txtNavio.MaxLength = 9
        Me.txtNavio.Name = "txtNavio"
        Me.txtNavio.Size = New System.Drawing.Size(60, 21)
        Me.txtNavio.TabIndex = 347
        Me.txtNavio.Tag = "CD_PRATICAGEM_NAVIO"
        Me.txtNavio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbkDescricaoNavio
        '
        Me.lbkDescricaoNavio.AutoSize = True
        Me.lbkDescricaoNavio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoNavio.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lbkDescricaoNavio.Location = New System.Drawing.Point(139, 35)
        Me.lbkDescricaoNavio.Name = "lbkDescricaoNavio"
        Me.lbkDescricaoNavio.Size = New System.Drawing.Size(38, 13)
        Me.lbkDescricaoNavio.TabIndex = 349
        Me.lbkDescricaoNavio.Text = "Navio"
        '
        'lblNavio
        '
        Me.lblNavio.AutoSize = True
        Me.lblNavio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNavio.Location = New System.Drawing.Point(287, 35)
        Me.lblNavio.MaximumSize = New System.Drawing.Size(210, 13)
        Me.lblNavio.Name = "lblNavio"
        Me.lblNavio.Size = New System.Drawing.Size(73, 13)
        Me.lblNavio.TabIndex = 367
        Me.lblNavio.Tag = "DS_PRATICAGEM_NAVIO"
        Me.lblNavio.Text = "Nome Navio"
        '
        'lblTipoNavio
        '
        Me.lblTipoNavio.AutoSize = True
        Me.lblTipoNavio.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTipoNavio.Location = New System.Drawing.Point(524, 35)
        Me.lblTipoNavio.MaximumSize = New System.Drawing.Size(210, 13)
        Me.lblTipoNavio.Name = "lblTipoNavio"
        Me.lblTipoNavio.Size = New System.Drawing.Size(102, 13)
        Me.lblTipoNavio.TabIndex = 368
        Me.lblTipoNavio.Tag = "DS_PRATICAGEM_TIPO_NAVIO"
        Me.lblTipoNavio.Text = "Nome Tipo do Navio"
        '
        'txtItem
        '
        Me.txtItem.Enabled = False
        Me.txtItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem.Location = New System.Drawing.Point(192, 7)
        Me.txtItem.MaxLength = 9
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(60, 21)
        Me.txtItem.TabIndex = 369
        Me.txtItem.Tag = "CD_ITEM"
        Me.txtItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(142, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 370
        Me.Label1.Text = "Item"
        '
        'btnTabelaPreco
        '
        Me.btnTabelaPreco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaPreco.Location = New System.Drawing.Point(252, 78)
        Me.btnTabelaPreco.Name = "btnTabelaPreco"
        Me.btnTabelaPreco.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaPreco.TabIndex = 372
        Me.btnTabelaPreco.Tag = ""
        Me.btnTabelaPreco.Text = "..."
        Me.btnTabelaPreco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaPreco.UseVisualStyleBackColor = True
        '
        'txtTabelaPreco
        '
        Me.txtTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaPreco.Location = New System.Drawing.Point(192, 79)
        Me.txtTabelaPreco.MaxLength = 9
        Me.txtTabelaPreco.Name = "txtTabelaPreco"
        Me.txtTabelaPreco.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaPreco.TabIndex = 371
        Me.txtTabelaPreco.Tag = "CD_TABELA_PRECO"
        Me.txtTabelaPreco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbkDescricaoTabelaPreco
        '
        Me.lbkDescricaoTabelaPreco.AutoSize = True
        Me.lbkDescricaoTabelaPreco.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lbkDescricaoTabelaPreco.Location = New System.Drawing.Point(80, 83)
        Me.lbkDescricaoTabelaPreco.Name = "lbkDescricaoTabelaPreco"
        Me.lbkDescricaoTabelaPreco.Size = New System.Drawing.Size(97, 13)
        Me.lbkDescricaoTabelaPreco.TabIndex = 373
        Me.lbkDescricaoTabelaPreco.Text = "Tabela de Preço"
        '
        'lblTabelaPreco
        '
        Me.lblTabelaPreco.AutoSize = True
        Me.lblTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaPreco.Location = New System.Drawing.Point(287, 83)
        Me.lblTabelaPreco.Name = "lblTabelaPreco"
        Me.lblTabelaPreco.Size = New System.Drawing.Size(147, 13)
        Me.lblTabelaPreco.TabIndex = 374
        Me.lblTabelaPreco.Tag = "DS_TABELA_PRECO"
        Me.lblTabelaPreco.Text = "Nome da tabela de preço"
        '
        'lblBandeira
        '
        Me.lblBandeira.AutoSize = True
        Me.lblBandeira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBandeira.Location = New System.Drawing.Point(1100, 35)
        Me.lblBandeira.MaximumSize = New System.Drawing.Size(200, 13)
        Me.lblBandeira.Name = "lblBandeira"
        Me.lblBandeira.Size = New System.Drawing.Size(79, 13)
        Me.lblBandeira.TabIndex = 377
        Me.lblBandeira.Tag = "DS_PRATICAGEM_BANDEIRA"
        Me.lblBandeira.Text = "Nome bandeira"
        '
        'btnArmador
        '
        Me.btnArmador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArmador.Location = New System.Drawing.Point(252, 342)
        Me.btnArmador.Name = "btnArmador"
        Me.btnArmador.Size = New System.Drawing.Size(25, 23)
        Me.btnArmador.TabIndex = 379
        Me.btnArmador.Tag = ""
        Me.btnArmador.Text = "..."
        Me.btnArmador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnArmador.UseVisualStyleBackColor = True
        '
        'txtArmador
        '
        Me.txtArmador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArmador.Location = New System.Drawing.Point(192, 343)
        Me.txtArmador.MaxLength = 9
        Me.txtArmador.Name = "txtArmador"
        Me.txtArmador.Size = New System.Drawing.Size(60, 21)
        Me.txtArmador.TabIndex = 378
        Me.txtArmador.Tag = "CD_PRATICAGEM_ARMADOR"
        Me.txtArmador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbkDescricaoArmador
        '
        Me.lbkDescricaoArmador.AutoSize = True
        Me.lbkDescricaoArmador.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoArmador.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lbkDescricaoArmador.Location = New System.Drawing.Point(120, 347)
        Me.lbkDescricaoArmador.Name = "lbkDescricaoArmador"
        Me.lbkDescricaoArmador.Size = New System.Drawing.Size(57, 13)
        Me.lbkDescricaoArmador.TabIndex = 380
        Me.lbkDescricaoArmador.Text = "Armador"
        '
        'lblArmador
        '
        Me.lblArmador.AutoSize = True
        Me.lblArmador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArmador.Location = New System.Drawing.Point(283, 347)
        Me.lblArmador.Name = "lblArmador"
        Me.lblArmador.Size = New System.Drawing.Size(109, 13)
        Me.lblArmador.TabIndex = 381
        Me.lblArmador.Tag = "DS_PRATICAGEM_ARMADOR"
        Me.lblArmador.Text = "Nome do Armador"
        '
        'btnServico
        '
        Me.btnServico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnServico.Location = New System.Drawing.Point(252, 54)
        Me.btnServico.Name = "btnServico"
        Me.btnServico.Size = New System.Drawing.Size(25, 23)
        Me.btnServico.TabIndex = 383
        Me.btnServico.Tag = ""
        Me.btnServico.Text = "..."
        Me.btnServico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnServico.UseVisualStyleBackColor = True
        '
        'lbkDescricaoServico
        '
        Me.lbkDescricaoServico.AutoSize = True
        Me.lbkDescricaoServico.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoServico.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lbkDescricaoServico.Location = New System.Drawing.Point(67, 59)
        Me.lbkDescricaoServico.Name = "lbkDescricaoServico"
        Me.lbkDescricaoServico.Size = New System.Drawing.Size(110, 13)
        Me.lbkDescricaoServico.TabIndex = 384
        Me.lbkDescricaoServico.Text = "Serviço - Manobra"
        '
        'lblServico
        '
        Me.lblServico.AutoSize = True
        Me.lblServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServico.Location = New System.Drawing.Point(287, 59)
        Me.lblServico.Name = "lblServico"
        Me.lblServico.Size = New System.Drawing.Size(101, 13)
        Me.lblServico.TabIndex = 385
        Me.lblServico.Tag = "DS_MATERIAL"
        Me.lblServico.Text = "Nome de Serviço"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(105, 106)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 387
        Me.Label9.Tag = ""
        Me.Label9.Text = "Quantidade"
        '
        'txtQuantidade
        '
        Me.txtQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtQuantidade.Location = New System.Drawing.Point(192, 103)
        Me.txtQuantidade.MaxLength = 9
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(85, 21)
        Me.txtQuantidade.TabIndex = 386
        Me.txtQuantidade.Tag = "NR_QUANTIDADE"
        Me.txtQuantidade.Text = "0"
        Me.txtQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(109, 130)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 389
        Me.Label10.Text = "Vl. Unitário"
        '
        'txtValorUnitario
        '
        Me.txtValorUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtValorUnitario.Location = New System.Drawing.Point(192, 127)
        Me.txtValorUnitario.MaxLength = 9
        Me.txtValorUnitario.Name = "txtValorUnitario"
        Me.txtValorUnitario.Size = New System.Drawing.Size(85, 21)
        Me.txtValorUnitario.TabIndex = 388
        Me.txtValorUnitario.Tag = "VL_UNITARIO"
        Me.txtValorUnitario.Text = "0,00"
        Me.txtValorUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label15.Location = New System.Drawing.Point(94, 154)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(83, 13)
        Me.Label15.TabIndex = 391
        Me.Label15.Tag = ""
        Me.Label15.Text = "Vl. Total Item"
        '
        'txtValorTotal
        '
        Me.txtValorTotal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtValorTotal.Location = New System.Drawing.Point(192, 151)
        Me.txtValorTotal.MaxLength = 9
        Me.txtValorTotal.Name = "txtValorTotal"
        Me.txtValorTotal.Size = New System.Drawing.Size(85, 21)
        Me.txtValorTotal.TabIndex = 390
        Me.txtValorTotal.Tag = "VL_TOTAL"
        Me.txtValorTotal.Text = "0,00"
        Me.txtValorTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(98, 178)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(79, 13)
        Me.Label16.TabIndex = 393
        Me.Label16.Tag = ""
        Me.Label16.Text = "Valor Desconto"
        '
        'txtValorDesconto
        '
        Me.txtValorDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtValorDesconto.Location = New System.Drawing.Point(192, 175)
        Me.txtValorDesconto.MaxLength = 9
        Me.txtValorDesconto.Name = "txtValorDesconto"
        Me.txtValorDesconto.Size = New System.Drawing.Size(85, 21)
        Me.txtValorDesconto.TabIndex = 392
        Me.txtValorDesconto.Tag = "VL_DESCONTO"
        Me.txtValorDesconto.Text = "0,00"
        Me.txtValorDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(111, 202)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 13)
        Me.Label17.TabIndex = 395
        Me.Label17.Tag = ""
        Me.Label17.Text = "% Desconto"
        '
        'txtPorcentagemDesconto
        '
        Me.txtPorcentagemDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtPorcentagemDesconto.Location = New System.Drawing.Point(192, 199)
        Me.txtPorcentagemDesconto.MaxLength = 9
        Me.txtPorcentagemDesconto.Name = "txtPorcentagemDesconto"
        Me.txtPorcentagemDesconto.Size = New System.Drawing.Size(85, 21)
        Me.txtPorcentagemDesconto.TabIndex = 394
        Me.txtPorcentagemDesconto.Tag = "PR_DESCONTO"
        Me.txtPorcentagemDesconto.Text = "0,00"
        Me.txtPorcentagemDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelDataRecebimento
        '
        Me.labelDataRecebimento.AutoSize = True
        Me.labelDataRecebimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDataRecebimento.Location = New System.Drawing.Point(119, 226)
        Me.labelDataRecebimento.Name = "labelDataRecebimento"
        Me.labelDataRecebimento.Size = New System.Drawing.Size(58, 13)
        Me.labelDataRecebimento.TabIndex = 396
        Me.labelDataRecebimento.Text = "Data Inicio"
        '
        'txtDataInicio
        '
        Me.txtDataInicio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicio.Location = New System.Drawing.Point(192, 223)
        Me.txtDataInicio.MaxLength = 14
        Me.txtDataInicio.Name = "txtDataInicio"
        Me.txtDataInicio.Size = New System.Drawing.Size(68, 21)
        Me.txtDataInicio.TabIndex = 397
        Me.txtDataInicio.Tag = "DT_INICIO"
        Me.txtDataInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(119, 250)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(58, 13)
        Me.Label18.TabIndex = 398
        Me.Label18.Text = "Hora Inicio"
        '
        'txtHoraInicio
        '
        Me.txtHoraInicio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoraInicio.Location = New System.Drawing.Point(192, 247)
        Me.txtHoraInicio.MaxLength = 14
        Me.txtHoraInicio.Name = "txtHoraInicio"
        Me.txtHoraInicio.Size = New System.Drawing.Size(68, 21)
        Me.txtHoraInicio.TabIndex = 399
        Me.txtHoraInicio.Tag = "HR_INICIO"
        Me.txtHoraInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(128, 274)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 13)
        Me.Label20.TabIndex = 400
        Me.Label20.Text = "Data Fim"
        '
        'txtDataFim
        '
        Me.txtDataFim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFim.Location = New System.Drawing.Point(192, 271)
        Me.txtDataFim.MaxLength = 14
        Me.txtDataFim.Name = "txtDataFim"
        Me.txtDataFim.Size = New System.Drawing.Size(68, 21)
        Me.txtDataFim.TabIndex = 401
        Me.txtDataFim.Tag = "DT_FIM"
        Me.txtDataFim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(128, 298)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(49, 13)
        Me.Label19.TabIndex = 402
        Me.Label19.Text = "Hora Fim"
        '
        'txtHoraFim
        '
        Me.txtHoraFim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoraFim.Location = New System.Drawing.Point(192, 295)
        Me.txtHoraFim.MaxLength = 14
        Me.txtHoraFim.Name = "txtHoraFim"
        Me.txtHoraFim.Size = New System.Drawing.Size(68, 21)
        Me.txtHoraFim.TabIndex = 403
        Me.txtHoraFim.Tag = "HR_FIM"
        Me.txtHoraFim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnBerco
        '
        Me.btnBerco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBerco.Location = New System.Drawing.Point(252, 318)
        Me.btnBerco.Name = "btnBerco"
        Me.btnBerco.Size = New System.Drawing.Size(25, 23)
        Me.btnBerco.TabIndex = 405
        Me.btnBerco.Tag = ""
        Me.btnBerco.Text = "..."
        Me.btnBerco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBerco.UseVisualStyleBackColor = True
        '
        'txtBerco
        '
        Me.txtBerco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBerco.Location = New System.Drawing.Point(192, 319)
        Me.txtBerco.MaxLength = 9
        Me.txtBerco.Name = "txtBerco"
        Me.txtBerco.Size = New System.Drawing.Size(60, 21)
        Me.txtBerco.TabIndex = 404
        Me.txtBerco.Tag = "CD_PRATICAGEM_BERCO"
        Me.txtBerco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbkDescricaoBerco
        '
        Me.lbkDescricaoBerco.AutoSize = True
        Me.lbkDescricaoBerco.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoBerco.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lbkDescricaoBerco.Location = New System.Drawing.Point(60, 323)
        Me.lbkDescricaoBerco.Name = "lbkDescricaoBerco"
        Me.lbkDescricaoBerco.Size = New System.Drawing.Size(117, 13)
        Me.lbkDescricaoBerco.TabIndex = 406
        Me.lbkDescricaoBerco.Text = "Berço de Atracação"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label23.Location = New System.Drawing.Point(117, 371)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(60, 13)
        Me.Label23.TabIndex = 408
        Me.Label23.Tag = ""
        Me.Label23.Text = "Calado FW"
        '
        'txtCaladoFW
        '
        Me.txtCaladoFW.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtCaladoFW.Location = New System.Drawing.Point(192, 368)
        Me.txtCaladoFW.MaxLength = 9
        Me.txtCaladoFW.Name = "txtCaladoFW"
        Me.txtCaladoFW.Size = New System.Drawing.Size(85, 21)
        Me.txtCaladoFW.TabIndex = 407
        Me.txtCaladoFW.Tag = "VL_CALADO_FW"
        Me.txtCaladoFW.Text = "0,00"
        Me.txtCaladoFW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label22.Location = New System.Drawing.Point(114, 395)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(63, 13)
        Me.Label22.TabIndex = 410
        Me.Label22.Tag = ""
        Me.Label22.Text = "Calado AFT"
        '
        'txtCaladoAFT
        '
        Me.txtCaladoAFT.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtCaladoAFT.Location = New System.Drawing.Point(192, 392)
        Me.txtCaladoAFT.MaxLength = 9
        Me.txtCaladoAFT.Name = "txtCaladoAFT"
        Me.txtCaladoAFT.Size = New System.Drawing.Size(85, 21)
        Me.txtCaladoAFT.TabIndex = 409
        Me.txtCaladoAFT.Tag = "VL_CALADO_AFT"
        Me.txtCaladoAFT.Text = "0,00"
        Me.txtCaladoAFT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label24.Location = New System.Drawing.Point(107, 419)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 412
        Me.Label24.Tag = ""
        Me.Label24.Text = "Observações"
        '
        'lblBerco
        '
        Me.lblBerco.AutoSize = True
        Me.lblBerco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBerco.Location = New System.Drawing.Point(283, 322)
        Me.lblBerco.Name = "lblBerco"
        Me.lblBerco.Size = New System.Drawing.Size(91, 13)
        Me.lblBerco.TabIndex = 413
        Me.lblBerco.Tag = "DS_PRATICAGEM_BERCO"
        Me.lblBerco.Text = "Nome do Berco"
        '
        'lblUnidade
        '
        Me.lblUnidade.AutoSize = True
        Me.lblUnidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidade.Location = New System.Drawing.Point(287, 106)
        Me.lblUnidade.Name = "lblUnidade"
        Me.lblUnidade.Size = New System.Drawing.Size(105, 13)
        Me.lblUnidade.TabIndex = 414
        Me.lblUnidade.Tag = "DS_UNIDADE"
        Me.lblUnidade.Text = "Nome da Unidade"
        '
        'txtServico
        '
        Me.txtServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(192, 55)
        Me.txtServico.MaxLength = 9
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(60, 21)
        Me.txtServico.TabIndex = 415
        Me.txtServico.Tag = "CD_MATERIAL"
        Me.txtServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLOA
        '
        Me.lblLOA.AutoSize = True
        Me.lblLOA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOA.Location = New System.Drawing.Point(776, 35)
        Me.lblLOA.Name = "lblLOA"
        Me.lblLOA.Size = New System.Drawing.Size(27, 13)
        Me.lblLOA.TabIndex = 416
        Me.lblLOA.Tag = "VL_LOA"
        Me.lblLOA.Text = "LOA"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(895, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 417
        Me.Label8.Tag = ""
        Me.Label8.Text = "GRT:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(741, 35)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(32, 13)
        Me.Label26.TabIndex = 418
        Me.Label26.Tag = ""
        Me.Label26.Text = "LOA:"
        '
        'lblGRT
        '
        Me.lblGRT.AutoSize = True
        Me.lblGRT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGRT.Location = New System.Drawing.Point(933, 35)
        Me.lblGRT.Name = "lblGRT"
        Me.lblGRT.Size = New System.Drawing.Size(27, 13)
        Me.lblGRT.TabIndex = 419
        Me.lblGRT.Tag = "VL_GRT"
        Me.lblGRT.Text = "GRT"
        '
        'pnlItens
        '
        Me.pnlItens.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlItens.AutoScroll = True
        Me.pnlItens.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnlItens.Controls.Add(Me.txtObservacoes)
        Me.pnlItens.Controls.Add(Me.lblCodigoTipoNavio)
        Me.pnlItens.Controls.Add(Me.Label3)
        Me.pnlItens.Controls.Add(Me.Label2)
        Me.pnlItens.Controls.Add(Me.lblGRT)
        Me.pnlItens.Controls.Add(Me.Label26)
        Me.pnlItens.Controls.Add(Me.Label8)
        Me.pnlItens.Controls.Add(Me.lblLOA)
        Me.pnlItens.Controls.Add(Me.txtServico)
        Me.pnlItens.Controls.Add(Me.lblUnidade)
        Me.pnlItens.Controls.Add(Me.lblBerco)
        Me.pnlItens.Controls.Add(Me.Label24)
        Me.pnlItens.Controls.Add(Me.txtCaladoAFT)
        Me.pnlItens.Controls.Add(Me.Label22)
        Me.pnlItens.Controls.Add(Me.txtCaladoFW)
        Me.pnlItens.Controls.Add(Me.Label23)
        Me.pnlItens.Controls.Add(Me.lbkDescricaoBerco)
        Me.pnlItens.Controls.Add(Me.txtBerco)
        Me.pnlItens.Controls.Add(Me.btnBerco)
        Me.pnlItens.Controls.Add(Me.txtHoraFim)
        Me.pnlItens.Controls.Add(Me.Label19)
        Me.pnlItens.Controls.Add(Me.txtDataFim)
        Me.pnlItens.Controls.Add(Me.Label20)
        Me.pnlItens.Controls.Add(Me.txtHoraInicio)
        Me.pnlItens.Controls.Add(Me.Label18)
        Me.pnlItens.Controls.Add(Me.txtDataInicio)
        Me.pnlItens.Controls.Add(Me.labelDataRecebimento)
        Me.pnlItens.Controls.Add(Me.txtPorcentagemDesconto)
        Me.pnlItens.Controls.Add(Me.Label17)
        Me.pnlItens.Controls.Add(Me.txtValorDesconto)
        Me.pnlItens.Controls.Add(Me.Label16)
        Me.pnlItens.Controls.Add(Me.txtValorTotal)
        Me.pnlItens.Controls.Add(Me.Label15)
        Me.pnlItens.Controls.Add(Me.txtValorUnitario)
        Me.pnlItens.Controls.Add(Me.Label10)
        Me.pnlItens.Controls.Add(Me.txtQuantidade)
        Me.pnlItens.Controls.Add(Me.Label9)
        Me.pnlItens.Controls.Add(Me.lblServico)
        Me.pnlItens.Controls.Add(Me.lbkDescricaoServico)
        Me.pnlItens.Controls.Add(Me.btnServico)
        Me.pnlItens.Controls.Add(Me.lblArmador)
        Me.pnlItens.Controls.Add(Me.lbkDescricaoArmador)
        Me.pnlItens.Controls.Add(Me.txtArmador)
        Me.pnlItens.Controls.Add(Me.btnArmador)
        Me.pnlItens.Controls.Add(Me.lblBandeira)
        Me.pnlItens.Controls.Add(Me.lblTabelaPreco)
        Me.pnlItens.Controls.Add(Me.lbkDescricaoTabelaPreco)
        Me.pnlItens.Controls.Add(Me.txtTabelaPreco)
        Me.pnlItens.Controls.Add(Me.btnTabelaPreco)
        Me.pnlItens.Controls.Add(Me.Label1)
        Me.pnlItens.Controls.Add(Me.txtItem)
        Me.pnlItens.Controls.Add(Me.lblTipoNavio)
        Me.pnlItens.Controls.Add(Me.lblNavio)
        Me.pnlItens.Controls.Add(Me.lbkDescricaoNavio)
        Me.pnlItens.Controls.Add(Me.txtNavio)
        Me.pnlItens.Controls.Add(Me.btnNavio)
        Me.pnlItens.Controls.Add(Me.lblCodigoBandeira)
        Me.pnlItens.Location = New System.Drawing.Point(0, 105)
        Me.pnlItens.Name = "pnlItens"
        Me.pnlItens.Size = New System.Drawing.Size(1348, 380)
        Me.pnlItens.TabIndex = 265
        '
        'txtObservacoes
        '
        Me.txtObservacoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacoes.Location = New System.Drawing.Point(192, 416)
        Me.txtObservacoes.MaxLength = 50
        Me.txtObservacoes.Name = "txtObservacoes"
        Me.txtObservacoes.Size = New System.Drawing.Size(570, 21)
        Me.txtObservacoes.TabIndex = 424
        Me.txtObservacoes.Tag = "DS_OBSERVACOES"
        '
        'lblCodigoTipoNavio
        '
        Me.lblCodigoTipoNavio.AutoSize = True
        Me.lblCodigoTipoNavio.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCodigoTipoNavio.Location = New System.Drawing.Point(505, 35)
        Me.lblCodigoTipoNavio.MaximumSize = New System.Drawing.Size(210, 13)
        Me.lblCodigoTipoNavio.Name = "lblCodigoTipoNavio"
        Me.lblCodigoTipoNavio.Size = New System.Drawing.Size(26, 13)
        Me.lblCodigoTipoNavio.TabIndex = 422
        Me.lblCodigoTipoNavio.Tag = "CD_PRATICAGEM_TIPO_NAVIO"
        Me.lblCodigoTipoNavio.Text = "Cód"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(475, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 421
        Me.Label3.Tag = ""
        Me.Label3.Text = "Tipo:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1026, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 420
        Me.Label2.Tag = ""
        Me.Label2.Text = "Bandeira:"
        '
        'lblCodigoBandeira
        '
        Me.lblCodigoBandeira.AutoSize = True
        Me.lblCodigoBandeira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigoBandeira.Location = New System.Drawing.Point(1083, 35)
        Me.lblCodigoBandeira.MaximumSize = New System.Drawing.Size(200, 13)
        Me.lblCodigoBandeira.Name = "lblCodigoBandeira"
        Me.lblCodigoBandeira.Size = New System.Drawing.Size(26, 13)
        Me.lblCodigoBandeira.TabIndex = 423
        Me.lblCodigoBandeira.Tag = "CD_PRATICAGEM_BANDEIRA"
        Me.lblCodigoBandeira.Text = "Cód"
        '
        'gpxTotais
        '
        Me.gpxTotais.Controls.Add(Me.Label27)
        Me.gpxTotais.Controls.Add(Me.txtValorTotalLiquido)
        Me.gpxTotais.Controls.Add(Me.Label12)
        Me.gpxTotais.Controls.Add(Me.txtTotalDescontos)
        Me.gpxTotais.Controls.Add(Me.Label4)
        Me.gpxTotais.Controls.Add(Me.txtTotalServicos)
        Me.gpxTotais.Controls.Add(Me.Label5)
        Me.gpxTotais.Controls.Add(Me.txtQuantidadeItens)
        Me.gpxTotais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gpxTotais.Location = New System.Drawing.Point(0, 752)
        Me.gpxTotais.Name = "gpxTotais"
        Me.gpxTotais.Size = New System.Drawing.Size(1348, 58)
        Me.gpxTotais.TabIndex = 268
        Me.gpxTotais.TabStop = False
        Me.gpxTotais.Text = "Valores Totais Itens"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Enabled = False
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(299, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(61, 13)
        Me.Label27.TabIndex = 86
        Me.Label27.Text = "VL.  Liquido"
        '
        'txtValorTotalLiquido
        '
        Me.txtValorTotalLiquido.BackColor = System.Drawing.SystemColors.Window
        Me.txtValorTotalLiquido.Enabled = False
        Me.txtValorTotalLiquido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorTotalLiquido.Location = New System.Drawing.Point(274, 34)
        Me.txtValorTotalLiquido.Name = "txtValorTotalLiquido"
        Me.txtValorTotalLiquido.Size = New System.Drawing.Size(86, 21)
        Me.txtValorTotalLiquido.TabIndex = 85
        Me.txtValorTotalLiquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(104, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 13)
        Me.Label12.TabIndex = 84
        Me.Label12.Text = "VL.  Descontos"
        '
        'txtTotalDescontos
        '
        Me.txtTotalDescontos.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalDescontos.Enabled = False
        Me.txtTotalDescontos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalDescontos.Location = New System.Drawing.Point(96, 34)
        Me.txtTotalDescontos.Name = "txtTotalDescontos"
        Me.txtTotalDescontos.Size = New System.Drawing.Size(86, 21)
        Me.txtTotalDescontos.TabIndex = 83
        Me.txtTotalDescontos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(203, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 82
        Me.Label4.Text = "VL.  Serviços"
        '
        'txtTotalServicos
        '
        Me.txtTotalServicos.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalServicos.Enabled = False
        Me.txtTotalServicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalServicos.Location = New System.Drawing.Point(185, 34)
        Me.txtTotalServicos.Name = "txtTotalServicos"
        Me.txtTotalServicos.Size = New System.Drawing.Size(86, 21)
        Me.txtTotalServicos.TabIndex = 81
        Me.txtTotalServicos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(30, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "Quantidade"
        '
        'txtQuantidadeItens
        '
        Me.txtQuantidadeItens.BackColor = System.Drawing.SystemColors.Window
        Me.txtQuantidadeItens.Enabled = False
        Me.txtQuantidadeItens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidadeItens.Location = New System.Drawing.Point(7, 34)
        Me.txtQuantidadeItens.Name = "txtQuantidadeItens"
        Me.txtQuantidadeItens.Size = New System.Drawing.Size(86, 21)
        Me.txtQuantidadeItens.TabIndex = 67
        Me.txtQuantidadeItens.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'frmOrdemServicoPraticagemManobras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1348, 810)
        Me.Controls.Add(Me.gpxTotais)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.pnlItens)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmOrdemServicoPraticagemManobras"
        Me.Text = "Ordem de Serviço - Detalhamento  Manobra"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItens.ResumeLayout(False)
        Me.pnlItens.PerformLayout()
        Me.gpxTotais.ResumeLayout(False)
        Me.gpxTotais.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
