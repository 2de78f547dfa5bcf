' Builds the XML DI import form in InitializeComponent. A top toolbar sits above a top-docked
' panel with the XML path field, product-registration defaults, ICMS rates, the declaration grid
' and the additions grid. A table panel fills the rest with the product grid. Each grid and
' container is suspended (or put in BeginInit) before its properties are set and resumed
' afterwards, so layout runs once. Controls are added to the form in reverse docking order,
' because the last one added docks first.
Imports System.Math
Imports nMivorio.TabOrder.TabOrderFormControler
Imports Mivorio.Empresarial.Business
Imports Mivorio.Empresarial.Business.ModuloPrincipal.Produtos
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DeclaracaoImportacao

Partial Public Class DeclaracaoImportacaoImportarView
    Inherits System.Windows.Forms.Form

    '            DATAVIEW: DADOS DOS PRODUTOS DO ARQUIVO XML
    Private WithEvents dgvProdutos As DataGridView

    '            DATAVIEW: DADOS DAS ADIÇÕES DO ARQUIVO XML
    Private WithEvents dgvAdicoes As DataGridView

    Private WithEvents txtArquivoXML As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents barMenuSimilares As System.Windows.Forms.ContextMenuStrip
    Private WithEvents btnVincularProdutosSemelhantes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtCMEDUF As System.Windows.Forms.TextBox
    Private WithEvents dgvPesquisa As System.Windows.Forms.DataGridView
    Private WithEvents bar_Menu_NFe As System.Windows.Forms.ContextMenuStrip
    Private WithEvents mnu_Destino_Compras As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnu_Destino_Outras As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnu_Destino_Faturamento As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Starts hidden; btnArquivoXml, just to its left, is the browse button the user sees.
    ''' </summary>
    Private WithEvents btnDiretorioXml As System.Windows.Forms.Button
    Private WithEvents gb_Importar_Produtos As System.Windows.Forms.GroupBox
    Private WithEvents btnSair As ToolStripButton
    Private WithEvents btnExecutar As ToolStripButton
    Private WithEvents barMenu As ToolStrip
    Private WithEvents btnImportar As ToolStripButton
    Private WithEvents btnCMEFUF As Button
    Private WithEvents btnLote As Button
    Private WithEvents txtLote As TextBox
    Private WithEvents btnAlmoxarifado As Button
    ''' <summary>
    ''' Shows "..." beside the unbound Lote and Almoxarifado text columns of dgvProdutos.
    ''' </summary>
    Private WithEvents BTN_PESQ_LOTE As DataGridViewButtonColumn
    Private WithEvents BTN_PESQ_ALMO As DataGridViewButtonColumn
    Private WithEvents btnFornecedor As Button
    Private WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents BtnDuimp As Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeclaracaoImportacaoImportarView))
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnArquivoXml = New System.Windows.Forms.Button()
        Me.txtArquivoXML = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.barMenuSimilares = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnVincularProdutosSemelhantes = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtGradeTributaria = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.btnGradeTributaria = New System.Windows.Forms.Button()
        Me.lblGradeTributaria = New System.Windows.Forms.Label()
        Me.txtCMEDUF = New System.Windows.Forms.TextBox()
        Me.dgvPesquisa = New System.Windows.Forms.DataGridView()
        Me.IsImportar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.numeroDI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dataRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.totalAdicoes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fornecedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportadorNome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportadorEnderecoUf = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.localDescargaTotalReais = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.isImportada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataDesembaraco = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.bar_Menu_NFe = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Destino_Compras = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Destino_Outras = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Destino_Faturamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDiretorioXml = New System.Windows.Forms.Button()
        Me.gb_Importar_Produtos = New System.Windows.Forms.GroupBox()
        Me.BtnDuimp = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblFornecedor = New System.Windows.Forms.Label()
        Me.lblAlmoxarifadoNome = New System.Windows.Forms.Label()
        Me.btnFornecedor = New System.Windows.Forms.Button()
        Me.txtFornecedor = New System.Windows.Forms.TextBox()
        Me.btnAlmoxarifado = New System.Windows.Forms.Button()
        Me.txtAlmoxarifado = New System.Windows.Forms.TextBox()
        Me.lblLoteNome = New System.Windows.Forms.Label()
        Me.btnLote = New System.Windows.Forms.Button()
        Me.txtLote = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbOrigemMercadoria = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnCMEFUF = New System.Windows.Forms.Button()
        Me.lblCMEDUF = New System.Windows.Forms.Label()
        Me.txtCMEFUF = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCMEDUF = New System.Windows.Forms.Button()
        Me.lblCMEFUF = New System.Windows.Forms.Label()
        Me.btn_Importar_Produtos = New System.Windows.Forms.Button()
        Me.txtSubGrupo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnSubGrupo = New System.Windows.Forms.Button()
        Me.lblSubGrupo = New System.Windows.Forms.Label()
        Me.txtTipoItem = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnTipoItem = New System.Windows.Forms.Button()
        Me.lblTipoItem = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dgvAdicoes = New System.Windows.Forms.DataGridView()
        Me.numeroAdicao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dadosMercadoriaPesoLiquido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iiAliquotaAdValorem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ipiAliquotaAdValorem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cofinsAliquotaAdValorem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pisPasepAliquotaAdValorem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PercentualFcpIcms = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPrFcpIcms = New System.Windows.Forms.TextBox()
        Me.txtPrIcms = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnNenhum = New System.Windows.Forms.ToolStripButton()
        Me.btnTodos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSair = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImportar = New System.Windows.Forms.ToolStripButton()
        Me.btnExecutar = New System.Windows.Forms.ToolStripButton()
        Me.barMenu = New System.Windows.Forms.ToolStrip()
        Me.btnGeraLotes = New System.Windows.Forms.ToolStripButton()
        Me.dgvProdutos = New System.Windows.Forms.DataGridView()
        Me.nrAdicao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoMercadoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoComplementar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UnidadeMedida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valorUnitario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valorTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Lote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_PESQ_LOTE = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Almoxarifado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_PESQ_ALMO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.barMenuSimilares.SuspendLayout()
        CType(Me.dgvPesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu_NFe.SuspendLayout()
        Me.gb_Importar_Produtos.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvAdicoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.barMenu.SuspendLayout()
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnArquivoXml
        '
        Me.btnArquivoXml.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArquivoXml.Location = New System.Drawing.Point(701, 4)
        Me.btnArquivoXml.Name = "btnArquivoXml"
        Me.btnArquivoXml.Size = New System.Drawing.Size(25, 23)
        Me.btnArquivoXml.TabIndex = 2
        Me.btnArquivoXml.Text = "..."
        Me.btnArquivoXml.UseVisualStyleBackColor = True
        '
        'txtArquivoXML
        '
        Me.txtArquivoXML.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArquivoXML.Location = New System.Drawing.Point(152, 5)
        Me.txtArquivoXML.Name = "txtArquivoXML"
        Me.txtArquivoXML.Size = New System.Drawing.Size(548, 21)
        Me.txtArquivoXML.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 106
        Me.Label1.Text = "Arquivo/Diretório XML"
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
        'txtGradeTributaria
        '
        Me.txtGradeTributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGradeTributaria.Location = New System.Drawing.Point(505, 15)
        Me.txtGradeTributaria.MaxLength = 9
        Me.txtGradeTributaria.Name = "txtGradeTributaria"
        Me.txtGradeTributaria.Size = New System.Drawing.Size(60, 21)
        Me.txtGradeTributaria.TabIndex = 8
        Me.txtGradeTributaria.Tag = "Grade Tributária"
        Me.txtGradeTributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(401, 19)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(85, 13)
        Me.Label69.TabIndex = 313
        Me.Label69.Tag = "tag_grade"
        Me.Label69.Text = "Grade Tributária"
        '
        'btnGradeTributaria
        '
        Me.btnGradeTributaria.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGradeTributaria.Location = New System.Drawing.Point(565, 14)
        Me.btnGradeTributaria.Name = "btnGradeTributaria"
        Me.btnGradeTributaria.Size = New System.Drawing.Size(25, 23)
        Me.btnGradeTributaria.TabIndex = 9
        Me.btnGradeTributaria.TabStop = False
        Me.btnGradeTributaria.Tag = "tag_grade"
        Me.btnGradeTributaria.Text = "..."
        Me.btnGradeTributaria.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGradeTributaria.UseVisualStyleBackColor = True
        '
        'lblGradeTributaria
        '
        Me.lblGradeTributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGradeTributaria.Location = New System.Drawing.Point(592, 19)
        Me.lblGradeTributaria.Name = "lblGradeTributaria"
        Me.lblGradeTributaria.Size = New System.Drawing.Size(250, 13)
        Me.lblGradeTributaria.TabIndex = 314
        Me.lblGradeTributaria.Text = "GRADE TRIBUTARIA"
        '
        'txtCMEDUF
        '
        Me.txtCMEDUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCMEDUF.Location = New System.Drawing.Point(127, 88)
        Me.txtCMEDUF.MaxLength = 9
        Me.txtCMEDUF.Name = "txtCMEDUF"
        Me.txtCMEDUF.Size = New System.Drawing.Size(60, 21)
        Me.txtCMEDUF.TabIndex = 6
        Me.txtCMEDUF.Tag = "Natureza Dentro UF"
        Me.txtCMEDUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgvPesquisa
        '
        Me.dgvPesquisa.AllowUserToAddRows = False
        Me.dgvPesquisa.AllowUserToDeleteRows = False
        Me.dgvPesquisa.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.dgvPesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvPesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgvPesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IsImportar, Me.numeroDI, Me.dataRegistro, Me.totalAdicoes, Me.Fornecedor, Me.ImportadorNome, Me.ImportadorEnderecoUf, Me.localDescargaTotalReais, Me.isImportada, Me.DataDesembaraco})
        Me.dgvPesquisa.Location = New System.Drawing.Point(1, 239)
        Me.dgvPesquisa.Name = "dgvPesquisa"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvPesquisa.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPesquisa.RowTemplate.Height = 20
        Me.dgvPesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPesquisa.Size = New System.Drawing.Size(1364, 54)
        Me.dgvPesquisa.TabIndex = 6
        '
        'IsImportar
        '
        Me.IsImportar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.IsImportar.DataPropertyName = "IsImportar"
        Me.IsImportar.HeaderText = "Importar"
        Me.IsImportar.Name = "IsImportar"
        Me.IsImportar.Visible = False
        Me.IsImportar.Width = 55
        '
        'numeroDI
        '
        Me.numeroDI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.numeroDI.DataPropertyName = "numeroDI"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.numeroDI.DefaultCellStyle = DataGridViewCellStyle2
        Me.numeroDI.HeaderText = "Nr. DI"
        Me.numeroDI.Name = "numeroDI"
        Me.numeroDI.ReadOnly = True
        Me.numeroDI.Width = 160
        '
        'dataRegistro
        '
        Me.dataRegistro.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.dataRegistro.DataPropertyName = "dataRegistro"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.dataRegistro.DefaultCellStyle = DataGridViewCellStyle3
        Me.dataRegistro.HeaderText = "Dt. Registro"
        Me.dataRegistro.Name = "dataRegistro"
        Me.dataRegistro.ReadOnly = True
        Me.dataRegistro.Width = 88
        '
        'totalAdicoes
        '
        Me.totalAdicoes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.totalAdicoes.DataPropertyName = "totalAdicoes"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.totalAdicoes.DefaultCellStyle = DataGridViewCellStyle4
        Me.totalAdicoes.HeaderText = "Adições"
        Me.totalAdicoes.Name = "totalAdicoes"
        Me.totalAdicoes.ReadOnly = True
        Me.totalAdicoes.Width = 70
        '
        'Fornecedor
        '
        Me.Fornecedor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Fornecedor.DataPropertyName = "FornecedorNome"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Fornecedor.DefaultCellStyle = DataGridViewCellStyle5
        Me.Fornecedor.HeaderText = "Fornecedor"
        Me.Fornecedor.Name = "Fornecedor"
        Me.Fornecedor.ReadOnly = True
        '
        'ImportadorNome
        '
        Me.ImportadorNome.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ImportadorNome.DataPropertyName = "ImportadorNome"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ImportadorNome.DefaultCellStyle = DataGridViewCellStyle6
        Me.ImportadorNome.HeaderText = "Destinatário"
        Me.ImportadorNome.Name = "ImportadorNome"
        Me.ImportadorNome.ReadOnly = True
        '
        'ImportadorEnderecoUf
        '
        Me.ImportadorEnderecoUf.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.ImportadorEnderecoUf.DataPropertyName = "ImportadorEnderecoUf"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ImportadorEnderecoUf.DefaultCellStyle = DataGridViewCellStyle7
        Me.ImportadorEnderecoUf.HeaderText = "UF"
        Me.ImportadorEnderecoUf.Name = "ImportadorEnderecoUf"
        Me.ImportadorEnderecoUf.ReadOnly = True
        Me.ImportadorEnderecoUf.Width = 46
        '
        'localDescargaTotalReais
        '
        Me.localDescargaTotalReais.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.localDescargaTotalReais.DataPropertyName = "localDescargaTotalReais"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.localDescargaTotalReais.DefaultCellStyle = DataGridViewCellStyle8
        Me.localDescargaTotalReais.HeaderText = "Vl. Total DI"
        Me.localDescargaTotalReais.Name = "localDescargaTotalReais"
        Me.localDescargaTotalReais.ReadOnly = True
        '
        'isImportada
        '
        Me.isImportada.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.isImportada.DataPropertyName = "isImportada"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.Format = "yyyy-MM-dd"
        Me.isImportada.DefaultCellStyle = DataGridViewCellStyle9
        Me.isImportada.HeaderText = "Import."
        Me.isImportada.Name = "isImportada"
        Me.isImportada.ReadOnly = True
        Me.isImportada.Width = 64
        '
        'DataDesembaraco
        '
        Me.DataDesembaraco.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataDesembaraco.DataPropertyName = "DataDesembaraco"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.Format = "yyyy-MM-dd"
        Me.DataDesembaraco.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataDesembaraco.HeaderText = "Data Desembaraco."
        Me.DataDesembaraco.Name = "DataDesembaraco"
        Me.DataDesembaraco.ReadOnly = True
        Me.DataDesembaraco.Visible = False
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
        'btnDiretorioXml
        '
        Me.btnDiretorioXml.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDiretorioXml.Location = New System.Drawing.Point(726, 4)
        Me.btnDiretorioXml.Name = "btnDiretorioXml"
        Me.btnDiretorioXml.Size = New System.Drawing.Size(25, 23)
        Me.btnDiretorioXml.TabIndex = 3
        Me.btnDiretorioXml.Text = "..."
        Me.btnDiretorioXml.UseVisualStyleBackColor = True
        Me.btnDiretorioXml.Visible = False
        '
        'gb_Importar_Produtos
        '
        Me.gb_Importar_Produtos.Controls.Add(Me.BtnDuimp)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label7)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label5)
        Me.gb_Importar_Produtos.Controls.Add(Me.lblFornecedor)
        Me.gb_Importar_Produtos.Controls.Add(Me.lblAlmoxarifadoNome)
        Me.gb_Importar_Produtos.Controls.Add(Me.btnFornecedor)
        Me.gb_Importar_Produtos.Controls.Add(Me.txtFornecedor)
        Me.gb_Importar_Produtos.Controls.Add(Me.btnAlmoxarifado)
        Me.gb_Importar_Produtos.Controls.Add(Me.txtAlmoxarifado)
        Me.gb_Importar_Produtos.Controls.Add(Me.lblLoteNome)
        Me.gb_Importar_Produtos.Controls.Add(Me.btnLote)
        Me.gb_Importar_Produtos.Controls.Add(Me.txtLote)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label11)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label4)
        Me.gb_Importar_Produtos.Controls.Add(Me.txtGradeTributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.cmbOrigemMercadoria)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label69)
        Me.gb_Importar_Produtos.Controls.Add(Me.btnGradeTributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.lblGradeTributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.txtCMEDUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label15)
        Me.gb_Importar_Produtos.Controls.Add(Me.btnCMEFUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.lblCMEDUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.txtCMEFUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label3)
        Me.gb_Importar_Produtos.Controls.Add(Me.btnCMEDUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.lblCMEFUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Importar_Produtos)
        Me.gb_Importar_Produtos.Controls.Add(Me.txtSubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label6)
        Me.gb_Importar_Produtos.Controls.Add(Me.btnSubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.lblSubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.txtTipoItem)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label2)
        Me.gb_Importar_Produtos.Controls.Add(Me.btnTipoItem)
        Me.gb_Importar_Produtos.Controls.Add(Me.lblTipoItem)
        Me.gb_Importar_Produtos.Location = New System.Drawing.Point(10, 32)
        Me.gb_Importar_Produtos.Name = "gb_Importar_Produtos"
        Me.gb_Importar_Produtos.Size = New System.Drawing.Size(1092, 141)
        Me.gb_Importar_Produtos.TabIndex = 5
        Me.gb_Importar_Produtos.TabStop = False
        Me.gb_Importar_Produtos.Text = " Dados Importar Produtos "
        '
        'BtnDuimp
        '
        Me.BtnDuimp.Location = New System.Drawing.Point(209, 115)
        Me.BtnDuimp.Name = "BtnDuimp"
        Me.BtnDuimp.Size = New System.Drawing.Size(162, 23)
        Me.BtnDuimp.TabIndex = 323
        Me.BtnDuimp.Text = "Consultar DUIMP"
        Me.BtnDuimp.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(454, 68)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 322
        Me.Label7.Tag = ""
        Me.Label7.Text = "Lote"
        '
        'Label5
        '
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(403, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 321
        Me.Label5.Tag = ""
        Me.Label5.Text = "Almoxarifado"
        '
        'lblFornecedor
        '
        Me.lblFornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFornecedor.Location = New System.Drawing.Point(591, 117)
        Me.lblFornecedor.Name = "lblFornecedor"
        Me.lblFornecedor.Size = New System.Drawing.Size(250, 13)
        Me.lblFornecedor.TabIndex = 320
        Me.lblFornecedor.Tag = ""
        Me.lblFornecedor.Text = "FORNECEDOR"
        '
        'lblAlmoxarifadoNome
        '
        Me.lblAlmoxarifadoNome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlmoxarifadoNome.Location = New System.Drawing.Point(591, 93)
        Me.lblAlmoxarifadoNome.Name = "lblAlmoxarifadoNome"
        Me.lblAlmoxarifadoNome.Size = New System.Drawing.Size(250, 13)
        Me.lblAlmoxarifadoNome.TabIndex = 320
        Me.lblAlmoxarifadoNome.Tag = ""
        Me.lblAlmoxarifadoNome.Text = "ALMOXARIFADO"
        '
        'btnFornecedor
        '
        Me.btnFornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFornecedor.Location = New System.Drawing.Point(565, 112)
        Me.btnFornecedor.Name = "btnFornecedor"
        Me.btnFornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btnFornecedor.TabIndex = 318
        Me.btnFornecedor.TabStop = False
        Me.btnFornecedor.Tag = ""
        Me.btnFornecedor.Text = "..."
        Me.btnFornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFornecedor.UseVisualStyleBackColor = True
        '
        'txtFornecedor
        '
        Me.txtFornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFornecedor.Location = New System.Drawing.Point(505, 113)
        Me.txtFornecedor.Name = "txtFornecedor"
        Me.txtFornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txtFornecedor.TabIndex = 316
        Me.txtFornecedor.Tag = "tag_Almoxarifado"
        Me.txtFornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnAlmoxarifado
        '
        Me.btnAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAlmoxarifado.Location = New System.Drawing.Point(565, 88)
        Me.btnAlmoxarifado.Name = "btnAlmoxarifado"
        Me.btnAlmoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btnAlmoxarifado.TabIndex = 318
        Me.btnAlmoxarifado.TabStop = False
        Me.btnAlmoxarifado.Tag = ""
        Me.btnAlmoxarifado.Text = "..."
        Me.btnAlmoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAlmoxarifado.UseVisualStyleBackColor = True
        '
        'txtAlmoxarifado
        '
        Me.txtAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlmoxarifado.Location = New System.Drawing.Point(505, 89)
        Me.txtAlmoxarifado.Name = "txtAlmoxarifado"
        Me.txtAlmoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txtAlmoxarifado.TabIndex = 316
        Me.txtAlmoxarifado.Tag = "tag_Almoxarifado"
        Me.txtAlmoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLoteNome
        '
        Me.lblLoteNome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoteNome.Location = New System.Drawing.Point(591, 69)
        Me.lblLoteNome.Name = "lblLoteNome"
        Me.lblLoteNome.Size = New System.Drawing.Size(250, 13)
        Me.lblLoteNome.TabIndex = 319
        Me.lblLoteNome.Text = "LOTE"
        '
        'btnLote
        '
        Me.btnLote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLote.Location = New System.Drawing.Point(565, 64)
        Me.btnLote.Name = "btnLote"
        Me.btnLote.Size = New System.Drawing.Size(25, 23)
        Me.btnLote.TabIndex = 316
        Me.btnLote.TabStop = False
        Me.btnLote.Text = "..."
        Me.btnLote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLote.UseVisualStyleBackColor = True
        '
        'txtLote
        '
        Me.txtLote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLote.Location = New System.Drawing.Point(505, 65)
        Me.txtLote.Name = "txtLote"
        Me.txtLote.Size = New System.Drawing.Size(60, 21)
        Me.txtLote.TabIndex = 315
        Me.txtLote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(425, 118)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 286
        Me.Label11.Text = "Fornecedor"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(390, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 286
        Me.Label4.Text = "Origem Mercadoria"
        '
        'cmbOrigemMercadoria
        '
        Me.cmbOrigemMercadoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrigemMercadoria.FormattingEnabled = True
        Me.cmbOrigemMercadoria.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbOrigemMercadoria.Items.AddRange(New Object() {"1 - Estrangeira ", "6 - Estrangeira - Importação direta, sem similar nacional, constante em lista de Resolução CAMEX"})
        Me.cmbOrigemMercadoria.Location = New System.Drawing.Point(505, 40)
        Me.cmbOrigemMercadoria.Name = "cmbOrigemMercadoria"
        Me.cmbOrigemMercadoria.Size = New System.Drawing.Size(563, 21)
        Me.cmbOrigemMercadoria.TabIndex = 285
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(16, 68)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 309
        Me.Label15.Tag = "tag_cme_fuf"
        Me.Label15.Text = "Natureza Fora UF"
        '
        'btnCMEFUF
        '
        Me.btnCMEFUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCMEFUF.Location = New System.Drawing.Point(187, 63)
        Me.btnCMEFUF.Name = "btnCMEFUF"
        Me.btnCMEFUF.Size = New System.Drawing.Size(25, 23)
        Me.btnCMEFUF.TabIndex = 5
        Me.btnCMEFUF.TabStop = False
        Me.btnCMEFUF.Tag = "tag_cme_fuf"
        Me.btnCMEFUF.Text = "..."
        Me.btnCMEFUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCMEFUF.UseVisualStyleBackColor = True
        '
        'lblCMEDUF
        '
        Me.lblCMEDUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCMEDUF.Location = New System.Drawing.Point(214, 92)
        Me.lblCMEDUF.Name = "lblCMEDUF"
        Me.lblCMEDUF.Size = New System.Drawing.Size(250, 13)
        Me.lblCMEDUF.TabIndex = 310
        Me.lblCMEDUF.Text = "CME DENTRO UF"
        '
        'txtCMEFUF
        '
        Me.txtCMEFUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCMEFUF.Location = New System.Drawing.Point(127, 64)
        Me.txtCMEFUF.MaxLength = 9
        Me.txtCMEFUF.Name = "txtCMEFUF"
        Me.txtCMEFUF.Size = New System.Drawing.Size(60, 21)
        Me.txtCMEFUF.TabIndex = 4
        Me.txtCMEFUF.Tag = "Natureza Fora UF"
        Me.txtCMEFUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 311
        Me.Label3.Tag = "tag_cme_duf"
        Me.Label3.Text = "Natureza Dentro UF"
        '
        'btnCMEDUF
        '
        Me.btnCMEDUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCMEDUF.Location = New System.Drawing.Point(187, 87)
        Me.btnCMEDUF.Name = "btnCMEDUF"
        Me.btnCMEDUF.Size = New System.Drawing.Size(25, 23)
        Me.btnCMEDUF.TabIndex = 7
        Me.btnCMEDUF.TabStop = False
        Me.btnCMEDUF.Tag = "tag_cme_duf"
        Me.btnCMEDUF.Text = "..."
        Me.btnCMEDUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCMEDUF.UseVisualStyleBackColor = True
        '
        'lblCMEFUF
        '
        Me.lblCMEFUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCMEFUF.Location = New System.Drawing.Point(214, 68)
        Me.lblCMEFUF.Name = "lblCMEFUF"
        Me.lblCMEFUF.Size = New System.Drawing.Size(250, 13)
        Me.lblCMEFUF.TabIndex = 312
        Me.lblCMEFUF.Text = "CME FORA UF"
        '
        'btn_Importar_Produtos
        '
        Me.btn_Importar_Produtos.Location = New System.Drawing.Point(8, 115)
        Me.btn_Importar_Produtos.Name = "btn_Importar_Produtos"
        Me.btn_Importar_Produtos.Size = New System.Drawing.Size(195, 23)
        Me.btn_Importar_Produtos.TabIndex = 10
        Me.btn_Importar_Produtos.Text = "Cadastrar Produtos Selecionados"
        Me.btn_Importar_Produtos.UseVisualStyleBackColor = True
        '
        'txtSubGrupo
        '
        Me.txtSubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubGrupo.Location = New System.Drawing.Point(127, 16)
        Me.txtSubGrupo.MaxLength = 9
        Me.txtSubGrupo.Name = "txtSubGrupo"
        Me.txtSubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txtSubGrupo.TabIndex = 0
        Me.txtSubGrupo.Tag = "Sub-Grupo"
        Me.txtSubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(46, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "SubGrupo"
        '
        'btnSubGrupo
        '
        Me.btnSubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSubGrupo.Location = New System.Drawing.Point(187, 15)
        Me.btnSubGrupo.Name = "btnSubGrupo"
        Me.btnSubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btnSubGrupo.TabIndex = 1
        Me.btnSubGrupo.TabStop = False
        Me.btnSubGrupo.Text = "..."
        Me.btnSubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSubGrupo.UseVisualStyleBackColor = True
        '
        'lblSubGrupo
        '
        Me.lblSubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubGrupo.Location = New System.Drawing.Point(214, 20)
        Me.lblSubGrupo.Name = "lblSubGrupo"
        Me.lblSubGrupo.Size = New System.Drawing.Size(181, 13)
        Me.lblSubGrupo.TabIndex = 72
        Me.lblSubGrupo.Text = "SUBGRUPO"
        '
        'txtTipoItem
        '
        Me.txtTipoItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoItem.Location = New System.Drawing.Point(127, 40)
        Me.txtTipoItem.MaxLength = 9
        Me.txtTipoItem.Name = "txtTipoItem"
        Me.txtTipoItem.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoItem.TabIndex = 2
        Me.txtTipoItem.Tag = "Tipo Item"
        Me.txtTipoItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(46, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Tipo Item"
        '
        'btnTipoItem
        '
        Me.btnTipoItem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoItem.Location = New System.Drawing.Point(187, 39)
        Me.btnTipoItem.Name = "btnTipoItem"
        Me.btnTipoItem.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoItem.TabIndex = 3
        Me.btnTipoItem.TabStop = False
        Me.btnTipoItem.Text = "..."
        Me.btnTipoItem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoItem.UseVisualStyleBackColor = True
        '
        'lblTipoItem
        '
        Me.lblTipoItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoItem.Location = New System.Drawing.Point(214, 44)
        Me.lblTipoItem.Name = "lblTipoItem"
        Me.lblTipoItem.Size = New System.Drawing.Size(250, 13)
        Me.lblTipoItem.TabIndex = 74
        Me.lblTipoItem.Text = "TIPO ITEM"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dgvAdicoes)
        Me.Panel1.Controls.Add(Me.dgvPesquisa)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.btnDiretorioXml)
        Me.Panel1.Controls.Add(Me.gb_Importar_Produtos)
        Me.Panel1.Controls.Add(Me.btnArquivoXml)
        Me.Panel1.Controls.Add(Me.txtArquivoXML)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1370, 397)
        Me.Panel1.TabIndex = 5
        '
        'dgvAdicoes
        '
        Me.dgvAdicoes.AllowUserToAddRows = False
        Me.dgvAdicoes.AllowUserToDeleteRows = False
        Me.dgvAdicoes.AllowUserToOrderColumns = True
        Me.dgvAdicoes.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.dgvAdicoes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvAdicoes.BackgroundColor = System.Drawing.Color.White
        Me.dgvAdicoes.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.dgvAdicoes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.numeroAdicao, Me.dadosMercadoriaPesoLiquido, Me.iiAliquotaAdValorem, Me.ipiAliquotaAdValorem, Me.cofinsAliquotaAdValorem, Me.pisPasepAliquotaAdValorem, Me.PercentualFcpIcms})
        Me.dgvAdicoes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvAdicoes.Location = New System.Drawing.Point(1, 296)
        Me.dgvAdicoes.MultiSelect = False
        Me.dgvAdicoes.Name = "dgvAdicoes"
        Me.dgvAdicoes.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.dgvAdicoes.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvAdicoes.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvAdicoes.RowTemplate.Height = 20
        Me.dgvAdicoes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAdicoes.Size = New System.Drawing.Size(1364, 98)
        Me.dgvAdicoes.TabIndex = 440
        '
        'numeroAdicao
        '
        Me.numeroAdicao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.numeroAdicao.DataPropertyName = "numeroAdicao"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.numeroAdicao.DefaultCellStyle = DataGridViewCellStyle12
        Me.numeroAdicao.HeaderText = "Nr. Adição"
        Me.numeroAdicao.Name = "numeroAdicao"
        Me.numeroAdicao.ReadOnly = True
        '
        'dadosMercadoriaPesoLiquido
        '
        Me.dadosMercadoriaPesoLiquido.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dadosMercadoriaPesoLiquido.DataPropertyName = "dadosMercadoriaPesoLiquido"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.dadosMercadoriaPesoLiquido.DefaultCellStyle = DataGridViewCellStyle13
        Me.dadosMercadoriaPesoLiquido.HeaderText = "Peso Líquido"
        Me.dadosMercadoriaPesoLiquido.Name = "dadosMercadoriaPesoLiquido"
        Me.dadosMercadoriaPesoLiquido.ReadOnly = True
        '
        'iiAliquotaAdValorem
        '
        Me.iiAliquotaAdValorem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.iiAliquotaAdValorem.DataPropertyName = "iiAliquotaAdValorem"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.iiAliquotaAdValorem.DefaultCellStyle = DataGridViewCellStyle14
        Me.iiAliquotaAdValorem.HeaderText = "% II"
        Me.iiAliquotaAdValorem.Name = "iiAliquotaAdValorem"
        Me.iiAliquotaAdValorem.ReadOnly = True
        '
        'ipiAliquotaAdValorem
        '
        Me.ipiAliquotaAdValorem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ipiAliquotaAdValorem.DataPropertyName = "ipiAliquotaAdValorem"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ipiAliquotaAdValorem.DefaultCellStyle = DataGridViewCellStyle15
        Me.ipiAliquotaAdValorem.HeaderText = "% IPI"
        Me.ipiAliquotaAdValorem.Name = "ipiAliquotaAdValorem"
        Me.ipiAliquotaAdValorem.ReadOnly = True
        '
        'cofinsAliquotaAdValorem
        '
        Me.cofinsAliquotaAdValorem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cofinsAliquotaAdValorem.DataPropertyName = "cofinsAliquotaAdValorem"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cofinsAliquotaAdValorem.DefaultCellStyle = DataGridViewCellStyle16
        Me.cofinsAliquotaAdValorem.HeaderText = "% Cofins"
        Me.cofinsAliquotaAdValorem.Name = "cofinsAliquotaAdValorem"
        Me.cofinsAliquotaAdValorem.ReadOnly = True
        '
        'pisPasepAliquotaAdValorem
        '
        Me.pisPasepAliquotaAdValorem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.pisPasepAliquotaAdValorem.DataPropertyName = "pisPasepAliquotaAdValorem"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.pisPasepAliquotaAdValorem.DefaultCellStyle = DataGridViewCellStyle17
        Me.pisPasepAliquotaAdValorem.HeaderText = "% Pis"
        Me.pisPasepAliquotaAdValorem.Name = "pisPasepAliquotaAdValorem"
        Me.pisPasepAliquotaAdValorem.ReadOnly = True
        '
        'PercentualFcpIcms
        '
        Me.PercentualFcpIcms.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.PercentualFcpIcms.DataPropertyName = "PercentualFcpIcms"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "N2"
        Me.PercentualFcpIcms.DefaultCellStyle = DataGridViewCellStyle18
        Me.PercentualFcpIcms.HeaderText = "% FCP ICMS"
        Me.PercentualFcpIcms.Name = "PercentualFcpIcms"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtPrFcpIcms)
        Me.GroupBox1.Controls.Add(Me.txtPrIcms)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 177)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1092, 56)
        Me.GroupBox1.TabIndex = 107
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ICMS"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(241, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 13)
        Me.Label8.TabIndex = 466
        Me.Label8.Text = "% FCP ICMS"
        '
        'txtPrFcpIcms
        '
        Me.txtPrFcpIcms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrFcpIcms.Location = New System.Drawing.Point(336, 19)
        Me.txtPrFcpIcms.Name = "txtPrFcpIcms"
        Me.txtPrFcpIcms.Size = New System.Drawing.Size(85, 21)
        Me.txtPrFcpIcms.TabIndex = 465
        Me.txtPrFcpIcms.Tag = ""
        Me.txtPrFcpIcms.Text = "0,00"
        Me.txtPrFcpIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrIcms
        '
        Me.txtPrIcms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrIcms.Location = New System.Drawing.Point(127, 19)
        Me.txtPrIcms.Name = "txtPrIcms"
        Me.txtPrIcms.Size = New System.Drawing.Size(85, 21)
        Me.txtPrIcms.TabIndex = 317
        Me.txtPrIcms.Tag = ""
        Me.txtPrIcms.Text = "0,00"
        Me.txtPrIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(62, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 464
        Me.Label9.Text = "% ICMS"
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
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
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
        'btnExecutar
        '
        Me.btnExecutar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExecutar.Image = CType(resources.GetObject("btnExecutar.Image"), System.Drawing.Image)
        Me.btnExecutar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExecutar.Name = "btnExecutar"
        Me.btnExecutar.Size = New System.Drawing.Size(23, 22)
        Me.btnExecutar.Tag = "Cd_Pesquisar"
        Me.btnExecutar.ToolTipText = "Pesquisar Informações do Arquivo NF-e"
        '
        'barMenu
        '
        Me.barMenu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnExecutar, Me.btnImportar, Me.separador2, Me.btnAjuda, Me.btnInformacao, Me.separador4, Me.btnSair, Me.ToolStripSeparator1, Me.btnTodos, Me.btnNenhum, Me.btnGeraLotes})
        Me.barMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.barMenu.Location = New System.Drawing.Point(0, 0)
        Me.barMenu.Name = "barMenu"
        Me.barMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.barMenu.Size = New System.Drawing.Size(1370, 25)
        Me.barMenu.TabIndex = 4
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
        'dgvProdutos
        '
        Me.dgvProdutos.AllowUserToAddRows = False
        Me.dgvProdutos.AllowUserToDeleteRows = False
        Me.dgvProdutos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvProdutos.BackgroundColor = System.Drawing.Color.White
        Me.dgvProdutos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProdutos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.nrAdicao, Me.Codigo, Me.DescricaoMercadoria, Me.DescricaoComplementar, Me.UnidadeMedida, Me.Quantidade, Me.valorUnitario, Me.valorTotal, Me.Lote, Me.BTN_PESQ_LOTE, Me.Almoxarifado, Me.BTN_PESQ_ALMO})
        Me.dgvProdutos.ContextMenuStrip = Me.barMenuSimilares
        Me.dgvProdutos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProdutos.Location = New System.Drawing.Point(3, 3)
        Me.dgvProdutos.Name = "dgvProdutos"
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvProdutos.RowsDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvProdutos.RowTemplate.Height = 20
        Me.dgvProdutos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProdutos.Size = New System.Drawing.Size(1364, 294)
        Me.dgvProdutos.TabIndex = 8
        '
        'nrAdicao
        '
        Me.nrAdicao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.nrAdicao.DataPropertyName = "NumeroAdicao"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.nrAdicao.DefaultCellStyle = DataGridViewCellStyle20
        Me.nrAdicao.HeaderText = "Nr. Adição"
        Me.nrAdicao.Name = "nrAdicao"
        Me.nrAdicao.ReadOnly = True
        Me.nrAdicao.Width = 76
        '
        'Codigo
        '
        Me.Codigo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Codigo.DataPropertyName = "Codigo"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Codigo.DefaultCellStyle = DataGridViewCellStyle21
        Me.Codigo.HeaderText = "Cód. Sistema"
        Me.Codigo.Name = "Codigo"
        Me.Codigo.ReadOnly = True
        Me.Codigo.Width = 95
        '
        'DescricaoMercadoria
        '
        Me.DescricaoMercadoria.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescricaoMercadoria.DataPropertyName = "DescricaoMercadoria"
        DataGridViewCellStyle22.Format = "d"
        DataGridViewCellStyle22.NullValue = Nothing
        Me.DescricaoMercadoria.DefaultCellStyle = DataGridViewCellStyle22
        Me.DescricaoMercadoria.HeaderText = "Material"
        Me.DescricaoMercadoria.Name = "DescricaoMercadoria"
        '
        'DescricaoComplementar
        '
        Me.DescricaoComplementar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescricaoComplementar.DataPropertyName = "DescricaoComplementar"
        Me.DescricaoComplementar.HeaderText = "Descrição Complementar"
        Me.DescricaoComplementar.Name = "DescricaoComplementar"
        '
        'UnidadeMedida
        '
        Me.UnidadeMedida.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.UnidadeMedida.DataPropertyName = "UnidadeMedida"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.UnidadeMedida.DefaultCellStyle = DataGridViewCellStyle23
        Me.UnidadeMedida.HeaderText = "Unidade"
        Me.UnidadeMedida.Name = "UnidadeMedida"
        Me.UnidadeMedida.ReadOnly = True
        Me.UnidadeMedida.Width = 70
        '
        'Quantidade
        '
        Me.Quantidade.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Quantidade.DataPropertyName = "Quantidade"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Quantidade.DefaultCellStyle = DataGridViewCellStyle24
        Me.Quantidade.HeaderText = "Quantidade"
        Me.Quantidade.Name = "Quantidade"
        Me.Quantidade.ReadOnly = True
        Me.Quantidade.Width = 150
        '
        'valorUnitario
        '
        Me.valorUnitario.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.valorUnitario.DataPropertyName = "valorUnitario"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.valorUnitario.DefaultCellStyle = DataGridViewCellStyle25
        Me.valorUnitario.HeaderText = "Vl. Unitário"
        Me.valorUnitario.Name = "valorUnitario"
        Me.valorUnitario.ReadOnly = True
        Me.valorUnitario.Width = 150
        '
        'valorTotal
        '
        Me.valorTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.valorTotal.DataPropertyName = "valorTotal"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle26.Format = "N2"
        DataGridViewCellStyle26.NullValue = Nothing
        Me.valorTotal.DefaultCellStyle = DataGridViewCellStyle26
        Me.valorTotal.HeaderText = "Vl. Total"
        Me.valorTotal.Name = "valorTotal"
        Me.valorTotal.ReadOnly = True
        Me.valorTotal.Width = 150
        '
        'Lote
        '
        Me.Lote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Lote.HeaderText = "Lote"
        Me.Lote.Name = "Lote"
        Me.Lote.Width = 65
        '
        'BTN_PESQ_LOTE
        '
        Me.BTN_PESQ_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_PESQ_LOTE.HeaderText = ""
        Me.BTN_PESQ_LOTE.Name = "BTN_PESQ_LOTE"
        Me.BTN_PESQ_LOTE.Resizable = System.Windows.Forms.DataGridViewTriState.True
        Me.BTN_PESQ_LOTE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BTN_PESQ_LOTE.Text = "..."
        Me.BTN_PESQ_LOTE.Width = 30
        '
        'Almoxarifado
        '
        Me.Almoxarifado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Almoxarifado.HeaderText = "Almoxarifado"
        Me.Almoxarifado.Name = "Almoxarifado"
        Me.Almoxarifado.Width = 75
        '
        'BTN_PESQ_ALMO
        '
        Me.BTN_PESQ_ALMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_PESQ_ALMO.HeaderText = ""
        Me.BTN_PESQ_ALMO.Name = "BTN_PESQ_ALMO"
        Me.BTN_PESQ_ALMO.Resizable = System.Windows.Forms.DataGridViewTriState.True
        Me.BTN_PESQ_ALMO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BTN_PESQ_ALMO.Text = "..."
        Me.BTN_PESQ_ALMO.Width = 30
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgvProdutos, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 422)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1370, 300)
        Me.TableLayoutPanel1.TabIndex = 441
        '
        'DeclaracaoImportacaoImportarView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1370, 722)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barMenu)
        Me.Name = "DeclaracaoImportacaoImportarView"
        Me.Text = "Importar dados XML DI"
        Me.barMenuSimilares.ResumeLayout(False)
        CType(Me.dgvPesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu_NFe.ResumeLayout(False)
        Me.gb_Importar_Produtos.ResumeLayout(False)
        Me.gb_Importar_Produtos.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvAdicoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.barMenu.ResumeLayout(False)
        Me.barMenu.PerformLayout()
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
