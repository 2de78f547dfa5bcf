Partial Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Importar_NFe))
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
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Importar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Download_NFE = New System.Windows.Forms.ToolStripButton()
        Me.btn_Manifestar_NFE = New System.Windows.Forms.ToolStripButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.txtNumeroDocumento = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pnl_ContaGerencial = New System.Windows.Forms.Panel()
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
        Me.pnlObra = New System.Windows.Forms.Panel()
        Me.txtObra = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnObra = New System.Windows.Forms.Button()
        Me.lblObra = New System.Windows.Forms.Label()
        Me.pnl_CentrodeCusto = New System.Windows.Forms.Panel()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblVendedor = New System.Windows.Forms.Label()
        Me.btnVendedor = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtVendedor = New System.Windows.Forms.TextBox()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.txt_dataInicialZen = New System.Windows.Forms.TextBox()
        Me.txt_dataFinalZen = New System.Windows.Forms.TextBox()
        Me.LblTimerZen = New System.Windows.Forms.Label()
        Me.txt_Data_Entrada = New System.Windows.Forms.TextBox()
        Me.btnConsultaNfeZen = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblTabelaContabil = New System.Windows.Forms.Label()
        Me.btnTabelaContabil = New System.Windows.Forms.Button()
        Me.labTabelaContabil = New System.Windows.Forms.Label()
        Me.txtTabelaContabil = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbDataEntrada = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbStatusNotaCompra = New System.Windows.Forms.ComboBox()
        Me.cmb_GerarFinanceiro = New System.Windows.Forms.ComboBox()
        Me.txt_SerieNF = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbl_SerieNF = New System.Windows.Forms.Label()
        Me.btn_SerieNF = New System.Windows.Forms.Button()
        Me.txt_TipoDoc = New System.Windows.Forms.TextBox()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.lbl_OBSSped = New System.Windows.Forms.Label()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.btn_OBSSped = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_OBSSped = New System.Windows.Forms.TextBox()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_Almoxarifado = New System.Windows.Forms.Label()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Almoxarifado = New System.Windows.Forms.Button()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lab_Almoxarifado = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Almoxarifado = New System.Windows.Forms.TextBox()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lab_Lote = New System.Windows.Forms.Label()
        Me.lbl_TipoDoc = New System.Windows.Forms.Label()
        Me.lbl_Lote = New System.Windows.Forms.Label()
        Me.btn_TipoDoc = New System.Windows.Forms.Button()
        Me.btn_Lote = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.btn_Diretorio_XML = New System.Windows.Forms.Button()
        Me.txt_Chave_NFE = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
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
        Me.btn_Arquivo_XML = New System.Windows.Forms.Button()
        Me.ed_ArquivoXML = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.bar_Menu_NFe = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Destino_Compras = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Destino_Outras = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Destino_Faturamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgv_Produtos = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_VINCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CODBARRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CFOP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NCM_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CHAVE_NFE_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu_Similares = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_Vincular_Produtos_Semelhantes = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Vincular_Produtos_Semelhantes_Selecionados = New System.Windows.Forms.ToolStripMenuItem()
        Me.timerPesquisaZen = New System.Windows.Forms.Timer(Me.components)
        Me.toolTipAvisoZen = New System.Windows.Forms.ToolTip(Me.components)
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.X_IMPORTAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DS_DESTINO = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Lancamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCodigoPortador = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPortador = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnPortador = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colOrdemCompra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnOrdemCompra = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.xNomeDestinatario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.xUFDestinatario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CHAVE_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpNF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.indPag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.xmlNFe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.xImportado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_XML = New System.Windows.Forms.DataGridViewImageColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnl_ContaGerencial.SuspendLayout()
        Me.pnlObra.SuspendLayout()
        Me.pnl_CentrodeCusto.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gb_Importar_Produtos.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu_NFe.SuspendLayout()
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu_Similares.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Executar, Me.btn_Importar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Download_NFE, Me.btn_Manifestar_NFE, Me.btn_Todos, Me.btn_Nenhum})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1410, 25)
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Download_NFE
        '
        Me.btn_Download_NFE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Download_NFE.Image = CType(resources.GetObject("btn_Download_NFE.Image"), System.Drawing.Image)
        Me.btn_Download_NFE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Download_NFE.Name = "btn_Download_NFE"
        Me.btn_Download_NFE.Size = New System.Drawing.Size(23, 22)
        Me.btn_Download_NFE.Text = "Download XML NF-e"
        '
        'btn_Manifestar_NFE
        '
        Me.btn_Manifestar_NFE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Manifestar_NFE.Image = CType(resources.GetObject("btn_Manifestar_NFE.Image"), System.Drawing.Image)
        Me.btn_Manifestar_NFE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Manifestar_NFE.Name = "btn_Manifestar_NFE"
        Me.btn_Manifestar_NFE.Size = New System.Drawing.Size(23, 22)
        Me.btn_Manifestar_NFE.Text = "Manifestar NF-e"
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.btn_Diretorio_XML)
        Me.Panel1.Controls.Add(Me.txt_Chave_NFE)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.gb_Importar_Produtos)
        Me.Panel1.Controls.Add(Me.btn_Arquivo_XML)
        Me.Panel1.Controls.Add(Me.ed_ArquivoXML)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1410, 422)
        Me.Panel1.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txt_Entidade)
        Me.GroupBox3.Controls.Add(Me.lbl_Entidade)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.btn_Entidade)
        Me.GroupBox3.Controls.Add(Me.txtNumeroDocumento)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Location = New System.Drawing.Point(516, 310)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(672, 74)
        Me.GroupBox3.TabIndex = 319
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Filtros de importação"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(124, 20)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 192
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(213, 24)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 194
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(56, 23)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 13)
        Me.Label16.TabIndex = 195
        Me.Label16.Text = "Entidade"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(184, 19)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 193
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'txtNumeroDocumento
        '
        Me.txtNumeroDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroDocumento.Location = New System.Drawing.Point(124, 45)
        Me.txtNumeroDocumento.Name = "txtNumeroDocumento"
        Me.txtNumeroDocumento.Size = New System.Drawing.Size(85, 21)
        Me.txtNumeroDocumento.TabIndex = 8
        Me.txtNumeroDocumento.Tag = "tag_lote"
        Me.txtNumeroDocumento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(26, 48)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(79, 13)
        Me.Label21.TabIndex = 191
        Me.Label21.Text = "Nr. Documento"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pnl_ContaGerencial)
        Me.GroupBox2.Controls.Add(Me.pnlObra)
        Me.GroupBox2.Controls.Add(Me.pnl_CentrodeCusto)
        Me.GroupBox2.Location = New System.Drawing.Point(513, 208)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(675, 100)
        Me.GroupBox2.TabIndex = 318
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Custos"
        '
        'pnl_ContaGerencial
        '
        Me.pnl_ContaGerencial.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.pnl_ContaGerencial.Controls.Add(Me.btn_Conta_Gerencial)
        Me.pnl_ContaGerencial.Controls.Add(Me.Label44)
        Me.pnl_ContaGerencial.Controls.Add(Me.txt_Conta_Gerencial)
        Me.pnl_ContaGerencial.Location = New System.Drawing.Point(3, 20)
        Me.pnl_ContaGerencial.Name = "pnl_ContaGerencial"
        Me.pnl_ContaGerencial.Size = New System.Drawing.Size(666, 24)
        Me.pnl_ContaGerencial.TabIndex = 315
        Me.pnl_ContaGerencial.Tag = "tag_ContaGerencial"
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(211, 6)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 127
        Me.lbl_Conta_Gerencial.Tag = "tag_ContaGerencial"
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(184, 1)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 126
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Tag = "tag_ContaGerencial"
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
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
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(124, 2)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 125
        Me.txt_Conta_Gerencial.Tag = "tag_ContaGerencial"
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlObra
        '
        Me.pnlObra.Controls.Add(Me.txtObra)
        Me.pnlObra.Controls.Add(Me.Label11)
        Me.pnlObra.Controls.Add(Me.btnObra)
        Me.pnlObra.Controls.Add(Me.lblObra)
        Me.pnlObra.Location = New System.Drawing.Point(3, 68)
        Me.pnlObra.Name = "pnlObra"
        Me.pnlObra.Size = New System.Drawing.Size(666, 24)
        Me.pnlObra.TabIndex = 317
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
        'pnl_CentrodeCusto
        '
        Me.pnl_CentrodeCusto.Controls.Add(Me.txt_Centro_Custo)
        Me.pnl_CentrodeCusto.Controls.Add(Me.Label9)
        Me.pnl_CentrodeCusto.Controls.Add(Me.btn_Centro_Custo)
        Me.pnl_CentrodeCusto.Controls.Add(Me.lbl_Centro_Custo)
        Me.pnl_CentrodeCusto.Location = New System.Drawing.Point(3, 44)
        Me.pnl_CentrodeCusto.Name = "pnl_CentrodeCusto"
        Me.pnl_CentrodeCusto.Size = New System.Drawing.Size(666, 24)
        Me.pnl_CentrodeCusto.TabIndex = 316
        Me.pnl_CentrodeCusto.Tag = "tag_CentrodeCusto"
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(124, 2)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 53
        Me.txt_Centro_Custo.Tag = "tag_CentrodeCusto"
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(184, 1)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 54
        Me.btn_Centro_Custo.Tag = "tag_CentrodeCusto"
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(211, 6)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 55
        Me.lbl_Centro_Custo.Tag = "tag_CentrodeCusto"
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        Me.lbl_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblVendedor)
        Me.GroupBox1.Controls.Add(Me.btnVendedor)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.txtVendedor)
        Me.GroupBox1.Controls.Add(Me.lab_DtInicial)
        Me.GroupBox1.Controls.Add(Me.lab_DtFinal)
        Me.GroupBox1.Controls.Add(Me.txt_dataInicialZen)
        Me.GroupBox1.Controls.Add(Me.txt_dataFinalZen)
        Me.GroupBox1.Controls.Add(Me.LblTimerZen)
        Me.GroupBox1.Controls.Add(Me.txt_Data_Entrada)
        Me.GroupBox1.Controls.Add(Me.btnConsultaNfeZen)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.lblTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.btnTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.labTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.txtTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cmbDataEntrada)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.cmbStatusNotaCompra)
        Me.GroupBox1.Controls.Add(Me.cmb_GerarFinanceiro)
        Me.GroupBox1.Controls.Add(Me.txt_SerieNF)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.lbl_SerieNF)
        Me.GroupBox1.Controls.Add(Me.btn_SerieNF)
        Me.GroupBox1.Controls.Add(Me.txt_TipoDoc)
        Me.GroupBox1.Controls.Add(Me.txt_CME)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btn_CME)
        Me.GroupBox1.Controls.Add(Me.lbl_OBSSped)
        Me.GroupBox1.Controls.Add(Me.lbl_CME)
        Me.GroupBox1.Controls.Add(Me.btn_OBSSped)
        Me.GroupBox1.Controls.Add(Me.lbl_FrPagto)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.btn_FrPagto)
        Me.GroupBox1.Controls.Add(Me.txt_OBSSped)
        Me.GroupBox1.Controls.Add(Me.txt_FrPagto)
        Me.GroupBox1.Controls.Add(Me.lbl_Almoxarifado)
        Me.GroupBox1.Controls.Add(Me.lbl_Carteira)
        Me.GroupBox1.Controls.Add(Me.btn_Almoxarifado)
        Me.GroupBox1.Controls.Add(Me.btn_Carteira)
        Me.GroupBox1.Controls.Add(Me.lab_Almoxarifado)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.txt_Almoxarifado)
        Me.GroupBox1.Controls.Add(Me.txt_Carteira)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.lab_Lote)
        Me.GroupBox1.Controls.Add(Me.lbl_TipoDoc)
        Me.GroupBox1.Controls.Add(Me.lbl_Lote)
        Me.GroupBox1.Controls.Add(Me.btn_TipoDoc)
        Me.GroupBox1.Controls.Add(Me.btn_Lote)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txt_Lote)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 29)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(492, 386)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Dados Importar NF-e"
        '
        'lblVendedor
        '
        Me.lblVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendedor.Location = New System.Drawing.Point(228, 236)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(250, 13)
        Me.lblVendedor.TabIndex = 302
        Me.lblVendedor.Text = "VENDEDOR"
        '
        'btnVendedor
        '
        Me.btnVendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVendedor.Location = New System.Drawing.Point(201, 231)
        Me.btnVendedor.Name = "btnVendedor"
        Me.btnVendedor.Size = New System.Drawing.Size(25, 23)
        Me.btnVendedor.TabIndex = 300
        Me.btnVendedor.Text = "..."
        Me.btnVendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnVendedor.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(66, 237)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 13)
        Me.Label18.TabIndex = 301
        Me.Label18.Text = "Vendedor"
        '
        'txtVendedor
        '
        Me.txtVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVendedor.Location = New System.Drawing.Point(141, 232)
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Size = New System.Drawing.Size(60, 21)
        Me.txtVendedor.TabIndex = 299
        Me.txtVendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(8, 308)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(111, 13)
        Me.lab_DtInicial.TabIndex = 297
        Me.lab_DtInicial.Text = "Data de Consulta Zen"
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(235, 308)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(13, 13)
        Me.lab_DtFinal.TabIndex = 298
        Me.lab_DtFinal.Text = "à"
        '
        'txt_dataInicialZen
        '
        Me.txt_dataInicialZen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dataInicialZen.Location = New System.Drawing.Point(141, 304)
        Me.txt_dataInicialZen.MaxLength = 10
        Me.txt_dataInicialZen.Name = "txt_dataInicialZen"
        Me.txt_dataInicialZen.Size = New System.Drawing.Size(86, 21)
        Me.txt_dataInicialZen.TabIndex = 295
        Me.txt_dataInicialZen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_dataFinalZen
        '
        Me.txt_dataFinalZen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dataFinalZen.Location = New System.Drawing.Point(254, 304)
        Me.txt_dataFinalZen.MaxLength = 10
        Me.txt_dataFinalZen.Name = "txt_dataFinalZen"
        Me.txt_dataFinalZen.Size = New System.Drawing.Size(86, 21)
        Me.txt_dataFinalZen.TabIndex = 296
        Me.txt_dataFinalZen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LblTimerZen
        '
        Me.LblTimerZen.AutoSize = True
        Me.LblTimerZen.ForeColor = System.Drawing.Color.Green
        Me.LblTimerZen.Location = New System.Drawing.Point(255, 332)
        Me.LblTimerZen.Name = "LblTimerZen"
        Me.LblTimerZen.Size = New System.Drawing.Size(52, 13)
        Me.LblTimerZen.TabIndex = 294
        Me.LblTimerZen.Text = "Liberado!"
        '
        'txt_Data_Entrada
        '
        Me.txt_Data_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Data_Entrada.Location = New System.Drawing.Point(348, 280)
        Me.txt_Data_Entrada.MaxLength = 10
        Me.txt_Data_Entrada.Name = "txt_Data_Entrada"
        Me.txt_Data_Entrada.Size = New System.Drawing.Size(86, 21)
        Me.txt_Data_Entrada.TabIndex = 293
        Me.txt_Data_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnConsultaNfeZen
        '
        Me.btnConsultaNfeZen.Location = New System.Drawing.Point(140, 327)
        Me.btnConsultaNfeZen.Name = "btnConsultaNfeZen"
        Me.btnConsultaNfeZen.Size = New System.Drawing.Size(109, 23)
        Me.btnConsultaNfeZen.TabIndex = 292
        Me.btnConsultaNfeZen.Text = "Pesquisar NF-e Zen"
        Me.toolTipAvisoZen.SetToolTip(Me.btnConsultaNfeZen, "A consulta pode exceder os limites de memória ou tempo de execução caso haja um n" &
        "úmero excessivo de registros.")
        Me.btnConsultaNfeZen.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(253, 356)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(237, 16)
        Me.Label14.TabIndex = 291
        Me.Label14.Text = "[Nota Fiscal Entrada -  Destino: Compras]"
        '
        'lblTabelaContabil
        '
        Me.lblTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaContabil.Location = New System.Drawing.Point(228, 212)
        Me.lblTabelaContabil.Name = "lblTabelaContabil"
        Me.lblTabelaContabil.Size = New System.Drawing.Size(250, 13)
        Me.lblTabelaContabil.TabIndex = 291
        Me.lblTabelaContabil.Text = "TABELA CONTÁBIL"
        '
        'btnTabelaContabil
        '
        Me.btnTabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabil.Location = New System.Drawing.Point(201, 207)
        Me.btnTabelaContabil.Name = "btnTabelaContabil"
        Me.btnTabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabil.TabIndex = 289
        Me.btnTabelaContabil.Text = "..."
        Me.btnTabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabil.UseVisualStyleBackColor = True
        '
        'labTabelaContabil
        '
        Me.labTabelaContabil.AutoSize = True
        Me.labTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTabelaContabil.Location = New System.Drawing.Point(38, 213)
        Me.labTabelaContabil.Name = "labTabelaContabil"
        Me.labTabelaContabil.Size = New System.Drawing.Size(81, 13)
        Me.labTabelaContabil.TabIndex = 290
        Me.labTabelaContabil.Text = "Tabela Contábil"
        '
        'txtTabelaContabil
        '
        Me.txtTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaContabil.Location = New System.Drawing.Point(141, 208)
        Me.txtTabelaContabil.Name = "txtTabelaContabil"
        Me.txtTabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaContabil.TabIndex = 288
        Me.txtTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(34, 283)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 13)
        Me.Label8.TabIndex = 286
        Me.Label8.Text = "Data de Entrada"
        '
        'cmbDataEntrada
        '
        Me.cmbDataEntrada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataEntrada.FormattingEnabled = True
        Me.cmbDataEntrada.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbDataEntrada.Items.AddRange(New Object() {"0 - Data Entrada do XML", "1 - Data Atual", "2 - Data Entrada Retroativa"})
        Me.cmbDataEntrada.Location = New System.Drawing.Point(141, 280)
        Me.cmbDataEntrada.Name = "cmbDataEntrada"
        Me.cmbDataEntrada.Size = New System.Drawing.Size(201, 21)
        Me.cmbDataEntrada.TabIndex = 285
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label13.Location = New System.Drawing.Point(25, 356)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 13)
        Me.Label13.TabIndex = 284
        Me.Label13.Text = "Status NF Entrada"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(34, 259)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 13)
        Me.Label7.TabIndex = 284
        Me.Label7.Text = "Gerar Financeiro"
        '
        'cmbStatusNotaCompra
        '
        Me.cmbStatusNotaCompra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStatusNotaCompra.Enabled = False
        Me.cmbStatusNotaCompra.FormattingEnabled = True
        Me.cmbStatusNotaCompra.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbStatusNotaCompra.Items.AddRange(New Object() {"Faturado", "Pendente"})
        Me.cmbStatusNotaCompra.Location = New System.Drawing.Point(141, 353)
        Me.cmbStatusNotaCompra.Name = "cmbStatusNotaCompra"
        Me.cmbStatusNotaCompra.Size = New System.Drawing.Size(107, 21)
        Me.cmbStatusNotaCompra.TabIndex = 283
        '
        'cmb_GerarFinanceiro
        '
        Me.cmb_GerarFinanceiro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GerarFinanceiro.FormattingEnabled = True
        Me.cmb_GerarFinanceiro.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmb_GerarFinanceiro.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_GerarFinanceiro.Location = New System.Drawing.Point(141, 256)
        Me.cmb_GerarFinanceiro.Name = "cmb_GerarFinanceiro"
        Me.cmb_GerarFinanceiro.Size = New System.Drawing.Size(60, 21)
        Me.cmb_GerarFinanceiro.TabIndex = 283
        '
        'txt_SerieNF
        '
        Me.txt_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SerieNF.Location = New System.Drawing.Point(141, 184)
        Me.txt_SerieNF.Name = "txt_SerieNF"
        Me.txt_SerieNF.Size = New System.Drawing.Size(60, 21)
        Me.txt_SerieNF.TabIndex = 14
        Me.txt_SerieNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label10.Location = New System.Drawing.Point(32, 188)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 13)
        Me.Label10.TabIndex = 282
        Me.Label10.Text = "Série Nota Fiscal"
        '
        'lbl_SerieNF
        '
        Me.lbl_SerieNF.AutoSize = True
        Me.lbl_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SerieNF.Location = New System.Drawing.Point(228, 188)
        Me.lbl_SerieNF.Name = "lbl_SerieNF"
        Me.lbl_SerieNF.Size = New System.Drawing.Size(114, 13)
        Me.lbl_SerieNF.TabIndex = 281
        Me.lbl_SerieNF.Text = "SERIE NOTA FISCAL"
        '
        'btn_SerieNF
        '
        Me.btn_SerieNF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SerieNF.Location = New System.Drawing.Point(201, 183)
        Me.btn_SerieNF.Name = "btn_SerieNF"
        Me.btn_SerieNF.Size = New System.Drawing.Size(25, 23)
        Me.btn_SerieNF.TabIndex = 15
        Me.btn_SerieNF.TabStop = False
        Me.btn_SerieNF.Text = "..."
        Me.btn_SerieNF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SerieNF.UseVisualStyleBackColor = True
        '
        'txt_TipoDoc
        '
        Me.txt_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc.Location = New System.Drawing.Point(141, 16)
        Me.txt_TipoDoc.Name = "txt_TipoDoc"
        Me.txt_TipoDoc.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoDoc.TabIndex = 0
        Me.txt_TipoDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(141, 88)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 6
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(61, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 109
        Me.Label5.Text = "Natureza"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(201, 87)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 7
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'lbl_OBSSped
        '
        Me.lbl_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OBSSped.Location = New System.Drawing.Point(227, 164)
        Me.lbl_OBSSped.Name = "lbl_OBSSped"
        Me.lbl_OBSSped.Size = New System.Drawing.Size(250, 13)
        Me.lbl_OBSSped.TabIndex = 278
        Me.lbl_OBSSped.Text = "OBSERVACAO"
        '
        'lbl_CME
        '
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(227, 92)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(250, 13)
        Me.lbl_CME.TabIndex = 110
        Me.lbl_CME.Text = "NATUREZA ESTOQUE"
        '
        'btn_OBSSped
        '
        Me.btn_OBSSped.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OBSSped.Location = New System.Drawing.Point(201, 159)
        Me.btn_OBSSped.Name = "btn_OBSSped"
        Me.btn_OBSSped.Size = New System.Drawing.Size(25, 23)
        Me.btn_OBSSped.TabIndex = 13
        Me.btn_OBSSped.Tag = "tag_obssped"
        Me.btn_OBSSped.Text = "..."
        Me.btn_OBSSped.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_OBSSped.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(228, 68)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(250, 13)
        Me.lbl_FrPagto.TabIndex = 118
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(54, 164)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(65, 13)
        Me.Label38.TabIndex = 277
        Me.Label38.Tag = "tag_obssped"
        Me.Label38.Text = "Observação"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(201, 63)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 5
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_OBSSped
        '
        Me.txt_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSSped.Location = New System.Drawing.Point(141, 160)
        Me.txt_OBSSped.MaxLength = 7
        Me.txt_OBSSped.Name = "txt_OBSSped"
        Me.txt_OBSSped.Size = New System.Drawing.Size(60, 21)
        Me.txt_OBSSped.TabIndex = 12
        Me.txt_OBSSped.Tag = "tag_obssped"
        Me.txt_OBSSped.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(141, 64)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 4
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Almoxarifado
        '
        Me.lbl_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Almoxarifado.Location = New System.Drawing.Point(227, 140)
        Me.lbl_Almoxarifado.Name = "lbl_Almoxarifado"
        Me.lbl_Almoxarifado.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Almoxarifado.TabIndex = 270
        Me.lbl_Almoxarifado.Tag = ""
        Me.lbl_Almoxarifado.Text = "ALMOXARIFADO"
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(228, 44)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Carteira.TabIndex = 116
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Almoxarifado
        '
        Me.btn_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado.Location = New System.Drawing.Point(201, 135)
        Me.btn_Almoxarifado.Name = "btn_Almoxarifado"
        Me.btn_Almoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado.TabIndex = 11
        Me.btn_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.btn_Almoxarifado.Text = "..."
        Me.btn_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado.UseVisualStyleBackColor = True
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(201, 39)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 3
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lab_Almoxarifado
        '
        Me.lab_Almoxarifado.AutoSize = True
        Me.lab_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Almoxarifado.Location = New System.Drawing.Point(49, 140)
        Me.lab_Almoxarifado.Name = "lab_Almoxarifado"
        Me.lab_Almoxarifado.Size = New System.Drawing.Size(70, 13)
        Me.lab_Almoxarifado.TabIndex = 269
        Me.lab_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.lab_Almoxarifado.Text = "Almoxarifado"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(66, 44)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 115
        Me.Label17.Text = "Carteira"
        '
        'txt_Almoxarifado
        '
        Me.txt_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado.Location = New System.Drawing.Point(141, 136)
        Me.txt_Almoxarifado.Name = "txt_Almoxarifado"
        Me.txt_Almoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado.TabIndex = 10
        Me.txt_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.txt_Almoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(141, 40)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 2
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(8, 68)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(111, 13)
        Me.Label19.TabIndex = 117
        Me.Label19.Text = "Forma Pagamento"
        '
        'lab_Lote
        '
        Me.lab_Lote.AutoSize = True
        Me.lab_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Lote.Location = New System.Drawing.Point(91, 117)
        Me.lab_Lote.Name = "lab_Lote"
        Me.lab_Lote.Size = New System.Drawing.Size(28, 13)
        Me.lab_Lote.TabIndex = 191
        Me.lab_Lote.Text = "Lote"
        '
        'lbl_TipoDoc
        '
        Me.lbl_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoDoc.Location = New System.Drawing.Point(227, 20)
        Me.lbl_TipoDoc.Name = "lbl_TipoDoc"
        Me.lbl_TipoDoc.Size = New System.Drawing.Size(250, 13)
        Me.lbl_TipoDoc.TabIndex = 119
        Me.lbl_TipoDoc.Text = "TIPO DE DOCUMENTO"
        '
        'lbl_Lote
        '
        Me.lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lote.Location = New System.Drawing.Point(227, 116)
        Me.lbl_Lote.Name = "lbl_Lote"
        Me.lbl_Lote.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Lote.TabIndex = 190
        Me.lbl_Lote.Text = "LOTE"
        '
        'btn_TipoDoc
        '
        Me.btn_TipoDoc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoDoc.Location = New System.Drawing.Point(201, 15)
        Me.btn_TipoDoc.Name = "btn_TipoDoc"
        Me.btn_TipoDoc.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoDoc.TabIndex = 1
        Me.btn_TipoDoc.TabStop = False
        Me.btn_TipoDoc.Text = "..."
        Me.btn_TipoDoc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoDoc.UseVisualStyleBackColor = True
        '
        'btn_Lote
        '
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(201, 111)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 9
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Tag = "tag_lote"
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(20, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(99, 13)
        Me.Label12.TabIndex = 122
        Me.Label12.Text = "Tipo Documento"
        '
        'txt_Lote
        '
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(141, 112)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 8
        Me.txt_Lote.Tag = "tag_lote"
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Diretorio_XML
        '
        Me.btn_Diretorio_XML.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Diretorio_XML.Location = New System.Drawing.Point(1163, 4)
        Me.btn_Diretorio_XML.Name = "btn_Diretorio_XML"
        Me.btn_Diretorio_XML.Size = New System.Drawing.Size(25, 23)
        Me.btn_Diretorio_XML.TabIndex = 3
        Me.btn_Diretorio_XML.Text = "..."
        Me.btn_Diretorio_XML.UseVisualStyleBackColor = True
        '
        'txt_Chave_NFE
        '
        Me.txt_Chave_NFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Chave_NFE.Location = New System.Drawing.Point(98, 5)
        Me.txt_Chave_NFE.MaxLength = 44
        Me.txt_Chave_NFE.Name = "txt_Chave_NFE"
        Me.txt_Chave_NFE.Size = New System.Drawing.Size(370, 21)
        Me.txt_Chave_NFE.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 280
        Me.Label4.Text = "Chave NF-e"
        '
        'gb_Importar_Produtos
        '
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
        Me.gb_Importar_Produtos.Location = New System.Drawing.Point(513, 29)
        Me.gb_Importar_Produtos.Name = "gb_Importar_Produtos"
        Me.gb_Importar_Produtos.Size = New System.Drawing.Size(675, 177)
        Me.gb_Importar_Produtos.TabIndex = 5
        Me.gb_Importar_Produtos.TabStop = False
        Me.gb_Importar_Produtos.Text = " Dados Importar Produtos "
        '
        'txt_Grade_Tributaria
        '
        Me.txt_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grade_Tributaria.Location = New System.Drawing.Point(127, 112)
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
        Me.Label69.Location = New System.Drawing.Point(23, 116)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(85, 13)
        Me.Label69.TabIndex = 313
        Me.Label69.Tag = "tag_grade"
        Me.Label69.Text = "Grade Tributária"
        '
        'btn_Grade_Tributaria
        '
        Me.btn_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grade_Tributaria.Location = New System.Drawing.Point(187, 111)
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
        Me.lbl_Grade_Tributaria.Location = New System.Drawing.Point(214, 116)
        Me.lbl_Grade_Tributaria.Name = "lbl_Grade_Tributaria"
        Me.lbl_Grade_Tributaria.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Grade_Tributaria.TabIndex = 314
        Me.lbl_Grade_Tributaria.Text = "GRADE TRIBUTARIA"
        '
        'txt_CME_DUF
        '
        Me.txt_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_DUF.Location = New System.Drawing.Point(127, 88)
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
        Me.Label15.Location = New System.Drawing.Point(16, 68)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 309
        Me.Label15.Tag = "tag_cme_fuf"
        Me.Label15.Text = "Natureza Fora UF"
        '
        'btn_CME_FUF
        '
        Me.btn_CME_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_FUF.Location = New System.Drawing.Point(187, 63)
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
        Me.lbl_CME_DUF.Location = New System.Drawing.Point(214, 92)
        Me.lbl_CME_DUF.Name = "lbl_CME_DUF"
        Me.lbl_CME_DUF.Size = New System.Drawing.Size(250, 13)
        Me.lbl_CME_DUF.TabIndex = 310
        Me.lbl_CME_DUF.Text = "CME DENTRO UF"
        '
        'txt_CME_FUF
        '
        Me.txt_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_FUF.Location = New System.Drawing.Point(127, 64)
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
        Me.Label3.Location = New System.Drawing.Point(5, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 311
        Me.Label3.Tag = "tag_cme_duf"
        Me.Label3.Text = "Natureza Dentro UF"
        '
        'btn_CME_DUF
        '
        Me.btn_CME_DUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_DUF.Location = New System.Drawing.Point(187, 87)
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
        Me.lbl_CME_FUF.Location = New System.Drawing.Point(214, 68)
        Me.lbl_CME_FUF.Name = "lbl_CME_FUF"
        Me.lbl_CME_FUF.Size = New System.Drawing.Size(250, 13)
        Me.lbl_CME_FUF.TabIndex = 312
        Me.lbl_CME_FUF.Text = "CME FORA UF"
        '
        'btn_Importar_Produtos
        '
        Me.btn_Importar_Produtos.Location = New System.Drawing.Point(127, 137)
        Me.btn_Importar_Produtos.Name = "btn_Importar_Produtos"
        Me.btn_Importar_Produtos.Size = New System.Drawing.Size(195, 23)
        Me.btn_Importar_Produtos.TabIndex = 10
        Me.btn_Importar_Produtos.Text = "Cadastrar Produtos Selecionados"
        Me.btn_Importar_Produtos.UseVisualStyleBackColor = True
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(127, 16)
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
        Me.Label6.Location = New System.Drawing.Point(46, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "SubGrupo"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(187, 15)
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
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(214, 20)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(250, 13)
        Me.lbl_SubGrupo.TabIndex = 72
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'txt_Tipo_Item
        '
        Me.txt_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Item.Location = New System.Drawing.Point(127, 40)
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
        Me.Label2.Location = New System.Drawing.Point(46, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Tipo Item"
        '
        'btn_Tipo_Item
        '
        Me.btn_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Item.Location = New System.Drawing.Point(187, 39)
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
        Me.lbl_Tipo_Item.Location = New System.Drawing.Point(214, 44)
        Me.lbl_Tipo_Item.Name = "lbl_Tipo_Item"
        Me.lbl_Tipo_Item.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Tipo_Item.TabIndex = 74
        Me.lbl_Tipo_Item.Text = "TIPO ITEM"
        '
        'btn_Arquivo_XML
        '
        Me.btn_Arquivo_XML.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Arquivo_XML.Location = New System.Drawing.Point(1138, 4)
        Me.btn_Arquivo_XML.Name = "btn_Arquivo_XML"
        Me.btn_Arquivo_XML.Size = New System.Drawing.Size(25, 23)
        Me.btn_Arquivo_XML.TabIndex = 2
        Me.btn_Arquivo_XML.Text = "..."
        Me.btn_Arquivo_XML.UseVisualStyleBackColor = True
        '
        'ed_ArquivoXML
        '
        Me.ed_ArquivoXML.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ArquivoXML.Location = New System.Drawing.Point(589, 5)
        Me.ed_ArquivoXML.Name = "ed_ArquivoXML"
        Me.ed_ArquivoXML.Size = New System.Drawing.Size(548, 21)
        Me.ed_ArquivoXML.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(479, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 106
        Me.Label1.Text = "Arquivo/Diretório XML"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_IMPORTAR, Me.DS_DESTINO, Me.NR_DOCUMENTO, Me.Lancamento, Me.DT_EMISSAO, Me.DS_FORNECEDOR, Me.colCodigoPortador, Me.colPortador, Me.btnPortador, Me.colOrdemCompra, Me.btnOrdemCompra, Me.xNomeDestinatario, Me.xUFDestinatario, Me.NR_CHAVE_NFE, Me.tpNF, Me.indPag, Me.VL_TOTAL, Me.xmlNFe, Me.xImportado, Me.BTN_XML})
        Me.dgv_Pesquisa.ContextMenuStrip = Me.bar_Menu_NFe
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 447)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1410, 206)
        Me.dgv_Pesquisa.TabIndex = 2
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
        'dgv_Produtos
        '
        Me.dgv_Produtos.AllowUserToAddRows = False
        Me.dgv_Produtos.AllowUserToDeleteRows = False
        Me.dgv_Produtos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Produtos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Produtos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL, Me.CD_MATERIAL_VINCULADO, Me.CD_CODBARRA, Me.CD_CME, Me.DS_CME, Me.DS_MATERIAL, Me.DS_UNIDADE, Me.DS_CFOP, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_TOTAL_ITEM, Me.CD_NCM_ITEM, Me.NR_MARGEM_SITUACAO_TRIBUTARIA, Me.CD_ORIGEM, Me.NR_CHAVE_NFE_ITEM, Me.CD_ID})
        Me.dgv_Produtos.ContextMenuStrip = Me.bar_Menu_Similares
        Me.dgv_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Produtos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Produtos.Location = New System.Drawing.Point(0, 653)
        Me.dgv_Produtos.Name = "dgv_Produtos"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Produtos.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Produtos.RowTemplate.Height = 16
        Me.dgv_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos.Size = New System.Drawing.Size(1410, 69)
        Me.dgv_Produtos.TabIndex = 3
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.HeaderText = "Cód. XML"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        '
        'CD_MATERIAL_VINCULADO
        '
        Me.CD_MATERIAL_VINCULADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_VINCULADO.DataPropertyName = "CD_MATERIAL_VINCULADO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_VINCULADO.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_MATERIAL_VINCULADO.HeaderText = "Cód. Sistema"
        Me.CD_MATERIAL_VINCULADO.Name = "CD_MATERIAL_VINCULADO"
        Me.CD_MATERIAL_VINCULADO.Width = 95
        '
        'CD_CODBARRA
        '
        Me.CD_CODBARRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODBARRA.DataPropertyName = "CD_CODBARRA"
        Me.CD_CODBARRA.HeaderText = "Cód. Barra"
        Me.CD_CODBARRA.MinimumWidth = 115
        Me.CD_CODBARRA.Name = "CD_CODBARRA"
        Me.CD_CODBARRA.Width = 115
        '
        'CD_CME
        '
        Me.CD_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME.DataPropertyName = "CD_CME"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CME.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_CME.HeaderText = "Natureza"
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.Width = 70
        '
        'DS_CME
        '
        Me.DS_CME.DataPropertyName = "DS_CME"
        Me.DS_CME.HeaderText = "DS_CME"
        Me.DS_CME.Name = "DS_CME"
        Me.DS_CME.Visible = False
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle6.Format = "d"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle6
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle7
        Me.DS_UNIDADE.HeaderText = "Unidade"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.Width = 70
        '
        'DS_CFOP
        '
        Me.DS_CFOP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CFOP.DataPropertyName = "DS_CFOP"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_CFOP.DefaultCellStyle = DataGridViewCellStyle8
        Me.DS_CFOP.HeaderText = "CFOP"
        Me.DS_CFOP.Name = "DS_CFOP"
        Me.DS_CFOP.ReadOnly = True
        Me.DS_CFOP.Width = 50
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle9
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 150
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.Width = 150
        '
        'VL_TOTAL_ITEM
        '
        Me.VL_TOTAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_ITEM.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.VL_TOTAL_ITEM.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_TOTAL_ITEM.HeaderText = "Vl. Total"
        Me.VL_TOTAL_ITEM.Name = "VL_TOTAL_ITEM"
        Me.VL_TOTAL_ITEM.Width = 150
        '
        'CD_NCM_ITEM
        '
        Me.CD_NCM_ITEM.DataPropertyName = "CD_NCM_ITEM"
        Me.CD_NCM_ITEM.HeaderText = "CD_NCM"
        Me.CD_NCM_ITEM.Name = "CD_NCM_ITEM"
        Me.CD_NCM_ITEM.Visible = False
        '
        'NR_MARGEM_SITUACAO_TRIBUTARIA
        '
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DataPropertyName = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.HeaderText = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Name = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Visible = False
        '
        'CD_ORIGEM
        '
        Me.CD_ORIGEM.DataPropertyName = "CD_ORIGEM"
        DataGridViewCellStyle13.Format = "N0"
        DataGridViewCellStyle13.NullValue = "0"
        Me.CD_ORIGEM.DefaultCellStyle = DataGridViewCellStyle13
        Me.CD_ORIGEM.HeaderText = "CD_ORIGEM"
        Me.CD_ORIGEM.Name = "CD_ORIGEM"
        Me.CD_ORIGEM.Visible = False
        '
        'NR_CHAVE_NFE_ITEM
        '
        Me.NR_CHAVE_NFE_ITEM.DataPropertyName = "NR_CHAVE_NFE_ITEM"
        Me.NR_CHAVE_NFE_ITEM.HeaderText = "NR_CHAVE_NFE"
        Me.NR_CHAVE_NFE_ITEM.Name = "NR_CHAVE_NFE_ITEM"
        Me.NR_CHAVE_NFE_ITEM.Visible = False
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Visible = False
        '
        'bar_Menu_Similares
        '
        Me.bar_Menu_Similares.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Vincular_Produtos_Semelhantes, Me.btn_Vincular_Produtos_Semelhantes_Selecionados})
        Me.bar_Menu_Similares.Name = "bar_Menu_Similares"
        Me.bar_Menu_Similares.Size = New System.Drawing.Size(379, 48)
        '
        'btn_Vincular_Produtos_Semelhantes
        '
        Me.btn_Vincular_Produtos_Semelhantes.Name = "btn_Vincular_Produtos_Semelhantes"
        Me.btn_Vincular_Produtos_Semelhantes.Size = New System.Drawing.Size(378, 22)
        Me.btn_Vincular_Produtos_Semelhantes.Text = "Vincular - Produtos Semelhantes/Similares - Todos"
        '
        'btn_Vincular_Produtos_Semelhantes_Selecionados
        '
        Me.btn_Vincular_Produtos_Semelhantes_Selecionados.Name = "btn_Vincular_Produtos_Semelhantes_Selecionados"
        Me.btn_Vincular_Produtos_Semelhantes_Selecionados.Size = New System.Drawing.Size(378, 22)
        Me.btn_Vincular_Produtos_Semelhantes_Selecionados.Text = "Vincular - Produtos Semelhantes/Similares - Selecionados"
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
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewImageColumn1.DataPropertyName = "BTN_XML"
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn1.Width = 45
        '
        'X_IMPORTAR
        '
        Me.X_IMPORTAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_IMPORTAR.DataPropertyName = "X_IMPORTAR"
        Me.X_IMPORTAR.HeaderText = "Importar"
        Me.X_IMPORTAR.Name = "X_IMPORTAR"
        Me.X_IMPORTAR.Width = 55
        '
        'DS_DESTINO
        '
        Me.DS_DESTINO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_DESTINO.DataPropertyName = "DS_DESTINO"
        Me.DS_DESTINO.HeaderText = "Destino"
        Me.DS_DESTINO.Items.AddRange(New Object() {"Compras", "Outras NF", "Faturamento"})
        Me.DS_DESTINO.MinimumWidth = 100
        Me.DS_DESTINO.Name = "DS_DESTINO"
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "nNF"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle14
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.MinimumWidth = 75
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.Width = 75
        '
        'Lancamento
        '
        Me.Lancamento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Lancamento.DataPropertyName = "CodigoLancamento"
        Me.Lancamento.HeaderText = "Lancamento"
        Me.Lancamento.MinimumWidth = 75
        Me.Lancamento.Name = "Lancamento"
        Me.Lancamento.ReadOnly = True
        Me.Lancamento.Width = 75
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "dEmi"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.Format = "d"
        DataGridViewCellStyle15.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle15
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.MinimumWidth = 85
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 85
        '
        'DS_FORNECEDOR
        '
        Me.DS_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FORNECEDOR.DataPropertyName = "xNomeEmitente"
        Me.DS_FORNECEDOR.HeaderText = "Fornecedor"
        Me.DS_FORNECEDOR.MinimumWidth = 200
        Me.DS_FORNECEDOR.Name = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.ReadOnly = True
        '
        'colCodigoPortador
        '
        Me.colCodigoPortador.HeaderText = "Cód. Portador"
        Me.colCodigoPortador.MinimumWidth = 75
        Me.colCodigoPortador.Name = "colCodigoPortador"
        '
        'colPortador
        '
        Me.colPortador.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colPortador.HeaderText = "Portador"
        Me.colPortador.MinimumWidth = 200
        Me.colPortador.Name = "colPortador"
        '
        'btnPortador
        '
        Me.btnPortador.HeaderText = "..."
        Me.btnPortador.MinimumWidth = 30
        Me.btnPortador.Name = "btnPortador"
        Me.btnPortador.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.btnPortador.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colOrdemCompra
        '
        Me.colOrdemCompra.HeaderText = "Ordem de Compra"
        Me.colOrdemCompra.MinimumWidth = 120
        Me.colOrdemCompra.Name = "colOrdemCompra"
        Me.colOrdemCompra.ReadOnly = True
        '
        'btnOrdemCompra
        '
        Me.btnOrdemCompra.HeaderText = "..."
        Me.btnOrdemCompra.MinimumWidth = 30
        Me.btnOrdemCompra.Name = "btnOrdemCompra"
        Me.btnOrdemCompra.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.btnOrdemCompra.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.btnOrdemCompra.Text = "..."
        '
        'xNomeDestinatario
        '
        Me.xNomeDestinatario.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.xNomeDestinatario.DataPropertyName = "xNomeDestinatario"
        Me.xNomeDestinatario.HeaderText = "Destinatário"
        Me.xNomeDestinatario.MinimumWidth = 200
        Me.xNomeDestinatario.Name = "xNomeDestinatario"
        Me.xNomeDestinatario.ReadOnly = True
        Me.xNomeDestinatario.Width = 200
        '
        'xUFDestinatario
        '
        Me.xUFDestinatario.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.xUFDestinatario.DataPropertyName = "xUFDestinatario"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.xUFDestinatario.DefaultCellStyle = DataGridViewCellStyle16
        Me.xUFDestinatario.HeaderText = "UF"
        Me.xUFDestinatario.MinimumWidth = 35
        Me.xUFDestinatario.Name = "xUFDestinatario"
        Me.xUFDestinatario.ReadOnly = True
        Me.xUFDestinatario.Width = 35
        '
        'NR_CHAVE_NFE
        '
        Me.NR_CHAVE_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CHAVE_NFE.DataPropertyName = "nChave"
        Me.NR_CHAVE_NFE.HeaderText = "Chave NF-e"
        Me.NR_CHAVE_NFE.Name = "NR_CHAVE_NFE"
        Me.NR_CHAVE_NFE.ReadOnly = True
        Me.NR_CHAVE_NFE.Width = 315
        '
        'tpNF
        '
        Me.tpNF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.tpNF.DataPropertyName = "tpNF"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.tpNF.DefaultCellStyle = DataGridViewCellStyle17
        Me.tpNF.HeaderText = "Tipo NF-e"
        Me.tpNF.Name = "tpNF"
        Me.tpNF.ReadOnly = True
        Me.tpNF.Width = 65
        '
        'indPag
        '
        Me.indPag.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.indPag.DataPropertyName = "indPag"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.indPag.DefaultCellStyle = DataGridViewCellStyle18
        Me.indPag.HeaderText = "Ind. Pag."
        Me.indPag.Name = "indPag"
        Me.indPag.ReadOnly = True
        Me.indPag.Width = 60
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "vTotal"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "N2"
        DataGridViewCellStyle19.NullValue = Nothing
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle19
        Me.VL_TOTAL.HeaderText = "Vl. Total Nota"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        Me.VL_TOTAL.Width = 115
        '
        'xmlNFe
        '
        Me.xmlNFe.DataPropertyName = "xmlNFe"
        Me.xmlNFe.HeaderText = "xmlNFe"
        Me.xmlNFe.Name = "xmlNFe"
        Me.xmlNFe.ReadOnly = True
        Me.xmlNFe.Visible = False
        '
        'xImportado
        '
        Me.xImportado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.xImportado.DataPropertyName = "xImportado"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.xImportado.DefaultCellStyle = DataGridViewCellStyle20
        Me.xImportado.HeaderText = "Import."
        Me.xImportado.Name = "xImportado"
        Me.xImportado.ReadOnly = True
        Me.xImportado.Width = 50
        '
        'BTN_XML
        '
        Me.BTN_XML.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_XML.DataPropertyName = "BTN_XML"
        Me.BTN_XML.HeaderText = ""
        Me.BTN_XML.Name = "BTN_XML"
        Me.BTN_XML.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BTN_XML.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BTN_XML.Width = 45
        '
        'frm_Importar_NFe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1410, 722)
        Me.Controls.Add(Me.dgv_Produtos)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Importar_NFe"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Importar Dados NF-e"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.pnl_ContaGerencial.ResumeLayout(False)
        Me.pnl_ContaGerencial.PerformLayout()
        Me.pnlObra.ResumeLayout(False)
        Me.pnlObra.PerformLayout()
        Me.pnl_CentrodeCusto.ResumeLayout(False)
        Me.pnl_CentrodeCusto.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gb_Importar_Produtos.ResumeLayout(False)
        Me.gb_Importar_Produtos.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu_NFe.ResumeLayout(False)
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu_Similares.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
