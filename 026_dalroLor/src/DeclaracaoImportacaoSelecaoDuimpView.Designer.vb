<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeclaracaoImportacaoSelecaoDuimpView
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeclaracaoImportacaoSelecaoDuimpView))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.barMenuSimilares = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnVincularProdutosSemelhantes = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgvPesquisa = New System.Windows.Forms.DataGridView()
        Me.bar_Menu_NFe = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Destino_Compras = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Destino_Outras = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Destino_Faturamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoConsulta = New System.Windows.Forms.GroupBox()
        Me.pnlCpfCnpj = New System.Windows.Forms.Panel()
        Me.lblInscricaoImportador = New System.Windows.Forms.Label()
        Me.txtCpfCnpj = New System.Windows.Forms.TextBox()
        Me.pnlNumeroDuimp = New System.Windows.Forms.Panel()
        Me.txtNumeroDuimp = New System.Windows.Forms.TextBox()
        Me.lblNumeroDuimp = New System.Windows.Forms.Label()
        Me.pnlVencimento = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDataInicial = New System.Windows.Forms.TextBox()
        Me.txtDataFinal = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnlSelecaoTipoBusca = New System.Windows.Forms.Panel()
        Me.radioBtnConsultaUnica = New System.Windows.Forms.RadioButton()
        Me.radioBtnConsultaLote = New System.Windows.Forms.RadioButton()
        Me.btnNenhum = New System.Windows.Forms.ToolStripButton()
        Me.btnTodos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSair = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.barMenu = New System.Windows.Forms.ToolStrip()
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btnImportar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnGeraLotes = New System.Windows.Forms.ToolStripButton()
        Me.pnlGrid = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.IsImportar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.numeroDI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dataRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.totalAdicoes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fornecedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportadorNome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportadorEnderecoUf = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.localDescargaTotalReais = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Importada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataDesembaraco = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.barMenuSimilares.SuspendLayout()
        CType(Me.dgvPesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu_NFe.SuspendLayout()
        Me.TipoConsulta.SuspendLayout()
        Me.pnlCpfCnpj.SuspendLayout()
        Me.pnlNumeroDuimp.SuspendLayout()
        Me.pnlVencimento.SuspendLayout()
        Me.pnlSelecaoTipoBusca.SuspendLayout()
        Me.barMenu.SuspendLayout()
        Me.pnlGrid.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'barMenuSimilares
        '
        Me.barMenuSimilares.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnVincularProdutosSemelhantes})
        Me.barMenuSimilares.Name = "bar_Menu_Similares"
        Me.barMenuSimilares.Size = New System.Drawing.Size(299, 26)
        '
        'btnVincularProdutosSemelhantes
        '
        Me.btnVincularProdutosSemelhantes.Name = "btnVincularProdutosSemelhantes"
        Me.btnVincularProdutosSemelhantes.Size = New System.Drawing.Size(298, 22)
        Me.btnVincularProdutosSemelhantes.Text = "Vincular - Produtos Semelhantes/Similares"
        '
        'dgvPesquisa
        '
        Me.dgvPesquisa.AllowUserToAddRows = False
        Me.dgvPesquisa.AllowUserToDeleteRows = False
        Me.dgvPesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvPesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgvPesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IsImportar, Me.numeroDI, Me.dataRegistro, Me.totalAdicoes, Me.Fornecedor, Me.ImportadorNome, Me.ImportadorEnderecoUf, Me.localDescargaTotalReais, Me.Importada, Me.DataDesembaraco})
        Me.dgvPesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPesquisa.Location = New System.Drawing.Point(0, 0)
        Me.dgvPesquisa.Name = "dgvPesquisa"
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvPesquisa.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvPesquisa.RowTemplate.Height = 20
        Me.dgvPesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPesquisa.Size = New System.Drawing.Size(1032, 296)
        Me.dgvPesquisa.TabIndex = 6
        '
        'bar_Menu_NFe
        '
        Me.bar_Menu_NFe.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Destino_Compras, Me.mnu_Destino_Outras, Me.mnu_Destino_Faturamento})
        Me.bar_Menu_NFe.Name = "bar_Menu_Similares"
        Me.bar_Menu_NFe.Size = New System.Drawing.Size(194, 70)
        '
        'mnu_Destino_Compras
        '
        Me.mnu_Destino_Compras.Name = "mnu_Destino_Compras"
        Me.mnu_Destino_Compras.Size = New System.Drawing.Size(193, 22)
        Me.mnu_Destino_Compras.Text = "Destino - Compras"
        '
        'mnu_Destino_Outras
        '
        Me.mnu_Destino_Outras.Name = "mnu_Destino_Outras"
        Me.mnu_Destino_Outras.Size = New System.Drawing.Size(193, 22)
        Me.mnu_Destino_Outras.Text = "Destino - Outras NF"
        '
        'mnu_Destino_Faturamento
        '
        Me.mnu_Destino_Faturamento.Name = "mnu_Destino_Faturamento"
        Me.mnu_Destino_Faturamento.Size = New System.Drawing.Size(193, 22)
        Me.mnu_Destino_Faturamento.Text = "Destino - Faturamento"
        '
        'TipoConsulta
        '
        Me.TipoConsulta.AutoSize = True
        Me.TipoConsulta.Controls.Add(Me.pnlCpfCnpj)
        Me.TipoConsulta.Controls.Add(Me.pnlNumeroDuimp)
        Me.TipoConsulta.Controls.Add(Me.pnlVencimento)
        Me.TipoConsulta.Controls.Add(Me.pnlSelecaoTipoBusca)
        Me.TipoConsulta.Dock = System.Windows.Forms.DockStyle.Top
        Me.TipoConsulta.Location = New System.Drawing.Point(0, 0)
        Me.TipoConsulta.Name = "TipoConsulta"
        Me.TipoConsulta.Size = New System.Drawing.Size(1032, 156)
        Me.TipoConsulta.TabIndex = 12
        Me.TipoConsulta.TabStop = False
        Me.TipoConsulta.Text = "Tipo da Consulta"
        '
        'pnlCpfCnpj
        '
        Me.pnlCpfCnpj.BackColor = System.Drawing.Color.Transparent
        Me.pnlCpfCnpj.Controls.Add(Me.lblInscricaoImportador)
        Me.pnlCpfCnpj.Controls.Add(Me.txtCpfCnpj)
        Me.pnlCpfCnpj.Location = New System.Drawing.Point(0, 112)
        Me.pnlCpfCnpj.Name = "pnlCpfCnpj"
        Me.pnlCpfCnpj.Size = New System.Drawing.Size(411, 25)
        Me.pnlCpfCnpj.TabIndex = 311
        Me.pnlCpfCnpj.Tag = ""
        '
        'lblInscricaoImportador
        '
        Me.lblInscricaoImportador.AutoSize = True
        Me.lblInscricaoImportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInscricaoImportador.Location = New System.Drawing.Point(10, 6)
        Me.lblInscricaoImportador.Name = "lblInscricaoImportador"
        Me.lblInscricaoImportador.Size = New System.Drawing.Size(107, 13)
        Me.lblInscricaoImportador.TabIndex = 53
        Me.lblInscricaoImportador.Tag = ""
        Me.lblInscricaoImportador.Text = "Cpf/Cnpj Importador"
        '
        'txtCpfCnpj
        '
        Me.txtCpfCnpj.AccessibleDescription = "isFiltro"
        Me.txtCpfCnpj.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCpfCnpj.Location = New System.Drawing.Point(132, 2)
        Me.txtCpfCnpj.Name = "txtCpfCnpj"
        Me.txtCpfCnpj.Size = New System.Drawing.Size(195, 21)
        Me.txtCpfCnpj.TabIndex = 2
        Me.txtCpfCnpj.Tag = ""
        Me.txtCpfCnpj.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlNumeroDuimp
        '
        Me.pnlNumeroDuimp.Controls.Add(Me.txtNumeroDuimp)
        Me.pnlNumeroDuimp.Controls.Add(Me.lblNumeroDuimp)
        Me.pnlNumeroDuimp.Location = New System.Drawing.Point(0, 53)
        Me.pnlNumeroDuimp.Name = "pnlNumeroDuimp"
        Me.pnlNumeroDuimp.Size = New System.Drawing.Size(411, 26)
        Me.pnlNumeroDuimp.TabIndex = 11
        '
        'txtNumeroDuimp
        '
        Me.txtNumeroDuimp.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtNumeroDuimp.Location = New System.Drawing.Point(132, 3)
        Me.txtNumeroDuimp.MaxLength = 15
        Me.txtNumeroDuimp.Name = "txtNumeroDuimp"
        Me.txtNumeroDuimp.Size = New System.Drawing.Size(195, 21)
        Me.txtNumeroDuimp.TabIndex = 1
        '
        'lblNumeroDuimp
        '
        Me.lblNumeroDuimp.AutoSize = True
        Me.lblNumeroDuimp.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblNumeroDuimp.Location = New System.Drawing.Point(38, 6)
        Me.lblNumeroDuimp.Name = "lblNumeroDuimp"
        Me.lblNumeroDuimp.Size = New System.Drawing.Size(79, 13)
        Me.lblNumeroDuimp.TabIndex = 0
        Me.lblNumeroDuimp.Text = "Número DUIMP"
        '
        'pnlVencimento
        '
        Me.pnlVencimento.BackColor = System.Drawing.Color.Transparent
        Me.pnlVencimento.Controls.Add(Me.Label14)
        Me.pnlVencimento.Controls.Add(Me.txtDataInicial)
        Me.pnlVencimento.Controls.Add(Me.txtDataFinal)
        Me.pnlVencimento.Controls.Add(Me.Label15)
        Me.pnlVencimento.Location = New System.Drawing.Point(0, 83)
        Me.pnlVencimento.Name = "pnlVencimento"
        Me.pnlVencimento.Size = New System.Drawing.Size(411, 25)
        Me.pnlVencimento.TabIndex = 310
        Me.pnlVencimento.Tag = ""
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(59, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 13)
        Me.Label14.TabIndex = 53
        Me.Label14.Tag = ""
        Me.Label14.Text = "Período de"
        '
        'txtDataInicial
        '
        Me.txtDataInicial.AccessibleDescription = "isFiltro"
        Me.txtDataInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicial.Location = New System.Drawing.Point(132, 2)
        Me.txtDataInicial.Name = "txtDataInicial"
        Me.txtDataInicial.Size = New System.Drawing.Size(86, 21)
        Me.txtDataInicial.TabIndex = 2
        Me.txtDataInicial.Tag = ""
        Me.txtDataInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDataFinal
        '
        Me.txtDataFinal.AccessibleDescription = "isFiltro"
        Me.txtDataFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFinal.Location = New System.Drawing.Point(241, 2)
        Me.txtDataFinal.Name = "txtDataFinal"
        Me.txtDataFinal.Size = New System.Drawing.Size(86, 21)
        Me.txtDataFinal.TabIndex = 3
        Me.txtDataFinal.Tag = ""
        Me.txtDataFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(223, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 54
        Me.Label15.Tag = ""
        Me.Label15.Text = "à"
        '
        'pnlSelecaoTipoBusca
        '
        Me.pnlSelecaoTipoBusca.Controls.Add(Me.radioBtnConsultaUnica)
        Me.pnlSelecaoTipoBusca.Controls.Add(Me.radioBtnConsultaLote)
        Me.pnlSelecaoTipoBusca.Location = New System.Drawing.Point(-3, 19)
        Me.pnlSelecaoTipoBusca.Name = "pnlSelecaoTipoBusca"
        Me.pnlSelecaoTipoBusca.Size = New System.Drawing.Size(414, 30)
        Me.pnlSelecaoTipoBusca.TabIndex = 10
        '
        'radioBtnConsultaUnica
        '
        Me.radioBtnConsultaUnica.AutoSize = True
        Me.radioBtnConsultaUnica.Checked = True
        Me.radioBtnConsultaUnica.Location = New System.Drawing.Point(26, 6)
        Me.radioBtnConsultaUnica.Name = "radioBtnConsultaUnica"
        Me.radioBtnConsultaUnica.Size = New System.Drawing.Size(97, 17)
        Me.radioBtnConsultaUnica.TabIndex = 7
        Me.radioBtnConsultaUnica.TabStop = True
        Me.radioBtnConsultaUnica.Text = "Consulta Única"
        Me.radioBtnConsultaUnica.UseVisualStyleBackColor = True
        '
        'radioBtnConsultaLote
        '
        Me.radioBtnConsultaLote.AutoSize = True
        Me.radioBtnConsultaLote.Location = New System.Drawing.Point(145, 6)
        Me.radioBtnConsultaLote.Name = "radioBtnConsultaLote"
        Me.radioBtnConsultaLote.Size = New System.Drawing.Size(108, 17)
        Me.radioBtnConsultaLote.TabIndex = 8
        Me.radioBtnConsultaLote.Text = "Consulta Em Lote"
        Me.radioBtnConsultaLote.UseVisualStyleBackColor = True
        Me.radioBtnConsultaLote.Visible = False
        '
        'btnNenhum
        '
        Me.btnNenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNenhum.Image = CType(resources.GetObject("btnNenhum.Image"), System.Drawing.Image)
        Me.btnNenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNenhum.Name = "btnNenhum"
        Me.btnNenhum.Size = New System.Drawing.Size(23, 22)
        Me.btnNenhum.ToolTipText = "Desmarcar Todos"
        Me.btnNenhum.Visible = False
        '
        'btnTodos
        '
        Me.btnTodos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnTodos.Image = CType(resources.GetObject("btnTodos.Image"), System.Drawing.Image)
        Me.btnTodos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnTodos.Name = "btnTodos"
        Me.btnTodos.Size = New System.Drawing.Size(23, 22)
        Me.btnTodos.ToolTipText = "Selecionar Todos"
        Me.btnTodos.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnSair
        '
        Me.btnSair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
        Me.btnSair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(23, 22)
        Me.btnSair.Tag = "Cd_Sair"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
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
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
        Me.btnAjuda.Tag = "Cd_Ajuda"
        '
        'barMenu
        '
        Me.barMenu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPesquisar, Me.btnImportar, Me.separador2, Me.btnAjuda, Me.btnInformacao, Me.separador4, Me.btnSair, Me.ToolStripSeparator1, Me.btnTodos, Me.btnNenhum, Me.btnGeraLotes})
        Me.barMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.barMenu.Location = New System.Drawing.Point(0, 0)
        Me.barMenu.Name = "barMenu"
        Me.barMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.barMenu.Size = New System.Drawing.Size(1032, 25)
        Me.barMenu.TabIndex = 4
        '
        'btnPesquisar
        '
        Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btnPesquisar.Tag = ""
        Me.btnPesquisar.ToolTipText = "Pesquisar Informações de Duimp"
        '
        'btnImportar
        '
        Me.btnImportar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImportar.Image = CType(resources.GetObject("btnImportar.Image"), System.Drawing.Image)
        Me.btnImportar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(23, 22)
        Me.btnImportar.ToolTipText = "Importar Dados"
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btnGeraLotes
        '
        Me.btnGeraLotes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGeraLotes.Enabled = False
        Me.btnGeraLotes.Image = CType(resources.GetObject("btnGeraLotes.Image"), System.Drawing.Image)
        Me.btnGeraLotes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGeraLotes.Name = "btnGeraLotes"
        Me.btnGeraLotes.Size = New System.Drawing.Size(23, 22)
        Me.btnGeraLotes.Text = "Criar Lote para os Itens Selecionados"
        Me.btnGeraLotes.ToolTipText = "Criar Lote para os Itens Selecionados"
        '
        'pnlGrid
        '
        Me.pnlGrid.AutoSize = True
        Me.pnlGrid.Controls.Add(Me.dgvPesquisa)
        Me.pnlGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGrid.Location = New System.Drawing.Point(0, 156)
        Me.pnlGrid.Name = "pnlGrid"
        Me.pnlGrid.Size = New System.Drawing.Size(1032, 296)
        Me.pnlGrid.TabIndex = 13
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlGrid)
        Me.Panel1.Controls.Add(Me.TipoConsulta)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1032, 452)
        Me.Panel1.TabIndex = 14
        '
        'IsImportar
        '
        Me.IsImportar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.IsImportar.DataPropertyName = "Importar"
        Me.IsImportar.HeaderText = "Importar"
        Me.IsImportar.Name = "IsImportar"
        Me.IsImportar.Width = 55
        '
        'numeroDI
        '
        Me.numeroDI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.numeroDI.DataPropertyName = "NumeroDI"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.numeroDI.DefaultCellStyle = DataGridViewCellStyle6
        Me.numeroDI.HeaderText = "Nr. DI"
        Me.numeroDI.Name = "numeroDI"
        Me.numeroDI.ReadOnly = True
        '
        'dataRegistro
        '
        Me.dataRegistro.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.dataRegistro.DataPropertyName = "DataRegistro"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Format = "d"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.dataRegistro.DefaultCellStyle = DataGridViewCellStyle7
        Me.dataRegistro.HeaderText = "Dt. Registro"
        Me.dataRegistro.Name = "dataRegistro"
        Me.dataRegistro.ReadOnly = True
        Me.dataRegistro.Width = 88
        '
        'totalAdicoes
        '
        Me.totalAdicoes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.totalAdicoes.DataPropertyName = "TotalAdicoes"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.totalAdicoes.DefaultCellStyle = DataGridViewCellStyle8
        Me.totalAdicoes.HeaderText = "Adições"
        Me.totalAdicoes.Name = "totalAdicoes"
        Me.totalAdicoes.ReadOnly = True
        Me.totalAdicoes.Width = 70
        '
        'Fornecedor
        '
        Me.Fornecedor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Fornecedor.DataPropertyName = "FornecedorNome"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Fornecedor.DefaultCellStyle = DataGridViewCellStyle9
        Me.Fornecedor.HeaderText = "Fornecedor"
        Me.Fornecedor.Name = "Fornecedor"
        Me.Fornecedor.ReadOnly = True
        '
        'ImportadorNome
        '
        Me.ImportadorNome.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ImportadorNome.DataPropertyName = "ImportadorNome"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ImportadorNome.DefaultCellStyle = DataGridViewCellStyle10
        Me.ImportadorNome.HeaderText = "Destinatário"
        Me.ImportadorNome.Name = "ImportadorNome"
        Me.ImportadorNome.ReadOnly = True
        '
        'ImportadorEnderecoUf
        '
        Me.ImportadorEnderecoUf.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.ImportadorEnderecoUf.DataPropertyName = "ImportadorEnderecoUf"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ImportadorEnderecoUf.DefaultCellStyle = DataGridViewCellStyle11
        Me.ImportadorEnderecoUf.HeaderText = "UF"
        Me.ImportadorEnderecoUf.Name = "ImportadorEnderecoUf"
        Me.ImportadorEnderecoUf.ReadOnly = True
        Me.ImportadorEnderecoUf.Width = 46
        '
        'localDescargaTotalReais
        '
        Me.localDescargaTotalReais.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.localDescargaTotalReais.DataPropertyName = "LocalDescargaTotalReais"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.localDescargaTotalReais.DefaultCellStyle = DataGridViewCellStyle12
        Me.localDescargaTotalReais.HeaderText = "Vl. Total DI"
        Me.localDescargaTotalReais.Name = "localDescargaTotalReais"
        Me.localDescargaTotalReais.ReadOnly = True
        '
        'Importada
        '
        Me.Importada.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Importada.DataPropertyName = "Importada"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Importada.DefaultCellStyle = DataGridViewCellStyle13
        Me.Importada.HeaderText = "Importada"
        Me.Importada.Name = "Importada"
        Me.Importada.ReadOnly = True
        Me.Importada.Width = 79
        '
        'DataDesembaraco
        '
        Me.DataDesembaraco.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataDesembaraco.DataPropertyName = "DataDesembaraco"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.Format = "yyyy-MM-dd"
        Me.DataDesembaraco.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataDesembaraco.HeaderText = "Data Desembaraco."
        Me.DataDesembaraco.Name = "DataDesembaraco"
        Me.DataDesembaraco.ReadOnly = True
        Me.DataDesembaraco.Visible = False
        Me.DataDesembaraco.Width = 108
        '
        'DeclaracaoImportacaoSelecaoDuimpView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1032, 477)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barMenu)
        Me.Name = "DeclaracaoImportacaoSelecaoDuimpView"
        Me.Text = "Importar dados DUIMP"
        Me.barMenuSimilares.ResumeLayout(False)
        CType(Me.dgvPesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu_NFe.ResumeLayout(False)
        Me.TipoConsulta.ResumeLayout(False)
        Me.pnlCpfCnpj.ResumeLayout(False)
        Me.pnlCpfCnpj.PerformLayout()
        Me.pnlNumeroDuimp.ResumeLayout(False)
        Me.pnlNumeroDuimp.PerformLayout()
        Me.pnlVencimento.ResumeLayout(False)
        Me.pnlVencimento.PerformLayout()
        Me.pnlSelecaoTipoBusca.ResumeLayout(False)
        Me.pnlSelecaoTipoBusca.PerformLayout()
        Me.barMenu.ResumeLayout(False)
        Me.barMenu.PerformLayout()
        Me.pnlGrid.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents barMenuSimilares As ContextMenuStrip
    Friend WithEvents btnVincularProdutosSemelhantes As ToolStripMenuItem
    Friend WithEvents bar_Menu_NFe As ContextMenuStrip
    Friend WithEvents mnu_Destino_Compras As ToolStripMenuItem
    Friend WithEvents mnu_Destino_Outras As ToolStripMenuItem
    Friend WithEvents mnu_Destino_Faturamento As ToolStripMenuItem
    Friend WithEvents btnNenhum As ToolStripButton
    Friend WithEvents btnTodos As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnSair As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btnInformacao As ToolStripButton
    Friend WithEvents btnAjuda As ToolStripButton
    Friend WithEvents barMenu As ToolStrip
    Friend WithEvents dgvPesquisa As DataGridView
    Friend WithEvents btnGeraLotes As ToolStripButton
    Friend WithEvents pnlSelecaoTipoBusca As Panel
    Friend WithEvents radioBtnConsultaUnica As RadioButton
    Friend WithEvents radioBtnConsultaLote As RadioButton
    Friend WithEvents pnlNumeroDuimp As Panel
    Friend WithEvents txtNumeroDuimp As TextBox
    Friend WithEvents lblNumeroDuimp As Label
    Friend WithEvents TipoConsulta As GroupBox
    Friend WithEvents pnlVencimento As Panel
    Friend WithEvents Label14 As Label
    Friend WithEvents txtDataInicial As TextBox
    Friend WithEvents txtDataFinal As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents pnlGrid As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnImportar As ToolStripButton
    Friend WithEvents separador2 As ToolStripSeparator
    Friend WithEvents btnPesquisar As ToolStripButton
    Friend WithEvents pnlCpfCnpj As Panel
    Friend WithEvents lblInscricaoImportador As Label
    Friend WithEvents txtCpfCnpj As TextBox
    Friend WithEvents IsImportar As DataGridViewCheckBoxColumn
    Friend WithEvents numeroDI As DataGridViewTextBoxColumn
    Friend WithEvents dataRegistro As DataGridViewTextBoxColumn
    Friend WithEvents totalAdicoes As DataGridViewTextBoxColumn
    Friend WithEvents Fornecedor As DataGridViewTextBoxColumn
    Friend WithEvents ImportadorNome As DataGridViewTextBoxColumn
    Friend WithEvents ImportadorEnderecoUf As DataGridViewTextBoxColumn
    Friend WithEvents localDescargaTotalReais As DataGridViewTextBoxColumn
    Friend WithEvents Importada As DataGridViewTextBoxColumn
    Friend WithEvents DataDesembaraco As DataGridViewButtonColumn
End Class
