Partial Class frm_Importar_NFSe
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Importar_NFSe))
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Importar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.dgvNfse = New System.Windows.Forms.DataGridView()
        Me.dgvNfseItens = New System.Windows.Forms.DataGridView()
        Me.CodigoServicoSistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoServicoArquivo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Observacao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorUnitario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu_Similares = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_Vincular_Produtos_Semelhantes = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlDadosImportacao = New System.Windows.Forms.Panel()
        Me.pnlObra = New System.Windows.Forms.Panel()
        Me.txtObra = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnObra = New System.Windows.Forms.Button()
        Me.lblObra = New System.Windows.Forms.Label()
        Me.pnlCentrodeCusto = New System.Windows.Forms.Panel()
        Me.txtCentroCusto = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnCentroCusto = New System.Windows.Forms.Button()
        Me.lblCentroCusto = New System.Windows.Forms.Label()
        Me.pnlContaGerencial = New System.Windows.Forms.Panel()
        Me.lblContaGerencial = New System.Windows.Forms.Label()
        Me.btnContaGerencial = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtContaGerencial = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.txt_dataInicialZen = New System.Windows.Forms.TextBox()
        Me.txt_dataFinalZen = New System.Windows.Forms.TextBox()
        Me.LblTimerZen = New System.Windows.Forms.Label()
        Me.btnConsultaNfeZen = New System.Windows.Forms.Button()
        Me.pnlLayout = New System.Windows.Forms.Panel()
        Me.cmbLayout = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gb_Importar_Produtos = New System.Windows.Forms.GroupBox()
        Me.LabelTipoServico = New System.Windows.Forms.Label()
        Me.btn_TipoServico = New System.Windows.Forms.Button()
        Me.txt_TipoServico = New System.Windows.Forms.TextBox()
        Me.lbl_TipoServico = New System.Windows.Forms.Label()
        Me.btn_Importar_Produtos = New System.Windows.Forms.Button()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_Unidade = New System.Windows.Forms.TextBox()
        Me.LabelUnidade = New System.Windows.Forms.Label()
        Me.btn_Unidade = New System.Windows.Forms.Button()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.btnDiretorio = New System.Windows.Forms.Button()
        Me.btnArquivo = New System.Windows.Forms.Button()
        Me.txtCaminhoArquivoDiretorio = New System.Windows.Forms.TextBox()
        Me.labelCaminhoArquivoDiretorio = New System.Windows.Forms.Label()
        Me.txtCidade = New System.Windows.Forms.TextBox()
        Me.lblCidade = New System.Windows.Forms.Label()
        Me.btnCidade = New System.Windows.Forms.Button()
        Me.labelCidade = New System.Windows.Forms.Label()
        Me.grbDadosImportacaoNfse = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_ImportarServicos = New System.Windows.Forms.ComboBox()
        Me.txtNaturezaEstoque = New System.Windows.Forms.TextBox()
        Me.labelNaturezaEstoque = New System.Windows.Forms.Label()
        Me.btnNaturezaEstoque = New System.Windows.Forms.Button()
        Me.lblNaturezaEstoque = New System.Windows.Forms.Label()
        Me.lblServico = New System.Windows.Forms.Label()
        Me.btnServico = New System.Windows.Forms.Button()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.labelServico = New System.Windows.Forms.Label()
        Me.txtFormaPagamento = New System.Windows.Forms.TextBox()
        Me.txtCarteira = New System.Windows.Forms.TextBox()
        Me.labelCarteira = New System.Windows.Forms.Label()
        Me.labelFormaPagamento = New System.Windows.Forms.Label()
        Me.btnCarteira = New System.Windows.Forms.Button()
        Me.lblCarteira = New System.Windows.Forms.Label()
        Me.btnFormaPagamento = New System.Windows.Forms.Button()
        Me.lblFormaPagamento = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.timerPesquisaZen = New System.Windows.Forms.Timer(Me.components)
        Me.toolTipAvisoZen = New System.Windows.Forms.ToolTip(Me.components)
        Me.Id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NotaDuplicada = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Documento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Serie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataEmissao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NomeCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CpfCnpjCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChaveNfse = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        CType(Me.dgvNfse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvNfseItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu_Similares.SuspendLayout()
        Me.pnlDadosImportacao.SuspendLayout()
        Me.pnlObra.SuspendLayout()
        Me.pnlCentrodeCusto.SuspendLayout()
        Me.pnlContaGerencial.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlLayout.SuspendLayout()
        Me.gb_Importar_Produtos.SuspendLayout()
        Me.grbDadosImportacaoNfse.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Executar, Me.btn_Importar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1444, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar.ToolTipText = "Pesquisar Informações do Arquivo NF-e"
        '
        'btn_Importar
        '
        Me.btn_Importar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar.Image = CType(resources.GetObject("btn_Importar.Image"), System.Drawing.Image)
        Me.btn_Importar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar.Name = "btn_Importar"
        Me.btn_Importar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar.ToolTipText = "Importar Dados"
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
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
        'dgvNfse
        '
        Me.dgvNfse.AllowUserToAddRows = False
        Me.dgvNfse.AllowUserToDeleteRows = False
        Me.dgvNfse.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvNfse.BackgroundColor = System.Drawing.Color.White
        Me.dgvNfse.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNfse.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Id, Me.NotaDuplicada, Me.Documento, Me.Serie, Me.DataEmissao, Me.CodigoCliente, Me.NomeCliente, Me.ValorTotal, Me.CpfCnpjCliente, Me.ChaveNfse})
        Me.dgvNfse.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgvNfse.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvNfse.Location = New System.Drawing.Point(0, 348)
        Me.dgvNfse.Name = "dgvNfse"
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvNfse.RowsDefaultCellStyle = DataGridViewCellStyle23
        Me.dgvNfse.RowTemplate.Height = 16
        Me.dgvNfse.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNfse.Size = New System.Drawing.Size(1444, 204)
        Me.dgvNfse.TabIndex = 2
        '
        'dgvNfseItens
        '
        Me.dgvNfseItens.AllowUserToAddRows = False
        Me.dgvNfseItens.AllowUserToDeleteRows = False
        Me.dgvNfseItens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvNfseItens.BackgroundColor = System.Drawing.Color.White
        Me.dgvNfseItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNfseItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodigoServicoSistema, Me.CodigoServicoArquivo, Me.Observacao, Me.ValorUnitario})
        Me.dgvNfseItens.ContextMenuStrip = Me.bar_Menu_Similares
        Me.dgvNfseItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvNfseItens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvNfseItens.Location = New System.Drawing.Point(0, 552)
        Me.dgvNfseItens.MinimumSize = New System.Drawing.Size(0, 242)
        Me.dgvNfseItens.Name = "dgvNfseItens"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvNfseItens.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvNfseItens.RowTemplate.Height = 16
        Me.dgvNfseItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNfseItens.Size = New System.Drawing.Size(1444, 247)
        Me.dgvNfseItens.TabIndex = 3
        '
        'CodigoServicoSistema
        '
        Me.CodigoServicoSistema.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoServicoSistema.DataPropertyName = "CodigoServicoSistema"
        Me.CodigoServicoSistema.HeaderText = "Cód. Serviço Sistema"
        Me.CodigoServicoSistema.MaxInputLength = 120
        Me.CodigoServicoSistema.Name = "CodigoServicoSistema"
        Me.CodigoServicoSistema.Width = 130
        '
        'CodigoServicoArquivo
        '
        Me.CodigoServicoArquivo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoServicoArquivo.DataPropertyName = "CodigoServicoArquivo"
        Me.CodigoServicoArquivo.HeaderText = "Cod. Serviço Arquivo"
        Me.CodigoServicoArquivo.Name = "CodigoServicoArquivo"
        Me.CodigoServicoArquivo.Width = 130
        '
        'Observacao
        '
        Me.Observacao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Observacao.DataPropertyName = "Observacao"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Observacao.DefaultCellStyle = DataGridViewCellStyle2
        Me.Observacao.HeaderText = "Discriminação"
        Me.Observacao.MinimumWidth = 200
        Me.Observacao.Name = "Observacao"
        Me.Observacao.ReadOnly = True
        '
        'ValorUnitario
        '
        Me.ValorUnitario.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ValorUnitario.DataPropertyName = "ValorUnitario"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        Me.ValorUnitario.DefaultCellStyle = DataGridViewCellStyle3
        Me.ValorUnitario.HeaderText = "Vl. Unitário"
        Me.ValorUnitario.Name = "ValorUnitario"
        Me.ValorUnitario.ReadOnly = True
        Me.ValorUnitario.Width = 120
        '
        'bar_Menu_Similares
        '
        Me.bar_Menu_Similares.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.bar_Menu_Similares.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Vincular_Produtos_Semelhantes})
        Me.bar_Menu_Similares.Name = "bar_Menu_Similares"
        Me.bar_Menu_Similares.Size = New System.Drawing.Size(294, 26)
        '
        'btn_Vincular_Produtos_Semelhantes
        '
        Me.btn_Vincular_Produtos_Semelhantes.Name = "btn_Vincular_Produtos_Semelhantes"
        Me.btn_Vincular_Produtos_Semelhantes.Size = New System.Drawing.Size(293, 22)
        Me.btn_Vincular_Produtos_Semelhantes.Text = "Vincular - Serviços Semelhantes/Similares"
        '
        'pnlDadosImportacao
        '
        Me.pnlDadosImportacao.Controls.Add(Me.pnlObra)
        Me.pnlDadosImportacao.Controls.Add(Me.pnlCentrodeCusto)
        Me.pnlDadosImportacao.Controls.Add(Me.pnlContaGerencial)
        Me.pnlDadosImportacao.Controls.Add(Me.GroupBox1)
        Me.pnlDadosImportacao.Controls.Add(Me.pnlLayout)
        Me.pnlDadosImportacao.Controls.Add(Me.gb_Importar_Produtos)
        Me.pnlDadosImportacao.Controls.Add(Me.btnDiretorio)
        Me.pnlDadosImportacao.Controls.Add(Me.btnArquivo)
        Me.pnlDadosImportacao.Controls.Add(Me.txtCaminhoArquivoDiretorio)
        Me.pnlDadosImportacao.Controls.Add(Me.labelCaminhoArquivoDiretorio)
        Me.pnlDadosImportacao.Controls.Add(Me.txtCidade)
        Me.pnlDadosImportacao.Controls.Add(Me.lblCidade)
        Me.pnlDadosImportacao.Controls.Add(Me.btnCidade)
        Me.pnlDadosImportacao.Controls.Add(Me.labelCidade)
        Me.pnlDadosImportacao.Controls.Add(Me.grbDadosImportacaoNfse)
        Me.pnlDadosImportacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDadosImportacao.Location = New System.Drawing.Point(0, 25)
        Me.pnlDadosImportacao.Name = "pnlDadosImportacao"
        Me.pnlDadosImportacao.Padding = New System.Windows.Forms.Padding(6, 0, 6, 6)
        Me.pnlDadosImportacao.Size = New System.Drawing.Size(1444, 323)
        Me.pnlDadosImportacao.TabIndex = 1
        '
        'pnlObra
        '
        Me.pnlObra.Controls.Add(Me.txtObra)
        Me.pnlObra.Controls.Add(Me.Label11)
        Me.pnlObra.Controls.Add(Me.btnObra)
        Me.pnlObra.Controls.Add(Me.lblObra)
        Me.pnlObra.Location = New System.Drawing.Point(778, 287)
        Me.pnlObra.Name = "pnlObra"
        Me.pnlObra.Size = New System.Drawing.Size(672, 24)
        Me.pnlObra.TabIndex = 320
        Me.pnlObra.Tag = "tag_Obra"
        '
        'txtObra
        '
        Me.txtObra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObra.Location = New System.Drawing.Point(124, 2)
        Me.txtObra.Name = "txtObra"
        Me.txtObra.Size = New System.Drawing.Size(60, 21)
        Me.txtObra.TabIndex = 53
        Me.txtObra.Tag = "tag_Obra"
        Me.txtObra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(74, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 56
        Me.Label11.Tag = "tag_Obra"
        Me.Label11.Text = "Obra"
        '
        'btnObra
        '
        Me.btnObra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnObra.Location = New System.Drawing.Point(184, 1)
        Me.btnObra.Name = "btnObra"
        Me.btnObra.Size = New System.Drawing.Size(25, 23)
        Me.btnObra.TabIndex = 54
        Me.btnObra.Tag = "tag_CentrodeCusto"
        Me.btnObra.Text = "..."
        Me.btnObra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnObra.UseVisualStyleBackColor = True
        '
        'lblObra
        '
        Me.lblObra.AutoSize = True
        Me.lblObra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObra.Location = New System.Drawing.Point(211, 6)
        Me.lblObra.Name = "lblObra"
        Me.lblObra.Size = New System.Drawing.Size(38, 13)
        Me.lblObra.TabIndex = 55
        Me.lblObra.Tag = "tag_Obra"
        Me.lblObra.Text = "OBRA"
        Me.lblObra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCentrodeCusto
        '
        Me.pnlCentrodeCusto.Controls.Add(Me.txtCentroCusto)
        Me.pnlCentrodeCusto.Controls.Add(Me.Label9)
        Me.pnlCentrodeCusto.Controls.Add(Me.btnCentroCusto)
        Me.pnlCentrodeCusto.Controls.Add(Me.lblCentroCusto)
        Me.pnlCentrodeCusto.Location = New System.Drawing.Point(778, 263)
        Me.pnlCentrodeCusto.Name = "pnlCentrodeCusto"
        Me.pnlCentrodeCusto.Size = New System.Drawing.Size(672, 24)
        Me.pnlCentrodeCusto.TabIndex = 319
        Me.pnlCentrodeCusto.Tag = "tag_CentrodeCusto"
        '
        'txtCentroCusto
        '
        Me.txtCentroCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentroCusto.Location = New System.Drawing.Point(124, 2)
        Me.txtCentroCusto.Name = "txtCentroCusto"
        Me.txtCentroCusto.Size = New System.Drawing.Size(60, 21)
        Me.txtCentroCusto.TabIndex = 53
        Me.txtCentroCusto.Tag = "tag_CentrodeCusto"
        Me.txtCentroCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(19, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 56
        Me.Label9.Tag = "tag_CentrodeCusto"
        Me.Label9.Text = "Centro de Custo"
        '
        'btnCentroCusto
        '
        Me.btnCentroCusto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCentroCusto.Location = New System.Drawing.Point(184, 1)
        Me.btnCentroCusto.Name = "btnCentroCusto"
        Me.btnCentroCusto.Size = New System.Drawing.Size(25, 23)
        Me.btnCentroCusto.TabIndex = 54
        Me.btnCentroCusto.Tag = "tag_CentrodeCusto"
        Me.btnCentroCusto.Text = "..."
        Me.btnCentroCusto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCentroCusto.UseVisualStyleBackColor = True
        '
        'lblCentroCusto
        '
        Me.lblCentroCusto.AutoSize = True
        Me.lblCentroCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentroCusto.Location = New System.Drawing.Point(211, 6)
        Me.lblCentroCusto.Name = "lblCentroCusto"
        Me.lblCentroCusto.Size = New System.Drawing.Size(90, 13)
        Me.lblCentroCusto.TabIndex = 55
        Me.lblCentroCusto.Tag = "tag_CentrodeCusto"
        Me.lblCentroCusto.Text = "CENTRO CUSTO"
        Me.lblCentroCusto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlContaGerencial
        '
        Me.pnlContaGerencial.Controls.Add(Me.lblContaGerencial)
        Me.pnlContaGerencial.Controls.Add(Me.btnContaGerencial)
        Me.pnlContaGerencial.Controls.Add(Me.Label44)
        Me.pnlContaGerencial.Controls.Add(Me.txtContaGerencial)
        Me.pnlContaGerencial.Location = New System.Drawing.Point(778, 239)
        Me.pnlContaGerencial.Name = "pnlContaGerencial"
        Me.pnlContaGerencial.Size = New System.Drawing.Size(672, 24)
        Me.pnlContaGerencial.TabIndex = 318
        Me.pnlContaGerencial.Tag = "tag_ContaGerencial"
        '
        'lblContaGerencial
        '
        Me.lblContaGerencial.AutoSize = True
        Me.lblContaGerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaGerencial.Location = New System.Drawing.Point(211, 6)
        Me.lblContaGerencial.Name = "lblContaGerencial"
        Me.lblContaGerencial.Size = New System.Drawing.Size(108, 13)
        Me.lblContaGerencial.TabIndex = 127
        Me.lblContaGerencial.Tag = "tag_ContaGerencial"
        Me.lblContaGerencial.Text = "CONTA GERENCIAL"
        Me.lblContaGerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnContaGerencial
        '
        Me.btnContaGerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaGerencial.Location = New System.Drawing.Point(184, 1)
        Me.btnContaGerencial.Name = "btnContaGerencial"
        Me.btnContaGerencial.Size = New System.Drawing.Size(25, 23)
        Me.btnContaGerencial.TabIndex = 126
        Me.btnContaGerencial.TabStop = False
        Me.btnContaGerencial.Tag = "tag_ContaGerencial"
        Me.btnContaGerencial.Text = "..."
        Me.btnContaGerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaGerencial.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(22, 7)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(83, 13)
        Me.Label44.TabIndex = 128
        Me.Label44.Tag = "tag_ContaGerencial"
        Me.Label44.Text = "Conta Gerencial"
        '
        'txtContaGerencial
        '
        Me.txtContaGerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaGerencial.Location = New System.Drawing.Point(124, 2)
        Me.txtContaGerencial.Name = "txtContaGerencial"
        Me.txtContaGerencial.Size = New System.Drawing.Size(60, 21)
        Me.txtContaGerencial.TabIndex = 125
        Me.txtContaGerencial.Tag = "tag_ContaGerencial"
        Me.txtContaGerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lab_DtInicial)
        Me.GroupBox1.Controls.Add(Me.lab_DtFinal)
        Me.GroupBox1.Controls.Add(Me.txt_dataInicialZen)
        Me.GroupBox1.Controls.Add(Me.txt_dataFinalZen)
        Me.GroupBox1.Controls.Add(Me.LblTimerZen)
        Me.GroupBox1.Controls.Add(Me.btnConsultaNfeZen)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 235)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(766, 78)
        Me.GroupBox1.TabIndex = 295
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Importação ZEN"
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(61, 23)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(90, 13)
        Me.lab_DtInicial.TabIndex = 303
        Me.lab_DtInicial.Text = "Data de Consulta"
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(264, 23)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(13, 13)
        Me.lab_DtFinal.TabIndex = 304
        Me.lab_DtFinal.Text = "à"
        '
        'txt_dataInicialZen
        '
        Me.txt_dataInicialZen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dataInicialZen.Location = New System.Drawing.Point(170, 19)
        Me.txt_dataInicialZen.MaxLength = 10
        Me.txt_dataInicialZen.Name = "txt_dataInicialZen"
        Me.txt_dataInicialZen.Size = New System.Drawing.Size(86, 21)
        Me.txt_dataInicialZen.TabIndex = 301
        Me.txt_dataInicialZen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_dataFinalZen
        '
        Me.txt_dataFinalZen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dataFinalZen.Location = New System.Drawing.Point(283, 19)
        Me.txt_dataFinalZen.MaxLength = 10
        Me.txt_dataFinalZen.Name = "txt_dataFinalZen"
        Me.txt_dataFinalZen.Size = New System.Drawing.Size(86, 21)
        Me.txt_dataFinalZen.TabIndex = 302
        Me.txt_dataFinalZen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LblTimerZen
        '
        Me.LblTimerZen.AutoSize = True
        Me.LblTimerZen.ForeColor = System.Drawing.Color.Green
        Me.LblTimerZen.Location = New System.Drawing.Point(297, 47)
        Me.LblTimerZen.Name = "LblTimerZen"
        Me.LblTimerZen.Size = New System.Drawing.Size(51, 13)
        Me.LblTimerZen.TabIndex = 300
        Me.LblTimerZen.Text = "Liberado!"
        '
        'btnConsultaNfeZen
        '
        Me.btnConsultaNfeZen.Location = New System.Drawing.Point(169, 42)
        Me.btnConsultaNfeZen.Name = "btnConsultaNfeZen"
        Me.btnConsultaNfeZen.Size = New System.Drawing.Size(122, 23)
        Me.btnConsultaNfeZen.TabIndex = 299
        Me.btnConsultaNfeZen.Text = "Pesquisar NFS-e Zen"
        Me.btnConsultaNfeZen.UseVisualStyleBackColor = True
        '
        'pnlLayout
        '
        Me.pnlLayout.Controls.Add(Me.cmbLayout)
        Me.pnlLayout.Controls.Add(Me.Label1)
        Me.pnlLayout.Location = New System.Drawing.Point(472, 6)
        Me.pnlLayout.Name = "pnlLayout"
        Me.pnlLayout.Size = New System.Drawing.Size(135, 28)
        Me.pnlLayout.TabIndex = 294
        '
        'cmbLayout
        '
        Me.cmbLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLayout.FormattingEnabled = True
        Me.cmbLayout.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbLayout.Items.AddRange(New Object() {"V. 001", "V. 002", "V. 003", "V. 004"})
        Me.cmbLayout.Location = New System.Drawing.Point(49, 6)
        Me.cmbLayout.Name = "cmbLayout"
        Me.cmbLayout.Size = New System.Drawing.Size(77, 21)
        Me.cmbLayout.TabIndex = 285
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 290
        Me.Label1.Text = "Layout"
        '
        'gb_Importar_Produtos
        '
        Me.gb_Importar_Produtos.Controls.Add(Me.LabelTipoServico)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_TipoServico)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_TipoServico)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_TipoServico)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Importar_Produtos)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label6)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_Unidade)
        Me.gb_Importar_Produtos.Controls.Add(Me.LabelUnidade)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Unidade)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_Unidade)
        Me.gb_Importar_Produtos.Enabled = False
        Me.gb_Importar_Produtos.Location = New System.Drawing.Point(778, 74)
        Me.gb_Importar_Produtos.Name = "gb_Importar_Produtos"
        Me.gb_Importar_Produtos.Size = New System.Drawing.Size(805, 155)
        Me.gb_Importar_Produtos.TabIndex = 293
        Me.gb_Importar_Produtos.TabStop = False
        Me.gb_Importar_Produtos.Text = " Dados Importar Serviço"
        '
        'LabelTipoServico
        '
        Me.LabelTipoServico.AutoSize = True
        Me.LabelTipoServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTipoServico.Location = New System.Drawing.Point(43, 75)
        Me.LabelTipoServico.Name = "LabelTipoServico"
        Me.LabelTipoServico.Size = New System.Drawing.Size(76, 13)
        Me.LabelTipoServico.TabIndex = 309
        Me.LabelTipoServico.Tag = "tag_TipoServico"
        Me.LabelTipoServico.Text = "Tipo Serviço"
        '
        'btn_TipoServico
        '
        Me.btn_TipoServico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoServico.Location = New System.Drawing.Point(187, 70)
        Me.btn_TipoServico.Name = "btn_TipoServico"
        Me.btn_TipoServico.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoServico.TabIndex = 5
        Me.btn_TipoServico.Tag = "tag_TipoServico"
        Me.btn_TipoServico.Text = "..."
        Me.btn_TipoServico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoServico.UseVisualStyleBackColor = True
        '
        'txt_TipoServico
        '
        Me.txt_TipoServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoServico.Location = New System.Drawing.Point(127, 71)
        Me.txt_TipoServico.MaxLength = 9
        Me.txt_TipoServico.Name = "txt_TipoServico"
        Me.txt_TipoServico.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoServico.TabIndex = 4
        Me.txt_TipoServico.Tag = "tag_cme_fuf"
        Me.txt_TipoServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_TipoServico
        '
        Me.lbl_TipoServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoServico.Location = New System.Drawing.Point(214, 75)
        Me.lbl_TipoServico.Name = "lbl_TipoServico"
        Me.lbl_TipoServico.Size = New System.Drawing.Size(250, 13)
        Me.lbl_TipoServico.TabIndex = 312
        Me.lbl_TipoServico.Text = "TIPO SERVIÇO"
        '
        'btn_Importar_Produtos
        '
        Me.btn_Importar_Produtos.Location = New System.Drawing.Point(46, 102)
        Me.btn_Importar_Produtos.Name = "btn_Importar_Produtos"
        Me.btn_Importar_Produtos.Size = New System.Drawing.Size(195, 23)
        Me.btn_Importar_Produtos.TabIndex = 10
        Me.btn_Importar_Produtos.Text = "Cadastrar Serviços"
        Me.btn_Importar_Produtos.UseVisualStyleBackColor = True
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(127, 23)
        Me.txt_SubGrupo.MaxLength = 9
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 0
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(46, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "SubGrupo"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(187, 22)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 1
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(214, 27)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(250, 13)
        Me.lbl_SubGrupo.TabIndex = 72
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'txt_Unidade
        '
        Me.txt_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Unidade.Location = New System.Drawing.Point(127, 47)
        Me.txt_Unidade.MaxLength = 9
        Me.txt_Unidade.Name = "txt_Unidade"
        Me.txt_Unidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Unidade.TabIndex = 2
        Me.txt_Unidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelUnidade
        '
        Me.LabelUnidade.AutoSize = True
        Me.LabelUnidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUnidade.Location = New System.Drawing.Point(55, 51)
        Me.LabelUnidade.Name = "LabelUnidade"
        Me.LabelUnidade.Size = New System.Drawing.Size(53, 13)
        Me.LabelUnidade.TabIndex = 73
        Me.LabelUnidade.Text = "Unidade"
        '
        'btn_Unidade
        '
        Me.btn_Unidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Unidade.Location = New System.Drawing.Point(187, 46)
        Me.btn_Unidade.Name = "btn_Unidade"
        Me.btn_Unidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Unidade.TabIndex = 3
        Me.btn_Unidade.Text = "..."
        Me.btn_Unidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Unidade.UseVisualStyleBackColor = True
        '
        'lbl_Unidade
        '
        Me.lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade.Location = New System.Drawing.Point(214, 51)
        Me.lbl_Unidade.Name = "lbl_Unidade"
        Me.lbl_Unidade.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Unidade.TabIndex = 74
        Me.lbl_Unidade.Text = "UNIDADE"
        '
        'btnDiretorio
        '
        Me.btnDiretorio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDiretorio.Location = New System.Drawing.Point(747, 35)
        Me.btnDiretorio.Name = "btnDiretorio"
        Me.btnDiretorio.Size = New System.Drawing.Size(25, 23)
        Me.btnDiretorio.TabIndex = 4
        Me.btnDiretorio.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btnDiretorio, "Importar Arquivos Múltiplos")
        Me.btnDiretorio.UseVisualStyleBackColor = True
        '
        'btnArquivo
        '
        Me.btnArquivo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArquivo.Location = New System.Drawing.Point(723, 35)
        Me.btnArquivo.Name = "btnArquivo"
        Me.btnArquivo.Size = New System.Drawing.Size(25, 23)
        Me.btnArquivo.TabIndex = 3
        Me.btnArquivo.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btnArquivo, "Importar Arquivo Único")
        Me.btnArquivo.UseVisualStyleBackColor = True
        '
        'txtCaminhoArquivoDiretorio
        '
        Me.txtCaminhoArquivoDiretorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCaminhoArquivoDiretorio.Location = New System.Drawing.Point(176, 36)
        Me.txtCaminhoArquivoDiretorio.Name = "txtCaminhoArquivoDiretorio"
        Me.txtCaminhoArquivoDiretorio.Size = New System.Drawing.Size(547, 21)
        Me.txtCaminhoArquivoDiretorio.TabIndex = 2
        '
        'labelCaminhoArquivoDiretorio
        '
        Me.labelCaminhoArquivoDiretorio.AutoSize = True
        Me.labelCaminhoArquivoDiretorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCaminhoArquivoDiretorio.Location = New System.Drawing.Point(36, 40)
        Me.labelCaminhoArquivoDiretorio.Name = "labelCaminhoArquivoDiretorio"
        Me.labelCaminhoArquivoDiretorio.Size = New System.Drawing.Size(121, 13)
        Me.labelCaminhoArquivoDiretorio.TabIndex = 292
        Me.labelCaminhoArquivoDiretorio.Text = "Arquivo NFS-e/Diretório"
        '
        'txtCidade
        '
        Me.txtCidade.Enabled = False
        Me.txtCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCidade.Location = New System.Drawing.Point(176, 12)
        Me.txtCidade.Name = "txtCidade"
        Me.txtCidade.ReadOnly = True
        Me.txtCidade.Size = New System.Drawing.Size(60, 21)
        Me.txtCidade.TabIndex = 0
        Me.txtCidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCidade
        '
        Me.lblCidade.AutoSize = True
        Me.lblCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCidade.Location = New System.Drawing.Point(270, 16)
        Me.lblCidade.Name = "lblCidade"
        Me.lblCidade.Size = New System.Drawing.Size(49, 13)
        Me.lblCidade.TabIndex = 291
        Me.lblCidade.Text = "CIDADE"
        '
        'btnCidade
        '
        Me.btnCidade.Enabled = False
        Me.btnCidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCidade.Location = New System.Drawing.Point(236, 11)
        Me.btnCidade.Name = "btnCidade"
        Me.btnCidade.Size = New System.Drawing.Size(25, 23)
        Me.btnCidade.TabIndex = 1
        Me.btnCidade.TabStop = False
        Me.btnCidade.Text = "..."
        Me.btnCidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCidade.UseVisualStyleBackColor = True
        '
        'labelCidade
        '
        Me.labelCidade.AutoSize = True
        Me.labelCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCidade.Location = New System.Drawing.Point(117, 16)
        Me.labelCidade.Name = "labelCidade"
        Me.labelCidade.Size = New System.Drawing.Size(40, 13)
        Me.labelCidade.TabIndex = 290
        Me.labelCidade.Text = "Cidade"
        '
        'grbDadosImportacaoNfse
        '
        Me.grbDadosImportacaoNfse.Controls.Add(Me.Label7)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.cmb_ImportarServicos)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.txtNaturezaEstoque)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.labelNaturezaEstoque)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.btnNaturezaEstoque)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.lblNaturezaEstoque)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.lblServico)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.btnServico)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.txtServico)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.labelServico)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.txtFormaPagamento)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.txtCarteira)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.labelCarteira)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.labelFormaPagamento)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.btnCarteira)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.lblCarteira)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.btnFormaPagamento)
        Me.grbDadosImportacaoNfse.Controls.Add(Me.lblFormaPagamento)
        Me.grbDadosImportacaoNfse.Location = New System.Drawing.Point(6, 74)
        Me.grbDadosImportacaoNfse.Name = "grbDadosImportacaoNfse"
        Me.grbDadosImportacaoNfse.Size = New System.Drawing.Size(766, 155)
        Me.grbDadosImportacaoNfse.TabIndex = 5
        Me.grbDadosImportacaoNfse.TabStop = False
        Me.grbDadosImportacaoNfse.Text = "Dados Importar NFS-e"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(45, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(108, 13)
        Me.Label7.TabIndex = 286
        Me.Label7.Text = "Cadastrar Serviço"
        '
        'cmb_ImportarServicos
        '
        Me.cmb_ImportarServicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ImportarServicos.FormattingEnabled = True
        Me.cmb_ImportarServicos.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmb_ImportarServicos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ImportarServicos.Location = New System.Drawing.Point(170, 17)
        Me.cmb_ImportarServicos.Name = "cmb_ImportarServicos"
        Me.cmb_ImportarServicos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ImportarServicos.TabIndex = 285
        '
        'txtNaturezaEstoque
        '
        Me.txtNaturezaEstoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNaturezaEstoque.Location = New System.Drawing.Point(170, 115)
        Me.txtNaturezaEstoque.Name = "txtNaturezaEstoque"
        Me.txtNaturezaEstoque.Size = New System.Drawing.Size(60, 21)
        Me.txtNaturezaEstoque.TabIndex = 6
        Me.txtNaturezaEstoque.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelNaturezaEstoque
        '
        Me.labelNaturezaEstoque.AutoSize = True
        Me.labelNaturezaEstoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelNaturezaEstoque.Location = New System.Drawing.Point(93, 119)
        Me.labelNaturezaEstoque.Name = "labelNaturezaEstoque"
        Me.labelNaturezaEstoque.Size = New System.Drawing.Size(58, 13)
        Me.labelNaturezaEstoque.TabIndex = 109
        Me.labelNaturezaEstoque.Text = "Natureza"
        '
        'btnNaturezaEstoque
        '
        Me.btnNaturezaEstoque.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNaturezaEstoque.Location = New System.Drawing.Point(230, 114)
        Me.btnNaturezaEstoque.Name = "btnNaturezaEstoque"
        Me.btnNaturezaEstoque.Size = New System.Drawing.Size(25, 23)
        Me.btnNaturezaEstoque.TabIndex = 7
        Me.btnNaturezaEstoque.Text = "..."
        Me.btnNaturezaEstoque.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNaturezaEstoque.UseVisualStyleBackColor = True
        '
        'lblNaturezaEstoque
        '
        Me.lblNaturezaEstoque.AutoSize = True
        Me.lblNaturezaEstoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNaturezaEstoque.Location = New System.Drawing.Point(257, 119)
        Me.lblNaturezaEstoque.Name = "lblNaturezaEstoque"
        Me.lblNaturezaEstoque.Size = New System.Drawing.Size(119, 13)
        Me.lblNaturezaEstoque.TabIndex = 110
        Me.lblNaturezaEstoque.Text = "NATUREZA ESTOQUE"
        '
        'lblServico
        '
        Me.lblServico.AutoSize = True
        Me.lblServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServico.Location = New System.Drawing.Point(258, 46)
        Me.lblServico.Name = "lblServico"
        Me.lblServico.Size = New System.Drawing.Size(55, 13)
        Me.lblServico.TabIndex = 118
        Me.lblServico.Text = "SERVIÇO"
        '
        'btnServico
        '
        Me.btnServico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnServico.Location = New System.Drawing.Point(230, 41)
        Me.btnServico.Name = "btnServico"
        Me.btnServico.Size = New System.Drawing.Size(25, 23)
        Me.btnServico.TabIndex = 1
        Me.btnServico.TabStop = False
        Me.btnServico.Text = "..."
        Me.btnServico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnServico.UseVisualStyleBackColor = True
        '
        'txtServico
        '
        Me.txtServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(170, 42)
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(60, 21)
        Me.txtServico.TabIndex = 0
        Me.txtServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelServico
        '
        Me.labelServico.AutoSize = True
        Me.labelServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelServico.Location = New System.Drawing.Point(102, 46)
        Me.labelServico.Name = "labelServico"
        Me.labelServico.Size = New System.Drawing.Size(49, 13)
        Me.labelServico.TabIndex = 117
        Me.labelServico.Text = "Serviço"
        '
        'txtFormaPagamento
        '
        Me.txtFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamento.Location = New System.Drawing.Point(170, 91)
        Me.txtFormaPagamento.Name = "txtFormaPagamento"
        Me.txtFormaPagamento.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamento.TabIndex = 4
        Me.txtFormaPagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCarteira
        '
        Me.txtCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteira.Location = New System.Drawing.Point(170, 67)
        Me.txtCarteira.Name = "txtCarteira"
        Me.txtCarteira.Size = New System.Drawing.Size(60, 21)
        Me.txtCarteira.TabIndex = 2
        Me.txtCarteira.Tag = ""
        Me.txtCarteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelCarteira
        '
        Me.labelCarteira.AutoSize = True
        Me.labelCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCarteira.Location = New System.Drawing.Point(98, 71)
        Me.labelCarteira.Name = "labelCarteira"
        Me.labelCarteira.Size = New System.Drawing.Size(53, 13)
        Me.labelCarteira.TabIndex = 201
        Me.labelCarteira.Tag = ""
        Me.labelCarteira.Text = "Carteira"
        '
        'labelFormaPagamento
        '
        Me.labelFormaPagamento.AutoSize = True
        Me.labelFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelFormaPagamento.Location = New System.Drawing.Point(40, 95)
        Me.labelFormaPagamento.Name = "labelFormaPagamento"
        Me.labelFormaPagamento.Size = New System.Drawing.Size(111, 13)
        Me.labelFormaPagamento.TabIndex = 239
        Me.labelFormaPagamento.Text = "Forma Pagamento"
        '
        'btnCarteira
        '
        Me.btnCarteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteira.Location = New System.Drawing.Point(230, 66)
        Me.btnCarteira.Name = "btnCarteira"
        Me.btnCarteira.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteira.TabIndex = 3
        Me.btnCarteira.Tag = ""
        Me.btnCarteira.Text = "..."
        Me.btnCarteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteira.UseVisualStyleBackColor = True
        '
        'lblCarteira
        '
        Me.lblCarteira.AutoSize = True
        Me.lblCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarteira.Location = New System.Drawing.Point(256, 71)
        Me.lblCarteira.Name = "lblCarteira"
        Me.lblCarteira.Size = New System.Drawing.Size(64, 13)
        Me.lblCarteira.TabIndex = 202
        Me.lblCarteira.Text = "CARTEIRA"
        '
        'btnFormaPagamento
        '
        Me.btnFormaPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamento.Location = New System.Drawing.Point(230, 90)
        Me.btnFormaPagamento.Name = "btnFormaPagamento"
        Me.btnFormaPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamento.TabIndex = 5
        Me.btnFormaPagamento.TabStop = False
        Me.btnFormaPagamento.Text = "..."
        Me.btnFormaPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamento.UseVisualStyleBackColor = True
        '
        'lblFormaPagamento
        '
        Me.lblFormaPagamento.AutoSize = True
        Me.lblFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamento.Location = New System.Drawing.Point(257, 95)
        Me.lblFormaPagamento.Name = "lblFormaPagamento"
        Me.lblFormaPagamento.Size = New System.Drawing.Size(119, 13)
        Me.lblFormaPagamento.TabIndex = 240
        Me.lblFormaPagamento.Text = "FORMA PAGAMENTO"
        '
        'timerPesquisaZen
        '
        Me.timerPesquisaZen.Interval = 1
        '
        'toolTipAvisoZen
        '
        Me.toolTipAvisoZen.AutomaticDelay = 2000
        Me.toolTipAvisoZen.AutoPopDelay = 20000
        Me.toolTipAvisoZen.InitialDelay = 0
        Me.toolTipAvisoZen.ReshowDelay = 0
        Me.toolTipAvisoZen.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Warning
        Me.toolTipAvisoZen.ToolTipTitle = "Aviso"
        '
        'Id
        '
        Me.Id.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Id.DataPropertyName = "Id"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Id.DefaultCellStyle = DataGridViewCellStyle4
        Me.Id.HeaderText = "Id"
        Me.Id.Name = "Id"
        Me.Id.ReadOnly = True
        Me.Id.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Id.Visible = False
        '
        'NotaDuplicada
        '
        Me.NotaDuplicada.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NotaDuplicada.DataPropertyName = "NotaDuplicada"
        Me.NotaDuplicada.HeaderText = "Nota Duplicada"
        Me.NotaDuplicada.Name = "NotaDuplicada"
        Me.NotaDuplicada.ReadOnly = True
        Me.NotaDuplicada.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NotaDuplicada.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.NotaDuplicada.Visible = False
        '
        'Documento
        '
        Me.Documento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Documento.DataPropertyName = "Documento"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Documento.DefaultCellStyle = DataGridViewCellStyle5
        Me.Documento.FillWeight = 274.1117!
        Me.Documento.HeaderText = "Documento"
        Me.Documento.Name = "Documento"
        Me.Documento.ReadOnly = True
        Me.Documento.Width = 70
        '
        'Serie
        '
        Me.Serie.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Serie.DataPropertyName = "Serie"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Serie.DefaultCellStyle = DataGridViewCellStyle6
        Me.Serie.FillWeight = 65.17767!
        Me.Serie.HeaderText = "Série"
        Me.Serie.MaxInputLength = 5
        Me.Serie.Name = "Serie"
        Me.Serie.ReadOnly = True
        Me.Serie.Width = 50
        '
        'DataEmissao
        '
        Me.DataEmissao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataEmissao.DataPropertyName = "DataEmissao"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Format = "d"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.DataEmissao.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataEmissao.FillWeight = 65.17767!
        Me.DataEmissao.HeaderText = "Emissão"
        Me.DataEmissao.Name = "DataEmissao"
        Me.DataEmissao.ReadOnly = True
        Me.DataEmissao.Width = 70
        '
        'CodigoCliente
        '
        Me.CodigoCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoCliente.DataPropertyName = "CodigoCliente"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CodigoCliente.DefaultCellStyle = DataGridViewCellStyle8
        Me.CodigoCliente.HeaderText = "Cód. Cliente"
        Me.CodigoCliente.Name = "CodigoCliente"
        Me.CodigoCliente.ReadOnly = True
        Me.CodigoCliente.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CodigoCliente.Visible = False
        '
        'NomeCliente
        '
        Me.NomeCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NomeCliente.DataPropertyName = "NomeCliente"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.NomeCliente.DefaultCellStyle = DataGridViewCellStyle9
        Me.NomeCliente.FillWeight = 65.17767!
        Me.NomeCliente.HeaderText = "Cliente"
        Me.NomeCliente.MinimumWidth = 200
        Me.NomeCliente.Name = "NomeCliente"
        Me.NomeCliente.ReadOnly = True
        '
        'ValorTotal
        '
        Me.ValorTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ValorTotal.DataPropertyName = "ValorTotal"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        Me.ValorTotal.DefaultCellStyle = DataGridViewCellStyle10
        Me.ValorTotal.FillWeight = 65.17767!
        Me.ValorTotal.HeaderText = "Valor Total"
        Me.ValorTotal.Name = "ValorTotal"
        Me.ValorTotal.ReadOnly = True
        Me.ValorTotal.Width = 120
        '
        'CpfCnpjCliente
        '
        Me.CpfCnpjCliente.DataPropertyName = "CpfCnpjCliente"
        Me.CpfCnpjCliente.HeaderText = "CpfCnpjFornecedor"
        Me.CpfCnpjCliente.Name = "CpfCnpjCliente"
        Me.CpfCnpjCliente.Visible = False
        '
        'ChaveNfse
        '
        Me.ChaveNfse.DataPropertyName = "ChaveNfse"
        Me.ChaveNfse.HeaderText = "ChaveNfse"
        Me.ChaveNfse.Name = "ChaveNfse"
        Me.ChaveNfse.Visible = False
        '
        'frm_Importar_NFSe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1444, 799)
        Me.Controls.Add(Me.dgvNfseItens)
        Me.Controls.Add(Me.dgvNfse)
        Me.Controls.Add(Me.pnlDadosImportacao)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frm_Importar_NFSe"
        Me.Text = "Importar Dados NFS-e [Notas de Venda]"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        CType(Me.dgvNfse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvNfseItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu_Similares.ResumeLayout(False)
        Me.pnlDadosImportacao.ResumeLayout(False)
        Me.pnlDadosImportacao.PerformLayout()
        Me.pnlObra.ResumeLayout(False)
        Me.pnlObra.PerformLayout()
        Me.pnlCentrodeCusto.ResumeLayout(False)
        Me.pnlCentrodeCusto.PerformLayout()
        Me.pnlContaGerencial.ResumeLayout(False)
        Me.pnlContaGerencial.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlLayout.ResumeLayout(False)
        Me.pnlLayout.PerformLayout()
        Me.gb_Importar_Produtos.ResumeLayout(False)
        Me.gb_Importar_Produtos.PerformLayout()
        Me.grbDadosImportacaoNfse.ResumeLayout(False)
        Me.grbDadosImportacaoNfse.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
