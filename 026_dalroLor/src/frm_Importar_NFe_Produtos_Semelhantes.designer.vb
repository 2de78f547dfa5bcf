Partial Class frm_Importar_NFe_Produtos_Semelhantes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Importar_NFe_Produtos_Semelhantes))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnFechar = New System.Windows.Forms.Button()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.pnl_Rodape = New System.Windows.Forms.Panel()
        Me.pnl_Geral = New System.Windows.Forms.Panel()
        Me.btn_Limpa_Vinculos = New System.Windows.Forms.Button()
        Me.cmbMetodoXml = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnl_Filtros = New System.Windows.Forms.Panel()
        Me.cmb_Metodo = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Texto = New System.Windows.Forms.TextBox()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtXml = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbCampoXml = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dgv_Produtos = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CODBARRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NCM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TIPOITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MARCA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SUBGRUPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_VINCULAR = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CD_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ATIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Estoque_Filial = New System.Windows.Forms.TabPage()
        Me.dgv_Estoque = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO_GERAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Estoque_Totais = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BARRA_VERTICAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.navBar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSair = New System.Windows.Forms.ToolStripButton()
        Me.btn_ExibirProdutos = New System.Windows.Forms.ToolStripButton()
        Me.mnu_Produtos = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Produtos_Natureza_Multipla = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Produtos_Unidades_Conversao_Multipla = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Produtos_Unidade_Medida = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgv_NFe = New System.Windows.Forms.DataGridView()
        Me.CD_ID_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_VINCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_BARRAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NCM_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_PRODUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_CME = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CD_UNIDADE_CONVERSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_CONVERSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_UNIDADE_CONVERSAO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CD_MATERIAL_VINCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_LIMPAR_VINCULADO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CD_ORIGEM_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sCPrincipal = New System.Windows.Forms.SplitContainer()
        Me.sCPrincipalDireita = New System.Windows.Forms.SplitContainer()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DS_IMAGEM_ESTOQUE = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DS_IMAGEM_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewImageColumn()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_Geral.SuspendLayout()
        Me.pnl_Filtros.SuspendLayout()
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Estoque_Filial.SuspendLayout()
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Estoque_Totais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Cabecalho.SuspendLayout()
        CType(Me.navBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.navBar.SuspendLayout()
        Me.mnu_Produtos.SuspendLayout()
        CType(Me.dgv_NFe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sCPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sCPrincipal.Panel1.SuspendLayout()
        Me.sCPrincipal.Panel2.SuspendLayout()
        Me.sCPrincipal.SuspendLayout()
        CType(Me.sCPrincipalDireita, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sCPrincipalDireita.Panel1.SuspendLayout()
        Me.sCPrincipalDireita.Panel2.SuspendLayout()
        Me.sCPrincipalDireita.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnFechar
        '
        Me.btnFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFechar.Location = New System.Drawing.Point(1348, 6)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(84, 23)
        Me.btnFechar.TabIndex = 0
        Me.btnFechar.Text = "&Fechar"
        Me.btnFechar.UseVisualStyleBackColor = True
        '
        'pnl_Principal
        '
        Me.pnl_Principal.Controls.Add(Me.btnSalvar)
        Me.pnl_Principal.Controls.Add(Me.btnFechar)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 690)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1444, 35)
        Me.pnl_Principal.TabIndex = 4
        '
        'btnSalvar
        '
        Me.btnSalvar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalvar.Location = New System.Drawing.Point(1258, 6)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(84, 23)
        Me.btnSalvar.TabIndex = 1
        Me.btnSalvar.Text = "&Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'pnl_Rodape
        '
        Me.pnl_Rodape.AutoSize = True
        Me.pnl_Rodape.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Rodape.Location = New System.Drawing.Point(0, 725)
        Me.pnl_Rodape.Name = "pnl_Rodape"
        Me.pnl_Rodape.Size = New System.Drawing.Size(1444, 0)
        Me.pnl_Rodape.TabIndex = 17
        '
        'pnl_Geral
        '
        Me.pnl_Geral.Controls.Add(Me.btn_Limpa_Vinculos)
        Me.pnl_Geral.Controls.Add(Me.cmbMetodoXml)
        Me.pnl_Geral.Controls.Add(Me.Label5)
        Me.pnl_Geral.Controls.Add(Me.pnl_Filtros)
        Me.pnl_Geral.Controls.Add(Me.txtXml)
        Me.pnl_Geral.Controls.Add(Me.Label1)
        Me.pnl_Geral.Controls.Add(Me.cmbCampoXml)
        Me.pnl_Geral.Controls.Add(Me.Label7)
        Me.pnl_Geral.Controls.Add(Me.Label8)
        Me.pnl_Geral.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Geral.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Geral.Name = "pnl_Geral"
        Me.pnl_Geral.Size = New System.Drawing.Size(1444, 100)
        Me.pnl_Geral.TabIndex = 1
        '
        'btn_Limpa_Vinculos
        '
        Me.btn_Limpa_Vinculos.Location = New System.Drawing.Point(473, 58)
        Me.btn_Limpa_Vinculos.Name = "btn_Limpa_Vinculos"
        Me.btn_Limpa_Vinculos.Size = New System.Drawing.Size(84, 23)
        Me.btn_Limpa_Vinculos.TabIndex = 27
        Me.btn_Limpa_Vinculos.Text = "Limpar Todos"
        Me.btn_Limpa_Vinculos.UseVisualStyleBackColor = True
        '
        'cmbMetodoXml
        '
        Me.cmbMetodoXml.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetodoXml.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMetodoXml.FormattingEnabled = True
        Me.cmbMetodoXml.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO"})
        Me.cmbMetodoXml.Location = New System.Drawing.Point(122, 35)
        Me.cmbMetodoXml.Name = "cmbMetodoXml"
        Me.cmbMetodoXml.Size = New System.Drawing.Size(221, 21)
        Me.cmbMetodoXml.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(63, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Método"
        '
        'pnl_Filtros
        '
        Me.pnl_Filtros.Controls.Add(Me.cmb_Metodo)
        Me.pnl_Filtros.Controls.Add(Me.Label6)
        Me.pnl_Filtros.Controls.Add(Me.txt_Texto)
        Me.pnl_Filtros.Controls.Add(Me.cmb_Campos)
        Me.pnl_Filtros.Controls.Add(Me.Label2)
        Me.pnl_Filtros.Controls.Add(Me.Label4)
        Me.pnl_Filtros.Controls.Add(Me.Label3)
        Me.pnl_Filtros.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnl_Filtros.Location = New System.Drawing.Point(812, 0)
        Me.pnl_Filtros.Name = "pnl_Filtros"
        Me.pnl_Filtros.Size = New System.Drawing.Size(632, 100)
        Me.pnl_Filtros.TabIndex = 0
        '
        'cmb_Metodo
        '
        Me.cmb_Metodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Metodo.FormattingEnabled = True
        Me.cmb_Metodo.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO"})
        Me.cmb_Metodo.Location = New System.Drawing.Point(151, 32)
        Me.cmb_Metodo.Name = "cmb_Metodo"
        Me.cmb_Metodo.Size = New System.Drawing.Size(221, 21)
        Me.cmb_Metodo.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(98, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Método"
        '
        'txt_Texto
        '
        Me.txt_Texto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Texto.Location = New System.Drawing.Point(151, 56)
        Me.txt_Texto.Name = "txt_Texto"
        Me.txt_Texto.Size = New System.Drawing.Size(345, 21)
        Me.txt_Texto.TabIndex = 0
        '
        'cmb_Campos
        '
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Campos.FormattingEnabled = True
        Me.cmb_Campos.Items.AddRange(New Object() {"MATERIAL", "CÓDIGO DE IDENTIFICAÇÃO", "SUB-GRUPO", "GRUPO", "MARCA", "CÓDIGO DE BARRAS", "CÓDIGO INTELIGENTE", "CÓDIGO MATERIAL"})
        Me.cmb_Campos.Location = New System.Drawing.Point(151, 8)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(221, 21)
        Me.cmb_Campos.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Produtos Cadastrados"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(96, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Campo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(58, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Filtro Produto"
        '
        'txtXml
        '
        Me.txtXml.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtXml.Location = New System.Drawing.Point(122, 59)
        Me.txtXml.Name = "txtXml"
        Me.txtXml.Size = New System.Drawing.Size(345, 21)
        Me.txtXml.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(400, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Produtos Informados no Arquivo XML NF-e"
        '
        'cmbCampoXml
        '
        Me.cmbCampoXml.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCampoXml.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCampoXml.FormattingEnabled = True
        Me.cmbCampoXml.Items.AddRange(New Object() {"MATERIAL", "NCM"})
        Me.cmbCampoXml.Location = New System.Drawing.Point(122, 11)
        Me.cmbCampoXml.Name = "cmbCampoXml"
        Me.cmbCampoXml.Size = New System.Drawing.Size(221, 21)
        Me.cmbCampoXml.TabIndex = 23
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(67, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Campo"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(53, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Filtro Xml"
        '
        'dgv_Produtos
        '
        Me.dgv_Produtos.AllowUserToAddRows = False
        Me.dgv_Produtos.AllowUserToDeleteRows = False
        Me.dgv_Produtos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Produtos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Produtos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.CD_CODBARRA, Me.CD_NCM, Me.DS_MATERIAL, Me.DS_TIPOITEM, Me.DS_MARCA, Me.DS_SUBGRUPO, Me.BTN_VINCULAR, Me.CD_ORIGEM, Me.X_ATIVO})
        Me.dgv_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Produtos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Produtos.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Produtos.Name = "dgv_Produtos"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Produtos.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Produtos.RowTemplate.Height = 16
        Me.dgv_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos.Size = New System.Drawing.Size(705, 360)
        Me.dgv_Produtos.TabIndex = 108
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle14
        Me.CD_MATERIAL.FillWeight = 10.15228!
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 75
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Width = 130
        '
        'CD_CODBARRA
        '
        Me.CD_CODBARRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODBARRA.DataPropertyName = "CD_CODBARRA"
        Me.CD_CODBARRA.HeaderText = "Cód. Barras"
        Me.CD_CODBARRA.Name = "CD_CODBARRA"
        '
        'CD_NCM
        '
        Me.CD_NCM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NCM.DataPropertyName = "CD_NCM"
        Me.CD_NCM.HeaderText = "NCM"
        Me.CD_NCM.Name = "CD_NCM"
        Me.CD_NCM.ReadOnly = True
        Me.CD_NCM.Width = 70
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.FillWeight = 194.8157!
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'DS_TIPOITEM
        '
        Me.DS_TIPOITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TIPOITEM.DataPropertyName = "DS_TIPOITEM"
        Me.DS_TIPOITEM.HeaderText = "Tipo Item"
        Me.DS_TIPOITEM.Name = "DS_TIPOITEM"
        '
        'DS_MARCA
        '
        Me.DS_MARCA.DataPropertyName = "DS_MARCA"
        Me.DS_MARCA.HeaderText = "Marca"
        Me.DS_MARCA.Name = "DS_MARCA"
        '
        'DS_SUBGRUPO
        '
        Me.DS_SUBGRUPO.DataPropertyName = "DS_SUBGRUPO"
        Me.DS_SUBGRUPO.HeaderText = "SubGrupo"
        Me.DS_SUBGRUPO.Name = "DS_SUBGRUPO"
        Me.DS_SUBGRUPO.ReadOnly = True
        '
        'BTN_VINCULAR
        '
        Me.BTN_VINCULAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_VINCULAR.DataPropertyName = "BTN_VINCULAR"
        Me.BTN_VINCULAR.HeaderText = "Vincular"
        Me.BTN_VINCULAR.Name = "BTN_VINCULAR"
        Me.BTN_VINCULAR.Width = 60
        '
        'CD_ORIGEM
        '
        Me.CD_ORIGEM.DataPropertyName = "CD_ORIGEM"
        Me.CD_ORIGEM.HeaderText = "CD_ORIGEM"
        Me.CD_ORIGEM.Name = "CD_ORIGEM"
        Me.CD_ORIGEM.Visible = False
        '
        'X_ATIVO
        '
        Me.X_ATIVO.DataPropertyName = "X_ATIVO"
        Me.X_ATIVO.HeaderText = "X_ATIVO"
        Me.X_ATIVO.Name = "X_ATIVO"
        Me.X_ATIVO.Visible = False
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Estoque_Filial)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 0)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(705, 201)
        Me.tab_Principal.TabIndex = 107
        '
        'tab_Estoque_Filial
        '
        Me.tab_Estoque_Filial.Controls.Add(Me.dgv_Estoque)
        Me.tab_Estoque_Filial.Controls.Add(Me.dgv_Estoque_Totais)
        Me.tab_Estoque_Filial.Location = New System.Drawing.Point(4, 22)
        Me.tab_Estoque_Filial.Name = "tab_Estoque_Filial"
        Me.tab_Estoque_Filial.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Estoque_Filial.Size = New System.Drawing.Size(697, 175)
        Me.tab_Estoque_Filial.TabIndex = 0
        Me.tab_Estoque_Filial.Text = "Estoque por Filial"
        Me.tab_Estoque_Filial.UseVisualStyleBackColor = True
        '
        'dgv_Estoque
        '
        Me.dgv_Estoque.AllowUserToAddRows = False
        Me.dgv_Estoque.AllowUserToDeleteRows = False
        Me.dgv_Estoque.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Estoque.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Estoque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Estoque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_IMAGEM_ESTOQUE, Me.CD_FILIAL, Me.DS_FILIAL, Me.NR_ESTOQUE, Me.NR_ESTOQUE_DISPONIVEL, Me.NR_INDICE_FILIAL, Me.NR_ESTOQUE_MINIMO_GERAL, Me.NR_CPFCNPJ_FILIAL})
        Me.dgv_Estoque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Estoque.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Estoque.MultiSelect = False
        Me.dgv_Estoque.Name = "dgv_Estoque"
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque.RowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dgv_Estoque.RowTemplate.Height = 16
        Me.dgv_Estoque.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque.Size = New System.Drawing.Size(691, 126)
        Me.dgv_Estoque.TabIndex = 105
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle11
        Me.CD_FILIAL.HeaderText = "Cód."
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 40
        '
        'DS_FILIAL
        '
        Me.DS_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FILIAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL.DefaultCellStyle = DataGridViewCellStyle12
        Me.DS_FILIAL.HeaderText = "Filial"
        Me.DS_FILIAL.Name = "DS_FILIAL"
        '
        'NR_ESTOQUE
        '
        Me.NR_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.NR_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_ESTOQUE.HeaderText = "Disponivel"
        Me.NR_ESTOQUE.Name = "NR_ESTOQUE"
        '
        'NR_ESTOQUE_DISPONIVEL
        '
        Me.NR_ESTOQUE_DISPONIVEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = "0"
        Me.NR_ESTOQUE_DISPONIVEL.DefaultCellStyle = DataGridViewCellStyle2
        Me.NR_ESTOQUE_DISPONIVEL.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL.Name = "NR_ESTOQUE_DISPONIVEL"
        '
        'NR_INDICE_FILIAL
        '
        Me.NR_INDICE_FILIAL.DataPropertyName = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.HeaderText = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Name = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Visible = False
        '
        'NR_ESTOQUE_MINIMO_GERAL
        '
        Me.NR_ESTOQUE_MINIMO_GERAL.DataPropertyName = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_GERAL.HeaderText = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_GERAL.Name = "NR_ESTOQUE_MINIMO_GERAL"
        Me.NR_ESTOQUE_MINIMO_GERAL.Visible = False
        '
        'NR_CPFCNPJ_FILIAL
        '
        Me.NR_CPFCNPJ_FILIAL.DataPropertyName = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.HeaderText = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.Name = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.Visible = False
        '
        'dgv_Estoque_Totais
        '
        Me.dgv_Estoque_Totais.AllowUserToAddRows = False
        Me.dgv_Estoque_Totais.AllowUserToDeleteRows = False
        Me.dgv_Estoque_Totais.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Estoque_Totais.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Estoque_Totais.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Estoque_Totais.ColumnHeadersVisible = False
        Me.dgv_Estoque_Totais.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_IMAGEM_ESTOQUE_TOTAL, Me.CD_FILIAL_TOTAL, Me.DS_FILIAL_TOTAL, Me.NR_ESTOQUE_TOTAL, Me.NR_ESTOQUE_DISPONIVEL_TOTAL, Me.X_BARRA_VERTICAL, Me.NR_INDICE_FILIAL_TOTAL, Me.NR_CPFCNPJ_FILIAL_TOTAL, Me.NR_ESTOQUE_MINIMO_TOTAL})
        Me.dgv_Estoque_Totais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Estoque_Totais.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque_Totais.Location = New System.Drawing.Point(3, 129)
        Me.dgv_Estoque_Totais.MultiSelect = False
        Me.dgv_Estoque_Totais.Name = "dgv_Estoque_Totais"
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque_Totais.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgv_Estoque_Totais.RowTemplate.Height = 16
        Me.dgv_Estoque_Totais.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque_Totais.Size = New System.Drawing.Size(691, 43)
        Me.dgv_Estoque_Totais.TabIndex = 104
        '
        'CD_FILIAL_TOTAL
        '
        Me.CD_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_TOTAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_TOTAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_FILIAL_TOTAL.HeaderText = "Cód."
        Me.CD_FILIAL_TOTAL.Name = "CD_FILIAL_TOTAL"
        Me.CD_FILIAL_TOTAL.Width = 40
        '
        'DS_FILIAL_TOTAL
        '
        Me.DS_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FILIAL_TOTAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL_TOTAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_FILIAL_TOTAL.HeaderText = "Filial"
        Me.DS_FILIAL_TOTAL.Name = "DS_FILIAL_TOTAL"
        '
        'NR_ESTOQUE_TOTAL
        '
        Me.NR_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_TOTAL.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.NR_ESTOQUE_TOTAL.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_ESTOQUE_TOTAL.HeaderText = "Disponivel"
        Me.NR_ESTOQUE_TOTAL.Name = "NR_ESTOQUE_TOTAL"
        '
        'NR_ESTOQUE_DISPONIVEL_TOTAL
        '
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.Name = "NR_ESTOQUE_DISPONIVEL_TOTAL"
        '
        'X_BARRA_VERTICAL
        '
        Me.X_BARRA_VERTICAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BARRA_VERTICAL.HeaderText = ""
        Me.X_BARRA_VERTICAL.Name = "X_BARRA_VERTICAL"
        Me.X_BARRA_VERTICAL.Visible = False
        Me.X_BARRA_VERTICAL.Width = 17
        '
        'NR_INDICE_FILIAL_TOTAL
        '
        Me.NR_INDICE_FILIAL_TOTAL.DataPropertyName = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL_TOTAL.HeaderText = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL_TOTAL.Name = "NR_INDICE_FILIAL_TOTAL"
        Me.NR_INDICE_FILIAL_TOTAL.Visible = False
        '
        'NR_CPFCNPJ_FILIAL_TOTAL
        '
        Me.NR_CPFCNPJ_FILIAL_TOTAL.DataPropertyName = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.HeaderText = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.Name = "NR_CPFCNPJ_FILIAL_TOTAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.Visible = False
        '
        'NR_ESTOQUE_MINIMO_TOTAL
        '
        Me.NR_ESTOQUE_MINIMO_TOTAL.DataPropertyName = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_TOTAL.HeaderText = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_TOTAL.Name = "NR_ESTOQUE_MINIMO_TOTAL"
        Me.NR_ESTOQUE_MINIMO_TOTAL.Visible = False
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.AutoSize = True
        Me.pnl_Cabecalho.Controls.Add(Me.navBar)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1444, 25)
        Me.pnl_Cabecalho.TabIndex = 107
        '
        'navBar
        '
        Me.navBar.AddNewItem = Nothing
        Me.navBar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.navBar.CountItem = Me.BindingNavigatorCountItem
        Me.navBar.DeleteItem = Nothing
        Me.navBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAjuda, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Informacao, Me.btnSair, Me.btn_ExibirProdutos})
        Me.navBar.Location = New System.Drawing.Point(0, 0)
        Me.navBar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.navBar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.navBar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.navBar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.navBar.Name = "navBar"
        Me.navBar.PositionItem = Me.BindingNavigatorPositionItem
        Me.navBar.Size = New System.Drawing.Size(1444, 25)
        Me.navBar.TabIndex = 113
        Me.navBar.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(37, 22)
        Me.BindingNavigatorCountItem.Text = "de {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
        '
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
        Me.btnAjuda.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.BindingNavigatorPositionItem.ToolTipText = "Posição Atual"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnSair
        '
        Me.btnSair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
        Me.btnSair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(23, 22)
        Me.btnSair.Text = "ToolStripButton4"
        '
        'btn_ExibirProdutos
        '
        Me.btn_ExibirProdutos.Checked = True
        Me.btn_ExibirProdutos.CheckOnClick = True
        Me.btn_ExibirProdutos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btn_ExibirProdutos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_ExibirProdutos.Image = CType(resources.GetObject("btn_ExibirProdutos.Image"), System.Drawing.Image)
        Me.btn_ExibirProdutos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ExibirProdutos.Name = "btn_ExibirProdutos"
        Me.btn_ExibirProdutos.Size = New System.Drawing.Size(23, 22)
        Me.btn_ExibirProdutos.Text = "Exibir Produtos Ativos/Inativos"
        '
        'mnu_Produtos
        '
        Me.mnu_Produtos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Produtos_Natureza_Multipla, Me.mnu_Produtos_Unidades_Conversao_Multipla, Me.mnu_Produtos_Unidade_Medida})
        Me.mnu_Produtos.Name = "mnu_Produtos"
        Me.mnu_Produtos.Size = New System.Drawing.Size(397, 70)
        '
        'mnu_Produtos_Natureza_Multipla
        '
        Me.mnu_Produtos_Natureza_Multipla.Name = "mnu_Produtos_Natureza_Multipla"
        Me.mnu_Produtos_Natureza_Multipla.Size = New System.Drawing.Size(396, 22)
        Me.mnu_Produtos_Natureza_Multipla.Text = "Informar Natureza para Produtos Selecionados"
        '
        'mnu_Produtos_Unidades_Conversao_Multipla
        '
        Me.mnu_Produtos_Unidades_Conversao_Multipla.Name = "mnu_Produtos_Unidades_Conversao_Multipla"
        Me.mnu_Produtos_Unidades_Conversao_Multipla.Size = New System.Drawing.Size(396, 22)
        Me.mnu_Produtos_Unidades_Conversao_Multipla.Text = "Informar Unidades de Conversão para Produtos Selecionados"
        '
        'mnu_Produtos_Unidade_Medida
        '
        Me.mnu_Produtos_Unidade_Medida.Name = "mnu_Produtos_Unidade_Medida"
        Me.mnu_Produtos_Unidade_Medida.Size = New System.Drawing.Size(396, 22)
        Me.mnu_Produtos_Unidade_Medida.Text = "Cadastrar Unidade de Conversão"
        '
        'dgv_NFe
        '
        Me.dgv_NFe.AllowUserToAddRows = False
        Me.dgv_NFe.AllowUserToDeleteRows = False
        Me.dgv_NFe.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_NFe.BackgroundColor = System.Drawing.Color.White
        Me.dgv_NFe.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID_NFE, Me.CD_MATERIAL_NFE, Me.DS_MATERIAL_NFE, Me.DS_MATERIAL_VINCULADO, Me.CD_BARRAS, Me.CD_NCM_NFE, Me.DS_OBS_PRODUTO, Me.CD_CME, Me.DS_CME, Me.BTN_CME, Me.CD_UNIDADE_CONVERSAO, Me.DS_UNIDADE_CONVERSAO, Me.BTN_UNIDADE_CONVERSAO, Me.CD_MATERIAL_VINCULADO, Me.BTN_LIMPAR_VINCULADO, Me.CD_ORIGEM_NFE})
        Me.dgv_NFe.ContextMenuStrip = Me.mnu_Produtos
        Me.dgv_NFe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_NFe.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_NFe.Location = New System.Drawing.Point(0, 0)
        Me.dgv_NFe.Name = "dgv_NFe"
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_NFe.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgv_NFe.RowTemplate.Height = 16
        Me.dgv_NFe.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_NFe.Size = New System.Drawing.Size(735, 565)
        Me.dgv_NFe.TabIndex = 108
        '
        'CD_ID_NFE
        '
        Me.CD_ID_NFE.DataPropertyName = "CD_ID"
        Me.CD_ID_NFE.HeaderText = "CD_ID_NFE"
        Me.CD_ID_NFE.Name = "CD_ID_NFE"
        Me.CD_ID_NFE.Visible = False
        '
        'CD_MATERIAL_NFE
        '
        Me.CD_MATERIAL_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_NFE.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_NFE.DefaultCellStyle = DataGridViewCellStyle7
        Me.CD_MATERIAL_NFE.FillWeight = 10.15228!
        Me.CD_MATERIAL_NFE.HeaderText = "Cód."
        Me.CD_MATERIAL_NFE.Name = "CD_MATERIAL_NFE"
        Me.CD_MATERIAL_NFE.Width = 75
        '
        'DS_MATERIAL_NFE
        '
        Me.DS_MATERIAL_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_NFE.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_NFE.FillWeight = 194.8157!
        Me.DS_MATERIAL_NFE.HeaderText = "Material"
        Me.DS_MATERIAL_NFE.Name = "DS_MATERIAL_NFE"
        '
        'DS_MATERIAL_VINCULADO
        '
        Me.DS_MATERIAL_VINCULADO.DataPropertyName = "DS_MATERIAL_VINCULADO"
        Me.DS_MATERIAL_VINCULADO.HeaderText = "Descrição Complementar"
        Me.DS_MATERIAL_VINCULADO.Name = "DS_MATERIAL_VINCULADO"
        '
        'CD_BARRAS
        '
        Me.CD_BARRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_BARRAS.DataPropertyName = "CD_CODBARRA"
        Me.CD_BARRAS.HeaderText = "Cód. Barras"
        Me.CD_BARRAS.Name = "CD_BARRAS"
        Me.CD_BARRAS.Width = 120
        '
        'CD_NCM_NFE
        '
        Me.CD_NCM_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CD_NCM_NFE.DataPropertyName = "CD_NCM_NFE"
        Me.CD_NCM_NFE.HeaderText = "NCM"
        Me.CD_NCM_NFE.Name = "CD_NCM_NFE"
        '
        'DS_OBS_PRODUTO
        '
        Me.DS_OBS_PRODUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBS_PRODUTO.DataPropertyName = "DS_OBS_PRODUTO"
        Me.DS_OBS_PRODUTO.HeaderText = "Observações"
        Me.DS_OBS_PRODUTO.Name = "DS_OBS_PRODUTO"
        '
        'CD_CME
        '
        Me.CD_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME.DataPropertyName = "CD_CME"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CME.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_CME.HeaderText = "Natureza"
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.Width = 55
        '
        'DS_CME
        '
        Me.DS_CME.DataPropertyName = "DS_CME"
        Me.DS_CME.HeaderText = "DS_CME"
        Me.DS_CME.Name = "DS_CME"
        Me.DS_CME.Visible = False
        '
        'BTN_CME
        '
        Me.BTN_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_CME.DataPropertyName = "BTN_CME"
        Me.BTN_CME.HeaderText = "..."
        Me.BTN_CME.Name = "BTN_CME"
        Me.BTN_CME.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BTN_CME.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BTN_CME.Width = 30
        '
        'CD_UNIDADE_CONVERSAO
        '
        Me.CD_UNIDADE_CONVERSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_UNIDADE_CONVERSAO.DataPropertyName = "CD_UNIDADE_CONVERSAO"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_UNIDADE_CONVERSAO.DefaultCellStyle = DataGridViewCellStyle16
        Me.CD_UNIDADE_CONVERSAO.HeaderText = "Und. Conv."
        Me.CD_UNIDADE_CONVERSAO.Name = "CD_UNIDADE_CONVERSAO"
        Me.CD_UNIDADE_CONVERSAO.Width = 70
        '
        'DS_UNIDADE_CONVERSAO
        '
        Me.DS_UNIDADE_CONVERSAO.DataPropertyName = "DS_UNIDADE_CONVERSAO"
        Me.DS_UNIDADE_CONVERSAO.HeaderText = "DS_UNIDADE_CONVERSAO"
        Me.DS_UNIDADE_CONVERSAO.Name = "DS_UNIDADE_CONVERSAO"
        Me.DS_UNIDADE_CONVERSAO.Visible = False
        '
        'BTN_UNIDADE_CONVERSAO
        '
        Me.BTN_UNIDADE_CONVERSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_UNIDADE_CONVERSAO.DataPropertyName = "BTN_UNIDADE_CONVERSAO"
        Me.BTN_UNIDADE_CONVERSAO.HeaderText = "..."
        Me.BTN_UNIDADE_CONVERSAO.Name = "BTN_UNIDADE_CONVERSAO"
        Me.BTN_UNIDADE_CONVERSAO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BTN_UNIDADE_CONVERSAO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BTN_UNIDADE_CONVERSAO.Width = 30
        '
        'CD_MATERIAL_VINCULADO
        '
        Me.CD_MATERIAL_VINCULADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_VINCULADO.DataPropertyName = "CD_MATERIAL_VINCULADO"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_VINCULADO.DefaultCellStyle = DataGridViewCellStyle17
        Me.CD_MATERIAL_VINCULADO.HeaderText = "Cód. Vinculado"
        Me.CD_MATERIAL_VINCULADO.Name = "CD_MATERIAL_VINCULADO"
        Me.CD_MATERIAL_VINCULADO.Width = 105
        '
        'BTN_LIMPAR_VINCULADO
        '
        Me.BTN_LIMPAR_VINCULADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_LIMPAR_VINCULADO.DataPropertyName = "BTN_LIMPAR_VINCULADO"
        Me.BTN_LIMPAR_VINCULADO.HeaderText = "Limpar"
        Me.BTN_LIMPAR_VINCULADO.Name = "BTN_LIMPAR_VINCULADO"
        Me.BTN_LIMPAR_VINCULADO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BTN_LIMPAR_VINCULADO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BTN_LIMPAR_VINCULADO.Width = 50
        '
        'CD_ORIGEM_NFE
        '
        Me.CD_ORIGEM_NFE.DataPropertyName = "CD_ORIGEM"
        Me.CD_ORIGEM_NFE.HeaderText = "CD_ORIGEM_NFE"
        Me.CD_ORIGEM_NFE.Name = "CD_ORIGEM_NFE"
        Me.CD_ORIGEM_NFE.Visible = False
        '
        'sCPrincipal
        '
        Me.sCPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sCPrincipal.Location = New System.Drawing.Point(0, 125)
        Me.sCPrincipal.Name = "sCPrincipal"
        '
        'sCPrincipal.Panel1
        '
        Me.sCPrincipal.Panel1.Controls.Add(Me.dgv_NFe)
        '
        'sCPrincipal.Panel2
        '
        Me.sCPrincipal.Panel2.Controls.Add(Me.sCPrincipalDireita)
        Me.sCPrincipal.Size = New System.Drawing.Size(1444, 565)
        Me.sCPrincipal.SplitterDistance = 735
        Me.sCPrincipal.TabIndex = 109
        '
        'sCPrincipalDireita
        '
        Me.sCPrincipalDireita.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sCPrincipalDireita.Location = New System.Drawing.Point(0, 0)
        Me.sCPrincipalDireita.Name = "sCPrincipalDireita"
        Me.sCPrincipalDireita.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'sCPrincipalDireita.Panel1
        '
        Me.sCPrincipalDireita.Panel1.Controls.Add(Me.dgv_Produtos)
        '
        'sCPrincipalDireita.Panel2
        '
        Me.sCPrincipalDireita.Panel2.Controls.Add(Me.tab_Principal)
        Me.sCPrincipalDireita.Size = New System.Drawing.Size(705, 565)
        Me.sCPrincipalDireita.SplitterDistance = 360
        Me.sCPrincipalDireita.TabIndex = 109
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ToolTipText = "Verde - POSSUI ESTOQUE    Vermelho - SEM ESTOQUE    Amarelo - ESTOQUE MINIMO"
        Me.DataGridViewImageColumn1.Width = 30
        '
        'DataGridViewImageColumn2
        '
        Me.DataGridViewImageColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewImageColumn2.HeaderText = ""
        Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
        Me.DataGridViewImageColumn2.Width = 30
        '
        'DS_IMAGEM_ESTOQUE
        '
        Me.DS_IMAGEM_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_IMAGEM_ESTOQUE.HeaderText = ""
        Me.DS_IMAGEM_ESTOQUE.Name = "DS_IMAGEM_ESTOQUE"
        Me.DS_IMAGEM_ESTOQUE.ToolTipText = "Verde - POSSUI ESTOQUE    Vermelho - SEM ESTOQUE    Amarelo - ESTOQUE MINIMO"
        Me.DS_IMAGEM_ESTOQUE.Width = 30
        '
        'DS_IMAGEM_ESTOQUE_TOTAL
        '
        Me.DS_IMAGEM_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_IMAGEM_ESTOQUE_TOTAL.HeaderText = ""
        Me.DS_IMAGEM_ESTOQUE_TOTAL.Name = "DS_IMAGEM_ESTOQUE_TOTAL"
        Me.DS_IMAGEM_ESTOQUE_TOTAL.Width = 30
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton1"
        '
        'frm_Importar_NFe_Produtos_Semelhantes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1444, 725)
        Me.Controls.Add(Me.sCPrincipal)
        Me.Controls.Add(Me.pnl_Geral)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Rodape)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frm_Importar_NFe_Produtos_Semelhantes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Validar Produtos - Importação NF-e"
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Geral.ResumeLayout(False)
        Me.pnl_Geral.PerformLayout()
        Me.pnl_Filtros.ResumeLayout(False)
        Me.pnl_Filtros.PerformLayout()
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Estoque_Filial.ResumeLayout(False)
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Estoque_Totais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        CType(Me.navBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.navBar.ResumeLayout(False)
        Me.navBar.PerformLayout()
        Me.mnu_Produtos.ResumeLayout(False)
        CType(Me.dgv_NFe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sCPrincipal.Panel1.ResumeLayout(False)
        Me.sCPrincipal.Panel2.ResumeLayout(False)
        CType(Me.sCPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sCPrincipal.ResumeLayout(False)
        Me.sCPrincipalDireita.Panel1.ResumeLayout(False)
        Me.sCPrincipalDireita.Panel2.ResumeLayout(False)
        CType(Me.sCPrincipalDireita, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sCPrincipalDireita.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
