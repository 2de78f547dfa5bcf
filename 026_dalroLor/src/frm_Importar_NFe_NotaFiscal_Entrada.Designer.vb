Partial Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Importar_NFe_NotaFiscal_Entrada))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.bar_Menu = New System.Windows.Forms.ToolStrip
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton
        Me.btn_Importar = New System.Windows.Forms.ToolStripButton
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Manifestar_NFE = New System.Windows.Forms.ToolStripButton
        Me.btn_Download_NFE = New System.Windows.Forms.ToolStripButton
        Me.btn_Gera_Lotes = New System.Windows.Forms.ToolStripButton
        Me.btn_CadastrarLote = New System.Windows.Forms.ToolStripButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblTabelaContabil = New System.Windows.Forms.Label
        Me.btnTabelaContabil = New System.Windows.Forms.Button
        Me.labTabelaContabil = New System.Windows.Forms.Label
        Me.txtTabelaContabil = New System.Windows.Forms.TextBox
        Me.cmbOrdenacaoXml = New System.Windows.Forms.ComboBox
        Me.lbOrdem = New System.Windows.Forms.Label
        Me.cmb_DataEntrada = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lbk_Almoxarifado = New System.Windows.Forms.LinkLabel
        Me.lkb_Lote = New System.Windows.Forms.LinkLabel
        Me.txt_Carteira = New System.Windows.Forms.TextBox
        Me.txt_CME = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbl_OBSSped = New System.Windows.Forms.Label
        Me.btn_CME = New System.Windows.Forms.Button
        Me.btn_OBSSped = New System.Windows.Forms.Button
        Me.lbl_CME = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.lbl_FrPagto = New System.Windows.Forms.Label
        Me.txt_OBSSped = New System.Windows.Forms.TextBox
        Me.btn_FrPagto = New System.Windows.Forms.Button
        Me.lbl_Almoxarifado = New System.Windows.Forms.Label
        Me.txt_FrPagto = New System.Windows.Forms.TextBox
        Me.btn_Almoxarifado = New System.Windows.Forms.Button
        Me.lbl_Carteira = New System.Windows.Forms.Label
        Me.btn_Carteira = New System.Windows.Forms.Button
        Me.txt_Almoxarifado = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.lbl_Historico = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txt_Conta_Contabil = New System.Windows.Forms.TextBox
        Me.txt_Ordem_Compra = New System.Windows.Forms.TextBox
        Me.btn_Historico = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.lab_Conta_Contabil = New System.Windows.Forms.Label
        Me.btn_Ordem_Compra = New System.Windows.Forms.Button
        Me.lab_Historico = New System.Windows.Forms.Label
        Me.lbl_Ordem_Compra = New System.Windows.Forms.Label
        Me.btn_Conta_Contabil = New System.Windows.Forms.Button
        Me.lbl_Lote = New System.Windows.Forms.Label
        Me.txt_Historico = New System.Windows.Forms.TextBox
        Me.btn_Lote = New System.Windows.Forms.Button
        Me.lbl_Conta_Contabil = New System.Windows.Forms.Label
        Me.txt_Lote = New System.Windows.Forms.TextBox
        Me.txt_Chave_NFE = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmb_Importar_Parcial = New System.Windows.Forms.ComboBox
        Me.lab_Importar_Parcial = New System.Windows.Forms.Label
        Me.gb_Importar_Produtos = New System.Windows.Forms.GroupBox
        Me.btnImportarProdutosIndustrializadosInsumos = New System.Windows.Forms.Button
        Me.txt_Fornecedor = New System.Windows.Forms.TextBox
        Me.lbl_Fornecedor = New System.Windows.Forms.Label
        Me.btn_Fornecedor = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmb_SitTributariaECF = New System.Windows.Forms.ComboBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.txt_PrICMS_DUF = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.lkb_SubGrupo = New System.Windows.Forms.LinkLabel
        Me.txt_Grade_Tributaria = New System.Windows.Forms.TextBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.btn_Grade_Tributaria = New System.Windows.Forms.Button
        Me.lbl_Grade_Tributaria = New System.Windows.Forms.Label
        Me.txt_CME_DUF = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.btn_CME_FUF = New System.Windows.Forms.Button
        Me.lbl_CME_DUF = New System.Windows.Forms.Label
        Me.txt_CME_FUF = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btn_CME_DUF = New System.Windows.Forms.Button
        Me.lbl_CME_FUF = New System.Windows.Forms.Label
        Me.btn_Importar_Produtos = New System.Windows.Forms.Button
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox
        Me.btn_SubGrupo = New System.Windows.Forms.Button
        Me.lbl_SubGrupo = New System.Windows.Forms.Label
        Me.txt_Tipo_Item = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.btn_Tipo_Item = New System.Windows.Forms.Button
        Me.lbl_Tipo_Item = New System.Windows.Forms.Label
        Me.btn_Arquivo_XML = New System.Windows.Forms.Button
        Me.ed_ArquivoXML = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView
        Me.ContadorPesquisa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DS_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NR_CHAVE_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NR_ITENS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgv_Produtos = New System.Windows.Forms.DataGridView
        Me.bar_Menu_Similares = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_Vincular_Produtos_Semelhantes = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_Atualizar_NCM = New System.Windows.Forms.ToolStripMenuItem
        Me.ContadorProdutos = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_MATERIAL_VINCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_CODBARRA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_CODBARRA_XML = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_NCM_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DS_MATERIAL_SISTEMA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DS_CFOP = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VL_OUTROS_CREDITOS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VL_TOTAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_UNIDADE_CONVERSAO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PR_REDUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AL_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BTN_PESQ_LOTE = New System.Windows.Forms.DataGridViewButtonColumn
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gb_Importar_Produtos.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu_Similares.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Executar, Me.btn_Importar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Manifestar_NFE, Me.btn_Download_NFE, Me.btn_Gera_Lotes, Me.btn_CadastrarLote})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1197, 25)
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
        'btn_Manifestar_NFE
        '
        Me.btn_Manifestar_NFE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Manifestar_NFE.Image = CType(resources.GetObject("btn_Manifestar_NFE.Image"), System.Drawing.Image)
        Me.btn_Manifestar_NFE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Manifestar_NFE.Name = "btn_Manifestar_NFE"
        Me.btn_Manifestar_NFE.Size = New System.Drawing.Size(23, 22)
        Me.btn_Manifestar_NFE.Text = "Manifestar NF-e"
        '
        'btn_Download_NFE
        '
        Me.btn_Download_NFE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Download_NFE.Image = CType(resources.GetObject("btn_Download_NFE.Image"), System.Drawing.Image)
        Me.btn_Download_NFE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Download_NFE.Name = "btn_Download_NFE"
        Me.btn_Download_NFE.Size = New System.Drawing.Size(23, 22)
        Me.btn_Download_NFE.Text = "Download NF-e"
        '
        'btn_Gera_Lotes
        '
        Me.btn_Gera_Lotes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gera_Lotes.Image = CType(resources.GetObject("btn_Gera_Lotes.Image"), System.Drawing.Image)
        Me.btn_Gera_Lotes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gera_Lotes.Name = "btn_Gera_Lotes"
        Me.btn_Gera_Lotes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gera_Lotes.Text = "Criar Lote para os Itens Selecionados"
        Me.btn_Gera_Lotes.ToolTipText = "Criar Lote para os Itens Selecionados"
        '
        'btn_CadastrarLote
        '
        Me.btn_CadastrarLote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_CadastrarLote.Image = CType(resources.GetObject("btn_CadastrarLote.Image"), System.Drawing.Image)
        Me.btn_CadastrarLote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_CadastrarLote.Name = "btn_CadastrarLote"
        Me.btn_CadastrarLote.Size = New System.Drawing.Size(23, 22)
        Me.btn_CadastrarLote.Text = "Criar lote e relaciona-lo aos itens da nota"
        Me.btn_CadastrarLote.ToolTipText = "Criar Lote para os Itens Selecionados"
        Me.btn_CadastrarLote.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.txt_Chave_NFE)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmb_Importar_Parcial)
        Me.Panel1.Controls.Add(Me.lab_Importar_Parcial)
        Me.Panel1.Controls.Add(Me.gb_Importar_Produtos)
        Me.Panel1.Controls.Add(Me.btn_Arquivo_XML)
        Me.Panel1.Controls.Add(Me.ed_ArquivoXML)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1197, 375)
        Me.Panel1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.btnTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.labTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.txtTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.cmbOrdenacaoXml)
        Me.GroupBox1.Controls.Add(Me.lbOrdem)
        Me.GroupBox1.Controls.Add(Me.cmb_DataEntrada)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lbk_Almoxarifado)
        Me.GroupBox1.Controls.Add(Me.lkb_Lote)
        Me.GroupBox1.Controls.Add(Me.txt_Carteira)
        Me.GroupBox1.Controls.Add(Me.txt_CME)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lbl_OBSSped)
        Me.GroupBox1.Controls.Add(Me.btn_CME)
        Me.GroupBox1.Controls.Add(Me.btn_OBSSped)
        Me.GroupBox1.Controls.Add(Me.lbl_CME)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.lbl_FrPagto)
        Me.GroupBox1.Controls.Add(Me.txt_OBSSped)
        Me.GroupBox1.Controls.Add(Me.btn_FrPagto)
        Me.GroupBox1.Controls.Add(Me.lbl_Almoxarifado)
        Me.GroupBox1.Controls.Add(Me.txt_FrPagto)
        Me.GroupBox1.Controls.Add(Me.btn_Almoxarifado)
        Me.GroupBox1.Controls.Add(Me.lbl_Carteira)
        Me.GroupBox1.Controls.Add(Me.btn_Carteira)
        Me.GroupBox1.Controls.Add(Me.txt_Almoxarifado)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.lbl_Historico)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.txt_Conta_Contabil)
        Me.GroupBox1.Controls.Add(Me.txt_Ordem_Compra)
        Me.GroupBox1.Controls.Add(Me.btn_Historico)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lab_Conta_Contabil)
        Me.GroupBox1.Controls.Add(Me.btn_Ordem_Compra)
        Me.GroupBox1.Controls.Add(Me.lab_Historico)
        Me.GroupBox1.Controls.Add(Me.lbl_Ordem_Compra)
        Me.GroupBox1.Controls.Add(Me.btn_Conta_Contabil)
        Me.GroupBox1.Controls.Add(Me.lbl_Lote)
        Me.GroupBox1.Controls.Add(Me.txt_Historico)
        Me.GroupBox1.Controls.Add(Me.btn_Lote)
        Me.GroupBox1.Controls.Add(Me.lbl_Conta_Contabil)
        Me.GroupBox1.Controls.Add(Me.txt_Lote)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(499, 314)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Dados Importar NF-e"
        '
        'lblTabelaContabil
        '
        Me.lblTabelaContabil.Enabled = False
        Me.lblTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaContabil.Location = New System.Drawing.Point(234, 212)
        Me.lblTabelaContabil.Name = "lblTabelaContabil"
        Me.lblTabelaContabil.Size = New System.Drawing.Size(250, 13)
        Me.lblTabelaContabil.TabIndex = 287
        Me.lblTabelaContabil.Text = "TABELA CONTÁBIL"
        '
        'btnTabelaContabil
        '
        Me.btnTabelaContabil.Enabled = False
        Me.btnTabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabil.Location = New System.Drawing.Point(207, 207)
        Me.btnTabelaContabil.Name = "btnTabelaContabil"
        Me.btnTabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabil.TabIndex = 285
        Me.btnTabelaContabil.Text = "..."
        Me.btnTabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabil.UseVisualStyleBackColor = True
        '
        'labTabelaContabil
        '
        Me.labTabelaContabil.AutoSize = True
        Me.labTabelaContabil.Enabled = False
        Me.labTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTabelaContabil.Location = New System.Drawing.Point(38, 213)
        Me.labTabelaContabil.Name = "labTabelaContabil"
        Me.labTabelaContabil.Size = New System.Drawing.Size(81, 13)
        Me.labTabelaContabil.TabIndex = 286
        Me.labTabelaContabil.Text = "Tabela Contábil"
        '
        'txtTabelaContabil
        '
        Me.txtTabelaContabil.Enabled = False
        Me.txtTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaContabil.Location = New System.Drawing.Point(147, 208)
        Me.txtTabelaContabil.Name = "txtTabelaContabil"
        Me.txtTabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaContabil.TabIndex = 18
        Me.txtTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbOrdenacaoXml
        '
        Me.cmbOrdenacaoXml.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrdenacaoXml.FormattingEnabled = True
        Me.cmbOrdenacaoXml.Items.AddRange(New Object() {"0 - Crescente", "1 - Decrescente"})
        Me.cmbOrdenacaoXml.Location = New System.Drawing.Point(147, 283)
        Me.cmbOrdenacaoXml.Name = "cmbOrdenacaoXml"
        Me.cmbOrdenacaoXml.Size = New System.Drawing.Size(140, 21)
        Me.cmbOrdenacaoXml.TabIndex = 283
        '
        'lbOrdem
        '
        Me.lbOrdem.AutoSize = True
        Me.lbOrdem.Location = New System.Drawing.Point(86, 286)
        Me.lbOrdem.Name = "lbOrdem"
        Me.lbOrdem.Size = New System.Drawing.Size(39, 13)
        Me.lbOrdem.TabIndex = 281
        Me.lbOrdem.Text = "Ordem"
        '
        'cmb_DataEntrada
        '
        Me.cmb_DataEntrada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_DataEntrada.FormattingEnabled = True
        Me.cmb_DataEntrada.Items.AddRange(New Object() {"0 - Data Entrada do XML", "1 - Data Atual"})
        Me.cmb_DataEntrada.Location = New System.Drawing.Point(147, 257)
        Me.cmb_DataEntrada.Name = "cmb_DataEntrada"
        Me.cmb_DataEntrada.Size = New System.Drawing.Size(140, 21)
        Me.cmb_DataEntrada.TabIndex = 280
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(38, 261)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 279
        Me.Label6.Text = "Data de Entrada"
        '
        'lbk_Almoxarifado
        '
        Me.lbk_Almoxarifado.AutoSize = True
        Me.lbk_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbk_Almoxarifado.LinkColor = System.Drawing.Color.Black
        Me.lbk_Almoxarifado.Location = New System.Drawing.Point(54, 140)
        Me.lbk_Almoxarifado.Name = "lbk_Almoxarifado"
        Me.lbk_Almoxarifado.Size = New System.Drawing.Size(70, 13)
        Me.lbk_Almoxarifado.TabIndex = 276
        Me.lbk_Almoxarifado.TabStop = True
        Me.lbk_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.lbk_Almoxarifado.Text = "Almoxarifado"
        '
        'lkb_Lote
        '
        Me.lkb_Lote.AutoSize = True
        Me.lkb_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Lote.LinkColor = System.Drawing.Color.Black
        Me.lkb_Lote.Location = New System.Drawing.Point(96, 116)
        Me.lkb_Lote.Name = "lkb_Lote"
        Me.lkb_Lote.Size = New System.Drawing.Size(28, 13)
        Me.lkb_Lote.TabIndex = 275
        Me.lkb_Lote.TabStop = True
        Me.lkb_Lote.Tag = "tag_lote"
        Me.lkb_Lote.Text = "Lote"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(147, 16)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 3
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(147, 64)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 7
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(66, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 109
        Me.Label5.Text = "Natureza"
        '
        'lbl_OBSSped
        '
        Me.lbl_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OBSSped.Location = New System.Drawing.Point(234, 236)
        Me.lbl_OBSSped.Name = "lbl_OBSSped"
        Me.lbl_OBSSped.Size = New System.Drawing.Size(250, 13)
        Me.lbl_OBSSped.TabIndex = 274
        Me.lbl_OBSSped.Text = "OBSERVACAO"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(207, 63)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 8
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'btn_OBSSped
        '
        Me.btn_OBSSped.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OBSSped.Location = New System.Drawing.Point(207, 231)
        Me.btn_OBSSped.Name = "btn_OBSSped"
        Me.btn_OBSSped.Size = New System.Drawing.Size(25, 23)
        Me.btn_OBSSped.TabIndex = 20
        Me.btn_OBSSped.Tag = "tag_obssped"
        Me.btn_OBSSped.Text = "..."
        Me.btn_OBSSped.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_OBSSped.UseVisualStyleBackColor = True
        '
        'lbl_CME
        '
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(234, 68)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(250, 13)
        Me.lbl_CME.TabIndex = 110
        Me.lbl_CME.Text = "NATUREZA ESTOQUE"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(59, 236)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(65, 13)
        Me.Label38.TabIndex = 273
        Me.Label38.Tag = "tag_obssped"
        Me.Label38.Text = "Observação"
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(235, 44)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(250, 13)
        Me.lbl_FrPagto.TabIndex = 118
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'txt_OBSSped
        '
        Me.txt_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSSped.Location = New System.Drawing.Point(147, 232)
        Me.txt_OBSSped.MaxLength = 7
        Me.txt_OBSSped.Name = "txt_OBSSped"
        Me.txt_OBSSped.Size = New System.Drawing.Size(60, 21)
        Me.txt_OBSSped.TabIndex = 19
        Me.txt_OBSSped.Tag = "tag_obssped"
        Me.txt_OBSSped.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(207, 39)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 6
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_Almoxarifado
        '
        Me.lbl_Almoxarifado.Enabled = False
        Me.lbl_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Almoxarifado.Location = New System.Drawing.Point(234, 140)
        Me.lbl_Almoxarifado.Name = "lbl_Almoxarifado"
        Me.lbl_Almoxarifado.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Almoxarifado.TabIndex = 270
        Me.lbl_Almoxarifado.Tag = ""
        Me.lbl_Almoxarifado.Text = "ALMOXARIFADO"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(147, 40)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 5
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Almoxarifado
        '
        Me.btn_Almoxarifado.Enabled = False
        Me.btn_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado.Location = New System.Drawing.Point(207, 135)
        Me.btn_Almoxarifado.Name = "btn_Almoxarifado"
        Me.btn_Almoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado.TabIndex = 14
        Me.btn_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.btn_Almoxarifado.Text = "..."
        Me.btn_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado.UseVisualStyleBackColor = True
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(235, 20)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Carteira.TabIndex = 116
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(207, 15)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 4
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'txt_Almoxarifado
        '
        Me.txt_Almoxarifado.Enabled = False
        Me.txt_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado.Location = New System.Drawing.Point(147, 136)
        Me.txt_Almoxarifado.Name = "txt_Almoxarifado"
        Me.txt_Almoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado.TabIndex = 13
        Me.txt_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.txt_Almoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(71, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 115
        Me.Label17.Text = "Carteira"
        '
        'lbl_Historico
        '
        Me.lbl_Historico.Enabled = False
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(234, 188)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Historico.TabIndex = 242
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(13, 44)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(111, 13)
        Me.Label19.TabIndex = 117
        Me.Label19.Text = "Forma Pagamento"
        '
        'txt_Conta_Contabil
        '
        Me.txt_Conta_Contabil.Enabled = False
        Me.txt_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil.Location = New System.Drawing.Point(147, 160)
        Me.txt_Conta_Contabil.Name = "txt_Conta_Contabil"
        Me.txt_Conta_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil.TabIndex = 15
        Me.txt_Conta_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Ordem_Compra
        '
        Me.txt_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ordem_Compra.Location = New System.Drawing.Point(147, 88)
        Me.txt_Ordem_Compra.Name = "txt_Ordem_Compra"
        Me.txt_Ordem_Compra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ordem_Compra.TabIndex = 9
        Me.txt_Ordem_Compra.Tag = ""
        Me.txt_Ordem_Compra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Historico
        '
        Me.btn_Historico.Enabled = False
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(207, 183)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 18
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(30, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 201
        Me.Label4.Tag = ""
        Me.Label4.Text = "Ordem de Compra"
        '
        'lab_Conta_Contabil
        '
        Me.lab_Conta_Contabil.AutoSize = True
        Me.lab_Conta_Contabil.Enabled = False
        Me.lab_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Contabil.Location = New System.Drawing.Point(46, 164)
        Me.lab_Conta_Contabil.Name = "lab_Conta_Contabil"
        Me.lab_Conta_Contabil.Size = New System.Drawing.Size(78, 13)
        Me.lab_Conta_Contabil.TabIndex = 239
        Me.lab_Conta_Contabil.Text = "Conta Contábil"
        '
        'btn_Ordem_Compra
        '
        Me.btn_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ordem_Compra.Location = New System.Drawing.Point(207, 87)
        Me.btn_Ordem_Compra.Name = "btn_Ordem_Compra"
        Me.btn_Ordem_Compra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Ordem_Compra.TabIndex = 10
        Me.btn_Ordem_Compra.Tag = ""
        Me.btn_Ordem_Compra.Text = "..."
        Me.btn_Ordem_Compra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Ordem_Compra.UseVisualStyleBackColor = True
        '
        'lab_Historico
        '
        Me.lab_Historico.AutoSize = True
        Me.lab_Historico.Enabled = False
        Me.lab_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Historico.Location = New System.Drawing.Point(34, 188)
        Me.lab_Historico.Name = "lab_Historico"
        Me.lab_Historico.Size = New System.Drawing.Size(90, 13)
        Me.lab_Historico.TabIndex = 241
        Me.lab_Historico.Text = "Histórico Contábil"
        '
        'lbl_Ordem_Compra
        '
        Me.lbl_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ordem_Compra.Location = New System.Drawing.Point(233, 92)
        Me.lbl_Ordem_Compra.Name = "lbl_Ordem_Compra"
        Me.lbl_Ordem_Compra.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Ordem_Compra.TabIndex = 202
        Me.lbl_Ordem_Compra.Text = "ORDEM DE COMPRA"
        '
        'btn_Conta_Contabil
        '
        Me.btn_Conta_Contabil.Enabled = False
        Me.btn_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil.Location = New System.Drawing.Point(207, 159)
        Me.btn_Conta_Contabil.Name = "btn_Conta_Contabil"
        Me.btn_Conta_Contabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil.TabIndex = 16
        Me.btn_Conta_Contabil.TabStop = False
        Me.btn_Conta_Contabil.Text = "..."
        Me.btn_Conta_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil.UseVisualStyleBackColor = True
        '
        'lbl_Lote
        '
        Me.lbl_Lote.Enabled = False
        Me.lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lote.Location = New System.Drawing.Point(233, 116)
        Me.lbl_Lote.Name = "lbl_Lote"
        Me.lbl_Lote.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Lote.TabIndex = 231
        Me.lbl_Lote.Text = "LOTE"
        '
        'txt_Historico
        '
        Me.txt_Historico.Enabled = False
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(147, 184)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 17
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Lote
        '
        Me.btn_Lote.Enabled = False
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(207, 111)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 12
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Contabil
        '
        Me.lbl_Conta_Contabil.Enabled = False
        Me.lbl_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil.Location = New System.Drawing.Point(234, 164)
        Me.lbl_Conta_Contabil.Name = "lbl_Conta_Contabil"
        Me.lbl_Conta_Contabil.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Conta_Contabil.TabIndex = 240
        Me.lbl_Conta_Contabil.Text = "CONTA CONTABIL "
        '
        'txt_Lote
        '
        Me.txt_Lote.Enabled = False
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(147, 112)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 11
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Chave_NFE
        '
        Me.txt_Chave_NFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Chave_NFE.Location = New System.Drawing.Point(159, 9)
        Me.txt_Chave_NFE.MaxLength = 44
        Me.txt_Chave_NFE.Name = "txt_Chave_NFE"
        Me.txt_Chave_NFE.Size = New System.Drawing.Size(370, 21)
        Me.txt_Chave_NFE.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(74, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 277
        Me.Label3.Text = "Chave NF-e"
        '
        'cmb_Importar_Parcial
        '
        Me.cmb_Importar_Parcial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Importar_Parcial.FormattingEnabled = True
        Me.cmb_Importar_Parcial.Items.AddRange(New Object() {"-", "Não", "Sim"})
        Me.cmb_Importar_Parcial.Location = New System.Drawing.Point(937, 33)
        Me.cmb_Importar_Parcial.Name = "cmb_Importar_Parcial"
        Me.cmb_Importar_Parcial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Importar_Parcial.TabIndex = 234
        Me.cmb_Importar_Parcial.Visible = False
        '
        'lab_Importar_Parcial
        '
        Me.lab_Importar_Parcial.AutoSize = True
        Me.lab_Importar_Parcial.Location = New System.Drawing.Point(805, 37)
        Me.lab_Importar_Parcial.Name = "lab_Importar_Parcial"
        Me.lab_Importar_Parcial.Size = New System.Drawing.Size(113, 13)
        Me.lab_Importar_Parcial.TabIndex = 233
        Me.lab_Importar_Parcial.Text = "Importar Parcialmente"
        Me.lab_Importar_Parcial.Visible = False
        '
        'gb_Importar_Produtos
        '
        Me.gb_Importar_Produtos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Importar_Produtos.Controls.Add(Me.btnImportarProdutosIndustrializadosInsumos)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_Fornecedor)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_Fornecedor)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Fornecedor)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label7)
        Me.gb_Importar_Produtos.Controls.Add(Me.cmb_SitTributariaECF)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label49)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_PrICMS_DUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label33)
        Me.gb_Importar_Produtos.Controls.Add(Me.lkb_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_Grade_Tributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label69)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Grade_Tributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_Grade_Tributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_CME_DUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label15)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_CME_FUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_CME_DUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_CME_FUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label2)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_CME_DUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_CME_FUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Importar_Produtos)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_Tipo_Item)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label12)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Tipo_Item)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_Tipo_Item)
        Me.gb_Importar_Produtos.Location = New System.Drawing.Point(517, 58)
        Me.gb_Importar_Produtos.Name = "gb_Importar_Produtos"
        Me.gb_Importar_Produtos.Size = New System.Drawing.Size(482, 314)
        Me.gb_Importar_Produtos.TabIndex = 4
        Me.gb_Importar_Produtos.TabStop = False
        Me.gb_Importar_Produtos.Text = " Dados Importar Produtos "
        '
        'btnImportarProdutosIndustrializadosInsumos
        '
        Me.btnImportarProdutosIndustrializadosInsumos.Location = New System.Drawing.Point(146, 231)
        Me.btnImportarProdutosIndustrializadosInsumos.Name = "btnImportarProdutosIndustrializadosInsumos"
        Me.btnImportarProdutosIndustrializadosInsumos.Size = New System.Drawing.Size(250, 23)
        Me.btnImportarProdutosIndustrializadosInsumos.TabIndex = 312
        Me.btnImportarProdutosIndustrializadosInsumos.Text = "Cadastrar Produtos Industrializados e Insumos"
        Me.btnImportarProdutosIndustrializadosInsumos.UseVisualStyleBackColor = True
        '
        'txt_Fornecedor
        '
        Me.txt_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor.Location = New System.Drawing.Point(146, 181)
        Me.txt_Fornecedor.Name = "txt_Fornecedor"
        Me.txt_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor.TabIndex = 308
        Me.txt_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Fornecedor
        '
        Me.lbl_Fornecedor.AutoSize = True
        Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor.Location = New System.Drawing.Point(233, 187)
        Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
        Me.lbl_Fornecedor.Size = New System.Drawing.Size(79, 13)
        Me.lbl_Fornecedor.TabIndex = 311
        Me.lbl_Fornecedor.Text = "FORNECEDOR"
        '
        'btn_Fornecedor
        '
        Me.btn_Fornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor.Location = New System.Drawing.Point(207, 180)
        Me.btn_Fornecedor.Name = "btn_Fornecedor"
        Me.btn_Fornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor.TabIndex = 309
        Me.btn_Fornecedor.TabStop = False
        Me.btn_Fornecedor.Text = "..."
        Me.btn_Fornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(23, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 13)
        Me.Label7.TabIndex = 310
        Me.Label7.Text = "Fornecedor Principal"
        '
        'cmb_SitTributariaECF
        '
        Me.cmb_SitTributariaECF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SitTributariaECF.FormattingEnabled = True
        Me.cmb_SitTributariaECF.Items.AddRange(New Object() {"I  - Isento", "N - Não Tributado", "F - Substituição Tributária", "T - Tributado pelo ICMS"})
        Me.cmb_SitTributariaECF.Location = New System.Drawing.Point(146, 135)
        Me.cmb_SitTributariaECF.Name = "cmb_SitTributariaECF"
        Me.cmb_SitTributariaECF.Size = New System.Drawing.Size(215, 21)
        Me.cmb_SitTributariaECF.TabIndex = 10
        Me.cmb_SitTributariaECF.Tag = ""
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(8, 139)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(119, 13)
        Me.Label49.TabIndex = 307
        Me.Label49.Tag = "tag_SitTributariaECF"
        Me.Label49.Text = "Situação Tributária ECF"
        '
        'txt_PrICMS_DUF
        '
        Me.txt_PrICMS_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrICMS_DUF.Location = New System.Drawing.Point(146, 158)
        Me.txt_PrICMS_DUF.Name = "txt_PrICMS_DUF"
        Me.txt_PrICMS_DUF.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrICMS_DUF.TabIndex = 11
        Me.txt_PrICMS_DUF.Tag = ""
        Me.txt_PrICMS_DUF.Text = "0,00"
        Me.txt_PrICMS_DUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(29, 162)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(98, 13)
        Me.Label33.TabIndex = 305
        Me.Label33.Tag = "tag_pricms_duf"
        Me.Label33.Text = "% ICMS Dentro UF"
        '
        'lkb_SubGrupo
        '
        Me.lkb_SubGrupo.AutoSize = True
        Me.lkb_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_SubGrupo.LinkColor = System.Drawing.Color.Black
        Me.lkb_SubGrupo.Location = New System.Drawing.Point(65, 20)
        Me.lkb_SubGrupo.Name = "lkb_SubGrupo"
        Me.lkb_SubGrupo.Size = New System.Drawing.Size(62, 13)
        Me.lkb_SubGrupo.TabIndex = 303
        Me.lkb_SubGrupo.TabStop = True
        Me.lkb_SubGrupo.Tag = "tag_marca"
        Me.lkb_SubGrupo.Text = "SubGrupo"
        '
        'txt_Grade_Tributaria
        '
        Me.txt_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grade_Tributaria.Location = New System.Drawing.Point(146, 112)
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
        Me.Label69.Location = New System.Drawing.Point(42, 116)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(85, 13)
        Me.Label69.TabIndex = 301
        Me.Label69.Tag = "tag_grade"
        Me.Label69.Text = "Grade Tributária"
        '
        'btn_Grade_Tributaria
        '
        Me.btn_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grade_Tributaria.Location = New System.Drawing.Point(206, 111)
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
        Me.lbl_Grade_Tributaria.Location = New System.Drawing.Point(233, 116)
        Me.lbl_Grade_Tributaria.Name = "lbl_Grade_Tributaria"
        Me.lbl_Grade_Tributaria.Size = New System.Drawing.Size(210, 13)
        Me.lbl_Grade_Tributaria.TabIndex = 302
        Me.lbl_Grade_Tributaria.Text = "GRADE TRIBUTARIA"
        '
        'txt_CME_DUF
        '
        Me.txt_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_DUF.Location = New System.Drawing.Point(146, 88)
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
        Me.Label15.Location = New System.Drawing.Point(35, 68)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 297
        Me.Label15.Tag = "tag_cme_fuf"
        Me.Label15.Text = "Natureza Fora UF"
        '
        'btn_CME_FUF
        '
        Me.btn_CME_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_FUF.Location = New System.Drawing.Point(206, 63)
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
        Me.lbl_CME_DUF.Location = New System.Drawing.Point(233, 92)
        Me.lbl_CME_DUF.Name = "lbl_CME_DUF"
        Me.lbl_CME_DUF.Size = New System.Drawing.Size(210, 13)
        Me.lbl_CME_DUF.TabIndex = 298
        Me.lbl_CME_DUF.Text = "CME DENTRO UF"
        '
        'txt_CME_FUF
        '
        Me.txt_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_FUF.Location = New System.Drawing.Point(146, 64)
        Me.txt_CME_FUF.MaxLength = 9
        Me.txt_CME_FUF.Name = "txt_CME_FUF"
        Me.txt_CME_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_FUF.TabIndex = 4
        Me.txt_CME_FUF.Tag = "tag_cme_fuf"
        Me.txt_CME_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 299
        Me.Label2.Tag = "tag_cme_duf"
        Me.Label2.Text = "Natureza Dentro UF"
        '
        'btn_CME_DUF
        '
        Me.btn_CME_DUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_DUF.Location = New System.Drawing.Point(206, 87)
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
        Me.lbl_CME_FUF.Location = New System.Drawing.Point(233, 68)
        Me.lbl_CME_FUF.Name = "lbl_CME_FUF"
        Me.lbl_CME_FUF.Size = New System.Drawing.Size(210, 13)
        Me.lbl_CME_FUF.TabIndex = 300
        Me.lbl_CME_FUF.Text = "CME FORA UF"
        '
        'btn_Importar_Produtos
        '
        Me.btn_Importar_Produtos.Location = New System.Drawing.Point(146, 206)
        Me.btn_Importar_Produtos.Name = "btn_Importar_Produtos"
        Me.btn_Importar_Produtos.Size = New System.Drawing.Size(195, 23)
        Me.btn_Importar_Produtos.TabIndex = 12
        Me.btn_Importar_Produtos.Text = "Cadastrar Produtos Selecionados"
        Me.btn_Importar_Produtos.UseVisualStyleBackColor = True
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(146, 16)
        Me.txt_SubGrupo.MaxLength = 9
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 0
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(206, 15)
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
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(233, 20)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(210, 13)
        Me.lbl_SubGrupo.TabIndex = 72
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'txt_Tipo_Item
        '
        Me.txt_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Item.Location = New System.Drawing.Point(146, 40)
        Me.txt_Tipo_Item.MaxLength = 9
        Me.txt_Tipo_Item.Name = "txt_Tipo_Item"
        Me.txt_Tipo_Item.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Item.TabIndex = 2
        Me.txt_Tipo_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(65, 44)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 13)
        Me.Label12.TabIndex = 73
        Me.Label12.Text = "Tipo Item"
        '
        'btn_Tipo_Item
        '
        Me.btn_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Item.Location = New System.Drawing.Point(206, 39)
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
        Me.lbl_Tipo_Item.Location = New System.Drawing.Point(233, 44)
        Me.lbl_Tipo_Item.Name = "lbl_Tipo_Item"
        Me.lbl_Tipo_Item.Size = New System.Drawing.Size(210, 13)
        Me.lbl_Tipo_Item.TabIndex = 74
        Me.lbl_Tipo_Item.Text = "TIPO ITEM"
        '
        'btn_Arquivo_XML
        '
        Me.btn_Arquivo_XML.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Arquivo_XML.Location = New System.Drawing.Point(707, 32)
        Me.btn_Arquivo_XML.Name = "btn_Arquivo_XML"
        Me.btn_Arquivo_XML.Size = New System.Drawing.Size(25, 23)
        Me.btn_Arquivo_XML.TabIndex = 2
        Me.btn_Arquivo_XML.Text = "..."
        Me.btn_Arquivo_XML.UseVisualStyleBackColor = True
        '
        'ed_ArquivoXML
        '
        Me.ed_ArquivoXML.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ArquivoXML.Location = New System.Drawing.Point(159, 33)
        Me.ed_ArquivoXML.Name = "ed_ArquivoXML"
        Me.ed_ArquivoXML.Size = New System.Drawing.Size(547, 21)
        Me.ed_ArquivoXML.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(72, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 106
        Me.Label1.Text = "Arquivo XML"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ContadorPesquisa, Me.NR_DOCUMENTO, Me.DT_EMISSAO, Me.DS_FORNECEDOR, Me.NR_CHAVE_NFE, Me.NR_ITENS, Me.VL_TOTAL})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 400)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1197, 88)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'ContadorPesquisa
        '
        Me.ContadorPesquisa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.ContadorPesquisa.DataPropertyName = "CD_CONTADOR_PESQUISA"
        Me.ContadorPesquisa.FillWeight = 10.0!
        Me.ContadorPesquisa.HeaderText = "Item"
        Me.ContadorPesquisa.Name = "ContadorPesquisa"
        Me.ContadorPesquisa.ReadOnly = True
        Me.ContadorPesquisa.Width = 54
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        '
        'DS_FORNECEDOR
        '
        Me.DS_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FORNECEDOR.DataPropertyName = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.HeaderText = "Fornecedor"
        Me.DS_FORNECEDOR.Name = "DS_FORNECEDOR"
        '
        'NR_CHAVE_NFE
        '
        Me.NR_CHAVE_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CHAVE_NFE.DataPropertyName = "NR_CHAVE_NFE"
        Me.NR_CHAVE_NFE.HeaderText = "Chave NF-e"
        Me.NR_CHAVE_NFE.Name = "NR_CHAVE_NFE"
        Me.NR_CHAVE_NFE.Width = 325
        '
        'NR_ITENS
        '
        Me.NR_ITENS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ITENS.DataPropertyName = "NR_ITENS"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_ITENS.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_ITENS.HeaderText = "Nr. Itens"
        Me.NR_ITENS.Name = "NR_ITENS"
        Me.NR_ITENS.Width = 80
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_TOTAL.HeaderText = "Vl. Total Nota"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.Width = 150
        '
        'dgv_Produtos
        '
        Me.dgv_Produtos.AllowUserToAddRows = False
        Me.dgv_Produtos.AllowUserToDeleteRows = False
        Me.dgv_Produtos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Produtos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Produtos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ContadorProdutos, Me.CD_MATERIAL, Me.CD_MATERIAL_VINCULADO, Me.CD_CODBARRA, Me.CD_CODBARRA_XML, Me.CD_NCM_ITEM, Me.CD_CME, Me.DS_CME, Me.DS_MATERIAL, Me.DS_MATERIAL_SISTEMA, Me.DS_UNIDADE, Me.DS_CFOP, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_OUTROS_CREDITOS, Me.VL_TOTAL_ITEM, Me.NR_MARGEM_SITUACAO_TRIBUTARIA, Me.CD_ID, Me.CD_ORIGEM, Me.CD_UNIDADE_CONVERSAO, Me.CD_ALMOXARIFADO, Me.CD_LOTE, Me.PR_REDUCAO, Me.AL_ICMS, Me.BTN_PESQ_LOTE})
        Me.dgv_Produtos.ContextMenuStrip = Me.bar_Menu_Similares
        Me.dgv_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Produtos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Produtos.Location = New System.Drawing.Point(0, 488)
        Me.dgv_Produtos.Name = "dgv_Produtos"
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Produtos.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgv_Produtos.RowTemplate.Height = 16
        Me.dgv_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos.Size = New System.Drawing.Size(1197, 261)
        Me.dgv_Produtos.TabIndex = 3
        '
        'bar_Menu_Similares
        '
        Me.bar_Menu_Similares.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.bar_Menu_Similares.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Vincular_Produtos_Semelhantes, Me.btn_Atualizar_NCM})
        Me.bar_Menu_Similares.Name = "bar_Menu_Similares"
        Me.bar_Menu_Similares.Size = New System.Drawing.Size(299, 48)
        '
        'btn_Vincular_Produtos_Semelhantes
        '
        Me.btn_Vincular_Produtos_Semelhantes.Name = "btn_Vincular_Produtos_Semelhantes"
        Me.btn_Vincular_Produtos_Semelhantes.Size = New System.Drawing.Size(298, 22)
        Me.btn_Vincular_Produtos_Semelhantes.Text = "Vincular - Produtos Semelhantes/Similares"
        '
        'btn_Atualizar_NCM
        '
        Me.btn_Atualizar_NCM.Name = "btn_Atualizar_NCM"
        Me.btn_Atualizar_NCM.Size = New System.Drawing.Size(298, 22)
        Me.btn_Atualizar_NCM.Text = "Atualizar NCM's dos Produtos"
        '
        'ContadorProdutos
        '
        Me.ContadorProdutos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.ContadorProdutos.DataPropertyName = "CD_CONTADOR_PRODUTOS"
        Me.ContadorProdutos.FillWeight = 400.0!
        Me.ContadorProdutos.HeaderText = "Item"
        Me.ContadorProdutos.MinimumWidth = 52
        Me.ContadorProdutos.Name = "ContadorProdutos"
        Me.ContadorProdutos.ReadOnly = True
        Me.ContadorProdutos.Width = 54
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle7
        Me.CD_MATERIAL.HeaderText = "Cód. XML"
        Me.CD_MATERIAL.MinimumWidth = 100
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        '
        'CD_MATERIAL_VINCULADO
        '
        Me.CD_MATERIAL_VINCULADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_VINCULADO.DataPropertyName = "CD_MATERIAL_VINCULADO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_VINCULADO.DefaultCellStyle = DataGridViewCellStyle8
        Me.CD_MATERIAL_VINCULADO.HeaderText = "Cód. Sistema"
        Me.CD_MATERIAL_VINCULADO.MinimumWidth = 95
        Me.CD_MATERIAL_VINCULADO.Name = "CD_MATERIAL_VINCULADO"
        Me.CD_MATERIAL_VINCULADO.Width = 95
        '
        'CD_CODBARRA
        '
        Me.CD_CODBARRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODBARRA.DataPropertyName = "CD_CODBARRA"
        Me.CD_CODBARRA.HeaderText = "Cód. Barras"
        Me.CD_CODBARRA.MinimumWidth = 100
        Me.CD_CODBARRA.Name = "CD_CODBARRA"
        Me.CD_CODBARRA.ReadOnly = True
        Me.CD_CODBARRA.Visible = False
        '
        'CD_CODBARRA_XML
        '
        Me.CD_CODBARRA_XML.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODBARRA_XML.DataPropertyName = "CD_CODBARRA_XML"
        Me.CD_CODBARRA_XML.HeaderText = "Cód. Barras NF-e"
        Me.CD_CODBARRA_XML.MinimumWidth = 115
        Me.CD_CODBARRA_XML.Name = "CD_CODBARRA_XML"
        Me.CD_CODBARRA_XML.Width = 115
        '
        'CD_NCM_ITEM
        '
        Me.CD_NCM_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NCM_ITEM.DataPropertyName = "CD_NCM"
        Me.CD_NCM_ITEM.HeaderText = "NCM"
        Me.CD_NCM_ITEM.MinimumWidth = 70
        Me.CD_NCM_ITEM.Name = "CD_NCM_ITEM"
        Me.CD_NCM_ITEM.ReadOnly = True
        Me.CD_NCM_ITEM.Width = 70
        '
        'CD_CME
        '
        Me.CD_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME.DataPropertyName = "CD_CME"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CME.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_CME.HeaderText = "Natureza"
        Me.CD_CME.MinimumWidth = 70
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.ReadOnly = True
        Me.CD_CME.Width = 70
        '
        'DS_CME
        '
        Me.DS_CME.DataPropertyName = "DS_CME"
        Me.DS_CME.HeaderText = "DS_CME"
        Me.DS_CME.Name = "DS_CME"
        Me.DS_CME.ReadOnly = True
        Me.DS_CME.Visible = False
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle10.Format = "d"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle10
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.MinimumWidth = 100
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'DS_MATERIAL_SISTEMA
        '
        Me.DS_MATERIAL_SISTEMA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_SISTEMA.DataPropertyName = "DS_MATERIAL_VINCULADO"
        Me.DS_MATERIAL_SISTEMA.HeaderText = "Material Sistema"
        Me.DS_MATERIAL_SISTEMA.MinimumWidth = 100
        Me.DS_MATERIAL_SISTEMA.Name = "DS_MATERIAL_SISTEMA"
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle11
        Me.DS_UNIDADE.HeaderText = "Unidade"
        Me.DS_UNIDADE.MaxInputLength = 3
        Me.DS_UNIDADE.MinimumWidth = 50
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.Width = 50
        '
        'DS_CFOP
        '
        Me.DS_CFOP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CFOP.DataPropertyName = "DS_CFOP"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_CFOP.DefaultCellStyle = DataGridViewCellStyle12
        Me.DS_CFOP.HeaderText = "CFOP"
        Me.DS_CFOP.MinimumWidth = 50
        Me.DS_CFOP.Name = "DS_CFOP"
        Me.DS_CFOP.ReadOnly = True
        Me.DS_CFOP.Width = 50
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.MinimumWidth = 100
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.ReadOnly = True
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.MinimumWidth = 100
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.ReadOnly = True
        '
        'VL_OUTROS_CREDITOS
        '
        Me.VL_OUTROS_CREDITOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OUTROS_CREDITOS.DataPropertyName = "VL_OUTROS_CREDITOS"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        Me.VL_OUTROS_CREDITOS.DefaultCellStyle = DataGridViewCellStyle15
        Me.VL_OUTROS_CREDITOS.HeaderText = "Vl. Out. Créd."
        Me.VL_OUTROS_CREDITOS.MinimumWidth = 100
        Me.VL_OUTROS_CREDITOS.Name = "VL_OUTROS_CREDITOS"
        Me.VL_OUTROS_CREDITOS.ReadOnly = True
        '
        'VL_TOTAL_ITEM
        '
        Me.VL_TOTAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_ITEM.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.VL_TOTAL_ITEM.DefaultCellStyle = DataGridViewCellStyle16
        Me.VL_TOTAL_ITEM.HeaderText = "Vl. Total"
        Me.VL_TOTAL_ITEM.MinimumWidth = 150
        Me.VL_TOTAL_ITEM.Name = "VL_TOTAL_ITEM"
        Me.VL_TOTAL_ITEM.ReadOnly = True
        Me.VL_TOTAL_ITEM.Width = 150
        '
        'NR_MARGEM_SITUACAO_TRIBUTARIA
        '
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DataPropertyName = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.HeaderText = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Name = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.ReadOnly = True
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Visible = False
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        '
        'CD_ORIGEM
        '
        Me.CD_ORIGEM.DataPropertyName = "CD_ORIGEM"
        Me.CD_ORIGEM.HeaderText = "CD_ORIGEM"
        Me.CD_ORIGEM.Name = "CD_ORIGEM"
        Me.CD_ORIGEM.Visible = False
        '
        'CD_UNIDADE_CONVERSAO
        '
        Me.CD_UNIDADE_CONVERSAO.DataPropertyName = "CD_UNIDADE_CONVERSAO"
        Me.CD_UNIDADE_CONVERSAO.HeaderText = "CD_UNIDADE_CONVERSAO"
        Me.CD_UNIDADE_CONVERSAO.Name = "CD_UNIDADE_CONVERSAO"
        Me.CD_UNIDADE_CONVERSAO.Visible = False
        '
        'CD_ALMOXARIFADO
        '
        Me.CD_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ALMOXARIFADO.DataPropertyName = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.HeaderText = "Almoxarifado"
        Me.CD_ALMOXARIFADO.MinimumWidth = 75
        Me.CD_ALMOXARIFADO.Name = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.Width = 75
        '
        'CD_LOTE
        '
        Me.CD_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        Me.CD_LOTE.HeaderText = "Lote"
        Me.CD_LOTE.MinimumWidth = 60
        Me.CD_LOTE.Name = "CD_LOTE"
        Me.CD_LOTE.Width = 60
        '
        'PR_REDUCAO
        '
        Me.PR_REDUCAO.DataPropertyName = "PR_REDUCAO"
        Me.PR_REDUCAO.HeaderText = "PR_REDUCAO"
        Me.PR_REDUCAO.Name = "PR_REDUCAO"
        Me.PR_REDUCAO.Visible = False
        '
        'AL_ICMS
        '
        Me.AL_ICMS.DataPropertyName = "AL_ICMS"
        Me.AL_ICMS.HeaderText = "AL_ICMS"
        Me.AL_ICMS.Name = "AL_ICMS"
        Me.AL_ICMS.Visible = False
        '
        'BTN_PESQ_LOTE
        '
        Me.BTN_PESQ_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.BTN_PESQ_LOTE.DataPropertyName = "BTN_PESQ_LOTE"
        Me.BTN_PESQ_LOTE.HeaderText = ""
        Me.BTN_PESQ_LOTE.Name = "BTN_PESQ_LOTE"
        Me.BTN_PESQ_LOTE.Width = 5
        '
        'frm_Importar_NFe_NotaFiscal_Entrada
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1197, 749)
        Me.Controls.Add(Me.dgv_Produtos)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Importar_NFe_NotaFiscal_Entrada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Importar Dados NF-e [Notas de Compra]"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gb_Importar_Produtos.ResumeLayout(False)
        Me.gb_Importar_Produtos.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu_Similares.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
