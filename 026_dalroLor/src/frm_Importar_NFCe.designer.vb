Partial Class frm_Importar_NFCe
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Importar_NFCe))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Importar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.pnlDadosImportacao = New System.Windows.Forms.Panel()
        Me.gb_Importar_Produtos = New System.Windows.Forms.GroupBox()
        Me.txt_Grade_Tributaria = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.btn_Grade_Tributaria = New System.Windows.Forms.Button()
        Me.lbl_Grade_Tributaria = New System.Windows.Forms.Label()
        Me.txt_CME_DUF = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btn_CME_FUF = New System.Windows.Forms.Button()
        Me.lbl_CME_DUF = New System.Windows.Forms.Label()
        Me.txt_CME_FUF = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_CME_DUF = New System.Windows.Forms.Button()
        Me.lbl_CME_FUF = New System.Windows.Forms.Label()
        Me.btn_Importar_Produtos = New System.Windows.Forms.Button()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_Tipo_Item = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_Tipo_Item = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Item = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.txt_dataInicialZen = New System.Windows.Forms.TextBox()
        Me.txt_dataFinalZen = New System.Windows.Forms.TextBox()
        Me.LblTimerZen = New System.Windows.Forms.Label()
        Me.btnConsultaNfceZen = New System.Windows.Forms.Button()
        Me.btnDiretorio = New System.Windows.Forms.Button()
        Me.btnArquivo = New System.Windows.Forms.Button()
        Me.txtCaminhoArquivoDiretorio = New System.Windows.Forms.TextBox()
        Me.labelCaminhoArquivoDiretorio = New System.Windows.Forms.Label()
        Me.grbDadosImportacaoNfce = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbStatusNotaCompra = New System.Windows.Forms.ComboBox()
        Me.txt_Data_Entrada = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbDataEntrada = New System.Windows.Forms.ComboBox()
        Me.lblTabelaContabil = New System.Windows.Forms.Label()
        Me.btnTabelaContabil = New System.Windows.Forms.Button()
        Me.labTabelaContabil = New System.Windows.Forms.Label()
        Me.txtTabelaContabil = New System.Windows.Forms.TextBox()
        Me.lblVendedor = New System.Windows.Forms.Label()
        Me.btnVendedor = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtVendedor = New System.Windows.Forms.TextBox()
        Me.lbl_OBSSped = New System.Windows.Forms.Label()
        Me.btn_OBSSped = New System.Windows.Forms.Button()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txt_OBSSped = New System.Windows.Forms.TextBox()
        Me.txt_TipoDoc = New System.Windows.Forms.TextBox()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lbl_TipoDoc = New System.Windows.Forms.Label()
        Me.btn_TipoDoc = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.dgvNfce = New System.Windows.Forms.DataGridView()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_IMPORTAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SERIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CHAVE_NFCE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.xImportado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.timerPesquisaZen = New System.Windows.Forms.Timer(Me.components)
        Me.dgvProdutosNfce = New System.Windows.Forms.DataGridView()
        Me.CD_ID_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_PRODUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_VINCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_PRODUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CFOP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu_Similares = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnVincularProdutosSemelhantes = New System.Windows.Forms.ToolStripMenuItem()
        Me.bar_Menu.SuspendLayout()
        Me.pnlDadosImportacao.SuspendLayout()
        Me.gb_Importar_Produtos.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grbDadosImportacaoNfce.SuspendLayout()
        CType(Me.dgvNfce, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvProdutosNfce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu_Similares.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Executar, Me.btn_Importar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Todos, Me.btn_Nenhum})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1378, 25)
        Me.bar_Menu.TabIndex = 1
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos"
        '
        'pnlDadosImportacao
        '
        Me.pnlDadosImportacao.Controls.Add(Me.gb_Importar_Produtos)
        Me.pnlDadosImportacao.Controls.Add(Me.GroupBox1)
        Me.pnlDadosImportacao.Controls.Add(Me.btnDiretorio)
        Me.pnlDadosImportacao.Controls.Add(Me.btnArquivo)
        Me.pnlDadosImportacao.Controls.Add(Me.txtCaminhoArquivoDiretorio)
        Me.pnlDadosImportacao.Controls.Add(Me.labelCaminhoArquivoDiretorio)
        Me.pnlDadosImportacao.Controls.Add(Me.grbDadosImportacaoNfce)
        Me.pnlDadosImportacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDadosImportacao.Location = New System.Drawing.Point(0, 25)
        Me.pnlDadosImportacao.Name = "pnlDadosImportacao"
        Me.pnlDadosImportacao.Padding = New System.Windows.Forms.Padding(6, 0, 6, 6)
        Me.pnlDadosImportacao.Size = New System.Drawing.Size(1378, 354)
        Me.pnlDadosImportacao.TabIndex = 2
        '
        'gb_Importar_Produtos
        '
        Me.gb_Importar_Produtos.AutoSize = True
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_Grade_Tributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label69)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Grade_Tributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_Grade_Tributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_CME_DUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label15)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_CME_FUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_CME_DUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_CME_FUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label3)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_CME_DUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_CME_FUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Importar_Produtos)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label6)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_Tipo_Item)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label2)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Tipo_Item)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_Tipo_Item)
        Me.gb_Importar_Produtos.Location = New System.Drawing.Point(703, 30)
        Me.gb_Importar_Produtos.Name = "gb_Importar_Produtos"
        Me.gb_Importar_Produtos.Size = New System.Drawing.Size(663, 241)
        Me.gb_Importar_Produtos.TabIndex = 296
        Me.gb_Importar_Produtos.TabStop = False
        Me.gb_Importar_Produtos.Text = " Dados Importar Produtos "
        '
        'txt_Grade_Tributaria
        '
        Me.txt_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grade_Tributaria.Location = New System.Drawing.Point(127, 115)
        Me.txt_Grade_Tributaria.MaxLength = 9
        Me.txt_Grade_Tributaria.Name = "txt_Grade_Tributaria"
        Me.txt_Grade_Tributaria.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grade_Tributaria.TabIndex = 8
        Me.txt_Grade_Tributaria.Tag = "tag_grade"
        Me.txt_Grade_Tributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(23, 119)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(85, 13)
        Me.Label69.TabIndex = 313
        Me.Label69.Tag = "tag_grade"
        Me.Label69.Text = "Grade Tributária"
        '
        'btn_Grade_Tributaria
        '
        Me.btn_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grade_Tributaria.Location = New System.Drawing.Point(187, 114)
        Me.btn_Grade_Tributaria.Name = "btn_Grade_Tributaria"
        Me.btn_Grade_Tributaria.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grade_Tributaria.TabIndex = 9
        Me.btn_Grade_Tributaria.Tag = "tag_grade"
        Me.btn_Grade_Tributaria.Text = "..."
        Me.btn_Grade_Tributaria.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grade_Tributaria.UseVisualStyleBackColor = True
        '
        'lbl_Grade_Tributaria
        '
        Me.lbl_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grade_Tributaria.Location = New System.Drawing.Point(214, 119)
        Me.lbl_Grade_Tributaria.Name = "lbl_Grade_Tributaria"
        Me.lbl_Grade_Tributaria.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Grade_Tributaria.TabIndex = 314
        Me.lbl_Grade_Tributaria.Text = "GRADE TRIBUTARIA"
        '
        'txt_CME_DUF
        '
        Me.txt_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_DUF.Location = New System.Drawing.Point(127, 91)
        Me.txt_CME_DUF.MaxLength = 9
        Me.txt_CME_DUF.Name = "txt_CME_DUF"
        Me.txt_CME_DUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_DUF.TabIndex = 6
        Me.txt_CME_DUF.Tag = "tag_cme_duf"
        Me.txt_CME_DUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(16, 71)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 309
        Me.Label15.Tag = "tag_cme_fuf"
        Me.Label15.Text = "Natureza Fora UF"
        '
        'btn_CME_FUF
        '
        Me.btn_CME_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_FUF.Location = New System.Drawing.Point(187, 66)
        Me.btn_CME_FUF.Name = "btn_CME_FUF"
        Me.btn_CME_FUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_FUF.TabIndex = 5
        Me.btn_CME_FUF.Tag = "tag_cme_fuf"
        Me.btn_CME_FUF.Text = "..."
        Me.btn_CME_FUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_FUF.UseVisualStyleBackColor = True
        '
        'lbl_CME_DUF
        '
        Me.lbl_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_DUF.Location = New System.Drawing.Point(214, 95)
        Me.lbl_CME_DUF.Name = "lbl_CME_DUF"
        Me.lbl_CME_DUF.Size = New System.Drawing.Size(250, 13)
        Me.lbl_CME_DUF.TabIndex = 310
        Me.lbl_CME_DUF.Text = "CME DENTRO UF"
        '
        'txt_CME_FUF
        '
        Me.txt_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_FUF.Location = New System.Drawing.Point(127, 67)
        Me.txt_CME_FUF.MaxLength = 9
        Me.txt_CME_FUF.Name = "txt_CME_FUF"
        Me.txt_CME_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_FUF.TabIndex = 4
        Me.txt_CME_FUF.Tag = "tag_cme_fuf"
        Me.txt_CME_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 311
        Me.Label3.Tag = "tag_cme_duf"
        Me.Label3.Text = "Natureza Dentro UF"
        '
        'btn_CME_DUF
        '
        Me.btn_CME_DUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_DUF.Location = New System.Drawing.Point(187, 90)
        Me.btn_CME_DUF.Name = "btn_CME_DUF"
        Me.btn_CME_DUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_DUF.TabIndex = 7
        Me.btn_CME_DUF.Tag = "tag_cme_duf"
        Me.btn_CME_DUF.Text = "..."
        Me.btn_CME_DUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_DUF.UseVisualStyleBackColor = True
        '
        'lbl_CME_FUF
        '
        Me.lbl_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_FUF.Location = New System.Drawing.Point(214, 71)
        Me.lbl_CME_FUF.Name = "lbl_CME_FUF"
        Me.lbl_CME_FUF.Size = New System.Drawing.Size(250, 13)
        Me.lbl_CME_FUF.TabIndex = 312
        Me.lbl_CME_FUF.Text = "CME FORA UF"
        '
        'btn_Importar_Produtos
        '
        Me.btn_Importar_Produtos.Location = New System.Drawing.Point(127, 142)
        Me.btn_Importar_Produtos.Name = "btn_Importar_Produtos"
        Me.btn_Importar_Produtos.Size = New System.Drawing.Size(195, 23)
        Me.btn_Importar_Produtos.TabIndex = 10
        Me.btn_Importar_Produtos.Text = "Cadastrar Produtos Selecionados"
        Me.btn_Importar_Produtos.UseVisualStyleBackColor = True
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(127, 19)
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
        Me.Label6.Location = New System.Drawing.Point(46, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "SubGrupo"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(187, 19)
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
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(214, 24)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(250, 13)
        Me.lbl_SubGrupo.TabIndex = 72
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'txt_Tipo_Item
        '
        Me.txt_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Item.Location = New System.Drawing.Point(127, 43)
        Me.txt_Tipo_Item.MaxLength = 9
        Me.txt_Tipo_Item.Name = "txt_Tipo_Item"
        Me.txt_Tipo_Item.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Item.TabIndex = 2
        Me.txt_Tipo_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(46, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Tipo Item"
        '
        'btn_Tipo_Item
        '
        Me.btn_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Item.Location = New System.Drawing.Point(187, 42)
        Me.btn_Tipo_Item.Name = "btn_Tipo_Item"
        Me.btn_Tipo_Item.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Item.TabIndex = 3
        Me.btn_Tipo_Item.Text = "..."
        Me.btn_Tipo_Item.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Item.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Item
        '
        Me.lbl_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Item.Location = New System.Drawing.Point(214, 47)
        Me.lbl_Tipo_Item.Name = "lbl_Tipo_Item"
        Me.lbl_Tipo_Item.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Tipo_Item.TabIndex = 74
        Me.lbl_Tipo_Item.Text = "TIPO ITEM"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lab_DtInicial)
        Me.GroupBox1.Controls.Add(Me.lab_DtFinal)
        Me.GroupBox1.Controls.Add(Me.txt_dataInicialZen)
        Me.GroupBox1.Controls.Add(Me.txt_dataFinalZen)
        Me.GroupBox1.Controls.Add(Me.LblTimerZen)
        Me.GroupBox1.Controls.Add(Me.btnConsultaNfceZen)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 270)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(691, 78)
        Me.GroupBox1.TabIndex = 295
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Importação ZEN"
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(35, 23)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(90, 13)
        Me.lab_DtInicial.TabIndex = 303
        Me.lab_DtInicial.Text = "Data de Consulta"
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(238, 23)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(13, 13)
        Me.lab_DtFinal.TabIndex = 304
        Me.lab_DtFinal.Text = "à"
        '
        'txt_dataInicialZen
        '
        Me.txt_dataInicialZen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dataInicialZen.Location = New System.Drawing.Point(144, 19)
        Me.txt_dataInicialZen.MaxLength = 10
        Me.txt_dataInicialZen.Name = "txt_dataInicialZen"
        Me.txt_dataInicialZen.Size = New System.Drawing.Size(86, 21)
        Me.txt_dataInicialZen.TabIndex = 301
        Me.txt_dataInicialZen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_dataFinalZen
        '
        Me.txt_dataFinalZen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dataFinalZen.Location = New System.Drawing.Point(257, 19)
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
        Me.LblTimerZen.Location = New System.Drawing.Point(271, 47)
        Me.LblTimerZen.Name = "LblTimerZen"
        Me.LblTimerZen.Size = New System.Drawing.Size(51, 13)
        Me.LblTimerZen.TabIndex = 300
        Me.LblTimerZen.Text = "Liberado!"
        '
        'btnConsultaNfceZen
        '
        Me.btnConsultaNfceZen.Location = New System.Drawing.Point(143, 42)
        Me.btnConsultaNfceZen.Name = "btnConsultaNfceZen"
        Me.btnConsultaNfceZen.Size = New System.Drawing.Size(122, 23)
        Me.btnConsultaNfceZen.TabIndex = 299
        Me.btnConsultaNfceZen.Text = "Pesquisar NFC-e Zen"
        Me.btnConsultaNfceZen.UseVisualStyleBackColor = True
        '
        'btnDiretorio
        '
        Me.btnDiretorio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDiretorio.Location = New System.Drawing.Point(721, 3)
        Me.btnDiretorio.Name = "btnDiretorio"
        Me.btnDiretorio.Size = New System.Drawing.Size(25, 23)
        Me.btnDiretorio.TabIndex = 4
        Me.btnDiretorio.Text = "..."
        Me.btnDiretorio.UseVisualStyleBackColor = True
        '
        'btnArquivo
        '
        Me.btnArquivo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArquivo.Location = New System.Drawing.Point(697, 3)
        Me.btnArquivo.Name = "btnArquivo"
        Me.btnArquivo.Size = New System.Drawing.Size(25, 23)
        Me.btnArquivo.TabIndex = 3
        Me.btnArquivo.Text = "..."
        Me.btnArquivo.UseVisualStyleBackColor = True
        '
        'txtCaminhoArquivoDiretorio
        '
        Me.txtCaminhoArquivoDiretorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCaminhoArquivoDiretorio.Location = New System.Drawing.Point(150, 4)
        Me.txtCaminhoArquivoDiretorio.Name = "txtCaminhoArquivoDiretorio"
        Me.txtCaminhoArquivoDiretorio.Size = New System.Drawing.Size(547, 21)
        Me.txtCaminhoArquivoDiretorio.TabIndex = 2
        '
        'labelCaminhoArquivoDiretorio
        '
        Me.labelCaminhoArquivoDiretorio.AutoSize = True
        Me.labelCaminhoArquivoDiretorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCaminhoArquivoDiretorio.Location = New System.Drawing.Point(10, 8)
        Me.labelCaminhoArquivoDiretorio.Name = "labelCaminhoArquivoDiretorio"
        Me.labelCaminhoArquivoDiretorio.Size = New System.Drawing.Size(122, 13)
        Me.labelCaminhoArquivoDiretorio.TabIndex = 292
        Me.labelCaminhoArquivoDiretorio.Text = "Arquivo NFC-e/Diretório"
        '
        'grbDadosImportacaoNfce
        '
        Me.grbDadosImportacaoNfce.Controls.Add(Me.Label1)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.cmbStatusNotaCompra)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.txt_Data_Entrada)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.Label8)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.cmbDataEntrada)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.lblTabelaContabil)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.btnTabelaContabil)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.labTabelaContabil)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.txtTabelaContabil)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.lblVendedor)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.btnVendedor)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.Label18)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.txtVendedor)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.lbl_OBSSped)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.btn_OBSSped)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.Label38)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.txt_OBSSped)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.txt_TipoDoc)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.txt_CME)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.Label5)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.btn_CME)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.lbl_CME)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.lbl_FrPagto)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.btn_FrPagto)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.txt_FrPagto)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.lbl_Carteira)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.btn_Carteira)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.Label17)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.txt_Carteira)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.Label19)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.lbl_TipoDoc)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.btn_TipoDoc)
        Me.grbDadosImportacaoNfce.Controls.Add(Me.Label12)
        Me.grbDadosImportacaoNfce.Location = New System.Drawing.Point(6, 30)
        Me.grbDadosImportacaoNfce.Name = "grbDadosImportacaoNfce"
        Me.grbDadosImportacaoNfce.Size = New System.Drawing.Size(691, 241)
        Me.grbDadosImportacaoNfce.TabIndex = 5
        Me.grbDadosImportacaoNfce.TabStop = False
        Me.grbDadosImportacaoNfce.Text = "Dados Importar NFC-e"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(28, 214)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 322
        Me.Label1.Text = "Status NF Entrada"
        '
        'cmbStatusNotaCompra
        '
        Me.cmbStatusNotaCompra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStatusNotaCompra.Enabled = False
        Me.cmbStatusNotaCompra.FormattingEnabled = True
        Me.cmbStatusNotaCompra.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbStatusNotaCompra.Items.AddRange(New Object() {"Faturado", "Pendente"})
        Me.cmbStatusNotaCompra.Location = New System.Drawing.Point(144, 211)
        Me.cmbStatusNotaCompra.Name = "cmbStatusNotaCompra"
        Me.cmbStatusNotaCompra.Size = New System.Drawing.Size(85, 21)
        Me.cmbStatusNotaCompra.TabIndex = 321
        '
        'txt_Data_Entrada
        '
        Me.txt_Data_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Data_Entrada.Location = New System.Drawing.Point(351, 187)
        Me.txt_Data_Entrada.MaxLength = 10
        Me.txt_Data_Entrada.Name = "txt_Data_Entrada"
        Me.txt_Data_Entrada.Size = New System.Drawing.Size(86, 21)
        Me.txt_Data_Entrada.TabIndex = 320
        Me.txt_Data_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(37, 190)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 13)
        Me.Label8.TabIndex = 319
        Me.Label8.Text = "Data de Entrada"
        '
        'cmbDataEntrada
        '
        Me.cmbDataEntrada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataEntrada.FormattingEnabled = True
        Me.cmbDataEntrada.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbDataEntrada.Items.AddRange(New Object() {"0 - Data Entrada do XML", "1 - Data Atual", "2 - Data Entrada Retroativa"})
        Me.cmbDataEntrada.Location = New System.Drawing.Point(144, 187)
        Me.cmbDataEntrada.Name = "cmbDataEntrada"
        Me.cmbDataEntrada.Size = New System.Drawing.Size(201, 21)
        Me.cmbDataEntrada.TabIndex = 318
        '
        'lblTabelaContabil
        '
        Me.lblTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaContabil.Location = New System.Drawing.Point(231, 167)
        Me.lblTabelaContabil.Name = "lblTabelaContabil"
        Me.lblTabelaContabil.Size = New System.Drawing.Size(250, 13)
        Me.lblTabelaContabil.TabIndex = 317
        Me.lblTabelaContabil.Text = "TABELA CONTÁBIL"
        '
        'btnTabelaContabil
        '
        Me.btnTabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabil.Location = New System.Drawing.Point(204, 162)
        Me.btnTabelaContabil.Name = "btnTabelaContabil"
        Me.btnTabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabil.TabIndex = 315
        Me.btnTabelaContabil.Text = "..."
        Me.btnTabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabil.UseVisualStyleBackColor = True
        '
        'labTabelaContabil
        '
        Me.labTabelaContabil.AutoSize = True
        Me.labTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTabelaContabil.Location = New System.Drawing.Point(41, 168)
        Me.labTabelaContabil.Name = "labTabelaContabil"
        Me.labTabelaContabil.Size = New System.Drawing.Size(81, 13)
        Me.labTabelaContabil.TabIndex = 316
        Me.labTabelaContabil.Text = "Tabela Contábil"
        '
        'txtTabelaContabil
        '
        Me.txtTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaContabil.Location = New System.Drawing.Point(144, 163)
        Me.txtTabelaContabil.Name = "txtTabelaContabil"
        Me.txtTabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaContabil.TabIndex = 314
        Me.txtTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblVendedor
        '
        Me.lblVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendedor.Location = New System.Drawing.Point(231, 143)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(250, 13)
        Me.lblVendedor.TabIndex = 306
        Me.lblVendedor.Text = "VENDEDOR"
        '
        'btnVendedor
        '
        Me.btnVendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVendedor.Location = New System.Drawing.Point(204, 138)
        Me.btnVendedor.Name = "btnVendedor"
        Me.btnVendedor.Size = New System.Drawing.Size(25, 23)
        Me.btnVendedor.TabIndex = 304
        Me.btnVendedor.Text = "..."
        Me.btnVendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnVendedor.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(69, 144)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 13)
        Me.Label18.TabIndex = 305
        Me.Label18.Text = "Vendedor"
        '
        'txtVendedor
        '
        Me.txtVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVendedor.Location = New System.Drawing.Point(144, 139)
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Size = New System.Drawing.Size(60, 21)
        Me.txtVendedor.TabIndex = 303
        Me.txtVendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_OBSSped
        '
        Me.lbl_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OBSSped.Location = New System.Drawing.Point(230, 119)
        Me.lbl_OBSSped.Name = "lbl_OBSSped"
        Me.lbl_OBSSped.Size = New System.Drawing.Size(250, 13)
        Me.lbl_OBSSped.TabIndex = 282
        Me.lbl_OBSSped.Text = "OBSERVACAO"
        '
        'btn_OBSSped
        '
        Me.btn_OBSSped.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OBSSped.Location = New System.Drawing.Point(204, 114)
        Me.btn_OBSSped.Name = "btn_OBSSped"
        Me.btn_OBSSped.Size = New System.Drawing.Size(25, 23)
        Me.btn_OBSSped.TabIndex = 280
        Me.btn_OBSSped.Tag = "tag_obssped"
        Me.btn_OBSSped.Text = "..."
        Me.btn_OBSSped.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_OBSSped.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(57, 119)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(65, 13)
        Me.Label38.TabIndex = 281
        Me.Label38.Tag = "tag_obssped"
        Me.Label38.Text = "Observação"
        '
        'txt_OBSSped
        '
        Me.txt_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSSped.Location = New System.Drawing.Point(144, 115)
        Me.txt_OBSSped.MaxLength = 7
        Me.txt_OBSSped.Name = "txt_OBSSped"
        Me.txt_OBSSped.Size = New System.Drawing.Size(60, 21)
        Me.txt_OBSSped.TabIndex = 279
        Me.txt_OBSSped.Tag = "tag_obssped"
        Me.txt_OBSSped.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_TipoDoc
        '
        Me.txt_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc.Location = New System.Drawing.Point(144, 19)
        Me.txt_TipoDoc.Name = "txt_TipoDoc"
        Me.txt_TipoDoc.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoDoc.TabIndex = 123
        Me.txt_TipoDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(144, 91)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 129
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(64, 95)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 131
        Me.Label5.Text = "Natureza"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(204, 90)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 130
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'lbl_CME
        '
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(230, 95)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(250, 13)
        Me.lbl_CME.TabIndex = 132
        Me.lbl_CME.Text = "NATUREZA ESTOQUE"
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(231, 71)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(250, 13)
        Me.lbl_FrPagto.TabIndex = 136
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(204, 66)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 128
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(144, 67)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 127
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(231, 47)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Carteira.TabIndex = 134
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(204, 42)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 126
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(69, 47)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 133
        Me.Label17.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(144, 43)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 125
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(11, 71)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(111, 13)
        Me.Label19.TabIndex = 135
        Me.Label19.Text = "Forma Pagamento"
        '
        'lbl_TipoDoc
        '
        Me.lbl_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoDoc.Location = New System.Drawing.Point(230, 23)
        Me.lbl_TipoDoc.Name = "lbl_TipoDoc"
        Me.lbl_TipoDoc.Size = New System.Drawing.Size(250, 13)
        Me.lbl_TipoDoc.TabIndex = 137
        Me.lbl_TipoDoc.Text = "TIPO DE DOCUMENTO"
        '
        'btn_TipoDoc
        '
        Me.btn_TipoDoc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoDoc.Location = New System.Drawing.Point(204, 18)
        Me.btn_TipoDoc.Name = "btn_TipoDoc"
        Me.btn_TipoDoc.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoDoc.TabIndex = 124
        Me.btn_TipoDoc.TabStop = False
        Me.btn_TipoDoc.Text = "..."
        Me.btn_TipoDoc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoDoc.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(23, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(99, 13)
        Me.Label12.TabIndex = 138
        Me.Label12.Text = "Tipo Documento"
        '
        'dgvNfce
        '
        Me.dgvNfce.AllowUserToAddRows = False
        Me.dgvNfce.AllowUserToDeleteRows = False
        Me.dgvNfce.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvNfce.BackgroundColor = System.Drawing.Color.White
        Me.dgvNfce.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNfce.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID, Me.X_IMPORTAR, Me.NR_DOCUMENTO, Me.DS_FORNECEDOR, Me.DS_SERIE, Me.NR_CHAVE_NFCE, Me.DT_EMISSAO, Me.VL_TOTAL, Me.xImportado, Me.NR_CPFCNPJ})
        Me.dgvNfce.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgvNfce.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvNfce.Location = New System.Drawing.Point(0, 379)
        Me.dgvNfce.MultiSelect = False
        Me.dgvNfce.Name = "dgvNfce"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvNfce.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvNfce.RowTemplate.Height = 16
        Me.dgvNfce.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNfce.Size = New System.Drawing.Size(1378, 299)
        Me.dgvNfce.TabIndex = 3
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "Id"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Visible = False
        '
        'X_IMPORTAR
        '
        Me.X_IMPORTAR.DataPropertyName = "X_IMPORTAR"
        Me.X_IMPORTAR.FillWeight = 16.90583!
        Me.X_IMPORTAR.HeaderText = "Importar"
        Me.X_IMPORTAR.Name = "X_IMPORTAR"
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.FillWeight = 40.0!
        Me.NR_DOCUMENTO.HeaderText = "Nr. Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        '
        'DS_FORNECEDOR
        '
        Me.DS_FORNECEDOR.DataPropertyName = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.FillWeight = 60.0!
        Me.DS_FORNECEDOR.HeaderText = "Fornecedor"
        Me.DS_FORNECEDOR.Name = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.ReadOnly = True
        '
        'DS_SERIE
        '
        Me.DS_SERIE.DataPropertyName = "DS_SERIE"
        Me.DS_SERIE.FillWeight = 25.0!
        Me.DS_SERIE.HeaderText = "Série"
        Me.DS_SERIE.Name = "DS_SERIE"
        Me.DS_SERIE.ReadOnly = True
        '
        'NR_CHAVE_NFCE
        '
        Me.NR_CHAVE_NFCE.DataPropertyName = "NR_CHAVE_NFCE"
        Me.NR_CHAVE_NFCE.FillWeight = 65.0!
        Me.NR_CHAVE_NFCE.HeaderText = "Chave"
        Me.NR_CHAVE_NFCE.Name = "NR_CHAVE_NFCE"
        Me.NR_CHAVE_NFCE.ReadOnly = True
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        Me.DT_EMISSAO.FillWeight = 54.18718!
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        Me.VL_TOTAL.FillWeight = 54.18718!
        Me.VL_TOTAL.HeaderText = "Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        '
        'xImportado
        '
        Me.xImportado.DataPropertyName = "xImportado"
        Me.xImportado.FillWeight = 15.0!
        Me.xImportado.HeaderText = "Importado"
        Me.xImportado.Name = "xImportado"
        Me.xImportado.ReadOnly = True
        '
        'NR_CPFCNPJ
        '
        Me.NR_CPFCNPJ.DataPropertyName = "NR_CPFCNPJ"
        Me.NR_CPFCNPJ.HeaderText = "CPFCNPJ"
        Me.NR_CPFCNPJ.Name = "NR_CPFCNPJ"
        Me.NR_CPFCNPJ.Visible = False
        '
        'timerPesquisaZen
        '
        Me.timerPesquisaZen.Interval = 1
        '
        'dgvProdutosNfce
        '
        Me.dgvProdutosNfce.AllowUserToAddRows = False
        Me.dgvProdutosNfce.AllowUserToDeleteRows = False
        Me.dgvProdutosNfce.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvProdutosNfce.BackgroundColor = System.Drawing.Color.White
        Me.dgvProdutosNfce.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProdutosNfce.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID_ITEM, Me.CD_ITEM_PRODUTO, Me.CD_MATERIAL, Me.CD_MATERIAL_VINCULADO, Me.DS_MATERIAL, Me.VL_TOTAL_PRODUTO, Me.DS_UNIDADE, Me.DS_CFOP})
        Me.dgvProdutosNfce.ContextMenuStrip = Me.bar_Menu_Similares
        Me.dgvProdutosNfce.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProdutosNfce.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvProdutosNfce.Location = New System.Drawing.Point(0, 678)
        Me.dgvProdutosNfce.Name = "dgvProdutosNfce"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvProdutosNfce.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvProdutosNfce.RowTemplate.Height = 16
        Me.dgvProdutosNfce.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProdutosNfce.Size = New System.Drawing.Size(1378, 121)
        Me.dgvProdutosNfce.TabIndex = 4
        '
        'CD_ID_ITEM
        '
        Me.CD_ID_ITEM.DataPropertyName = "CD_ID"
        Me.CD_ID_ITEM.HeaderText = "Id"
        Me.CD_ID_ITEM.Name = "CD_ID_ITEM"
        Me.CD_ID_ITEM.ReadOnly = True
        Me.CD_ID_ITEM.Visible = False
        '
        'CD_ITEM_PRODUTO
        '
        Me.CD_ITEM_PRODUTO.DataPropertyName = "CD_ITEM"
        Me.CD_ITEM_PRODUTO.FillWeight = 50.0!
        Me.CD_ITEM_PRODUTO.HeaderText = "Item"
        Me.CD_ITEM_PRODUTO.Name = "CD_ITEM_PRODUTO"
        Me.CD_ITEM_PRODUTO.ReadOnly = True
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL.FillWeight = 80.0!
        Me.CD_MATERIAL.HeaderText = "Cód. Material"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        '
        'CD_MATERIAL_VINCULADO
        '
        Me.CD_MATERIAL_VINCULADO.DataPropertyName = "CD_MATERIAL_VINCULADO"
        Me.CD_MATERIAL_VINCULADO.FillWeight = 80.0!
        Me.CD_MATERIAL_VINCULADO.HeaderText = "Cód. Material Vinculado"
        Me.CD_MATERIAL_VINCULADO.Name = "CD_MATERIAL_VINCULADO"
        Me.CD_MATERIAL_VINCULADO.ReadOnly = True
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.FillWeight = 260.0!
        Me.DS_MATERIAL.HeaderText = "Descrição"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'VL_TOTAL_PRODUTO
        '
        Me.VL_TOTAL_PRODUTO.DataPropertyName = "VL_TOTAL"
        Me.VL_TOTAL_PRODUTO.HeaderText = "Valor"
        Me.VL_TOTAL_PRODUTO.Name = "VL_TOTAL_PRODUTO"
        Me.VL_TOTAL_PRODUTO.ReadOnly = True
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        Me.DS_UNIDADE.FillWeight = 60.0!
        Me.DS_UNIDADE.HeaderText = "Unidade Medida"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.ReadOnly = True
        '
        'DS_CFOP
        '
        Me.DS_CFOP.DataPropertyName = "DS_CFOP"
        Me.DS_CFOP.FillWeight = 90.0!
        Me.DS_CFOP.HeaderText = "CFOP"
        Me.DS_CFOP.Name = "DS_CFOP"
        Me.DS_CFOP.ReadOnly = True
        '
        'bar_Menu_Similares
        '
        Me.bar_Menu_Similares.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.bar_Menu_Similares.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnVincularProdutosSemelhantes})
        Me.bar_Menu_Similares.Name = "bar_Menu_Similares"
        Me.bar_Menu_Similares.Size = New System.Drawing.Size(294, 26)
        '
        'btnVincularProdutosSemelhantes
        '
        Me.btnVincularProdutosSemelhantes.Name = "btnVincularProdutosSemelhantes"
        Me.btnVincularProdutosSemelhantes.Size = New System.Drawing.Size(293, 22)
        Me.btnVincularProdutosSemelhantes.Text = "Vincular - Serviços Semelhantes/Similares"
        '
        'frm_Importar_NFCe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1378, 799)
        Me.Controls.Add(Me.dgvProdutosNfce)
        Me.Controls.Add(Me.dgvNfce)
        Me.Controls.Add(Me.pnlDadosImportacao)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frm_Importar_NFCe"
        Me.Text = "Importar Dados NFC-e"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnlDadosImportacao.ResumeLayout(False)
        Me.pnlDadosImportacao.PerformLayout()
        Me.gb_Importar_Produtos.ResumeLayout(False)
        Me.gb_Importar_Produtos.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grbDadosImportacaoNfce.ResumeLayout(False)
        Me.grbDadosImportacaoNfce.PerformLayout()
        CType(Me.dgvNfce, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvProdutosNfce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu_Similares.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
