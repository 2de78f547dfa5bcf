Partial Class frm_PesqMateriais_Gravar_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PesqMateriais_Gravar_Ordem_Compra_Itens))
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
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnl_Filtros_Pesquisa = New System.Windows.Forms.Panel()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_MultiSelecao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.txt_Texto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Metodo = New System.Windows.Forms.ComboBox()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Estoque = New System.Windows.Forms.Panel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Estoque_Filial = New System.Windows.Forms.TabPage()
        Me.dgv_Estoque = New System.Windows.Forms.DataGridView()
        Me.DS_IMAGEM_ESTOQUE = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_TRANSFERENCIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO_GERAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Estoque_Totais = New System.Windows.Forms.DataGridView()
        Me.DS_IMAGEM_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CD_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BARRA_VERTICAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ABREVIATURA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_REPOSICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PERCENTUAL_RED_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS_DENTRO_UF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IPI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ATIVO_EXTENSO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_VlVenda_Indice_Pagamento = New System.Windows.Forms.TabPage()
        Me.dgv_VlVenda_Indice_Pagamento = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_INDICE_VENDA_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_CALCULADO_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Filtros_Pesquisa.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        Me.pnl_Estoque.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Estoque_Filial.SuspendLayout()
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Estoque_Totais, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_VlVenda_Indice_Pagamento.SuspendLayout()
        CType(Me.dgv_VlVenda_Indice_Pagamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Filtros_Pesquisa
        '
        Me.pnl_Filtros_Pesquisa.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Nav_Bar)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.txt_Texto)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label3)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.cmb_Metodo)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.cmb_Campos)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label2)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label1)
        Me.pnl_Filtros_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtros_Pesquisa.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Filtros_Pesquisa.Name = "pnl_Filtros_Pesquisa"
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(1088, 96)
        Me.pnl_Filtros_Pesquisa.TabIndex = 14
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_MultiSelecao, Me.btn_Salvar, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Informacao, Me.btn_Sair})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1088, 25)
        Me.Nav_Bar.TabIndex = 30
        Me.Nav_Bar.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.Text = "ToolStripButton1"
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.Text = "ToolStripButton2"
        '
        'btn_MultiSelecao
        '
        Me.btn_MultiSelecao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_MultiSelecao.Image = CType(resources.GetObject("btn_MultiSelecao.Image"), System.Drawing.Image)
        Me.btn_MultiSelecao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_MultiSelecao.Name = "btn_MultiSelecao"
        Me.btn_MultiSelecao.Size = New System.Drawing.Size(23, 22)
        Me.btn_MultiSelecao.Text = "ToolStripButton3"
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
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
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.Text = "ToolStripButton4"
        '
        'txt_Texto
        '
        Me.txt_Texto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Texto.Location = New System.Drawing.Point(249, 68)
        Me.txt_Texto.Name = "txt_Texto"
        Me.txt_Texto.Size = New System.Drawing.Size(478, 21)
        Me.txt_Texto.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(246, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Texto"
        '
        'cmb_Metodo
        '
        Me.cmb_Metodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Metodo.FormattingEnabled = True
        Me.cmb_Metodo.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO"})
        Me.cmb_Metodo.Location = New System.Drawing.Point(61, 68)
        Me.cmb_Metodo.Name = "cmb_Metodo"
        Me.cmb_Metodo.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Metodo.TabIndex = 3
        '
        'cmb_Campos
        '
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Campos.FormattingEnabled = True
        Me.cmb_Campos.Items.AddRange(New Object() {"CÓDIGO", "MATERIAL", "CÓDIGO DE BARRAS"})
        Me.cmb_Campos.Location = New System.Drawing.Point(61, 44)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Campos.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Método"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Campo"
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 550)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1088, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 528)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1088, 22)
        Me.sta_Info.TabIndex = 28
        Me.sta_Info.Text = "StatusStrip1"
        '
        'st_Pesquisa
        '
        Me.st_Pesquisa.AutoSize = False
        Me.st_Pesquisa.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Pesquisa.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Size = New System.Drawing.Size(400, 17)
        Me.st_Pesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Estoque
        '
        Me.pnl_Estoque.Controls.Add(Me.tab_Principal)
        Me.pnl_Estoque.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Estoque.Location = New System.Drawing.Point(0, 278)
        Me.pnl_Estoque.Name = "pnl_Estoque"
        Me.pnl_Estoque.Size = New System.Drawing.Size(1088, 250)
        Me.pnl_Estoque.TabIndex = 104
        Me.pnl_Estoque.Visible = False
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Estoque_Filial)
        Me.tab_Principal.Controls.Add(Me.tab_VlVenda_Indice_Pagamento)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 0)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1088, 250)
        Me.tab_Principal.TabIndex = 103
        '
        'tab_Estoque_Filial
        '
        Me.tab_Estoque_Filial.Controls.Add(Me.dgv_Estoque)
        Me.tab_Estoque_Filial.Controls.Add(Me.dgv_Estoque_Totais)
        Me.tab_Estoque_Filial.Location = New System.Drawing.Point(4, 22)
        Me.tab_Estoque_Filial.Name = "tab_Estoque_Filial"
        Me.tab_Estoque_Filial.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Estoque_Filial.Size = New System.Drawing.Size(1080, 224)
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
        Me.dgv_Estoque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_IMAGEM_ESTOQUE, Me.CD_FILIAL, Me.DS_FILIAL, Me.NR_QUANTIDADE_ORCAMENTO, Me.NR_QUANTIDADE_TRANSFERENCIA, Me.NR_ESTOQUE, Me.NR_TOTAL, Me.NR_INDICE_FILIAL, Me.NR_CPFCNPJ_FILIAL, Me.NR_ESTOQUE_MINIMO_GERAL})
        Me.dgv_Estoque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Estoque.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Estoque.MultiSelect = False
        Me.dgv_Estoque.Name = "dgv_Estoque"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Estoque.RowTemplate.Height = 16
        Me.dgv_Estoque.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque.Size = New System.Drawing.Size(1074, 175)
        Me.dgv_Estoque.TabIndex = 106
        '
        'DS_IMAGEM_ESTOQUE
        '
        Me.DS_IMAGEM_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_IMAGEM_ESTOQUE.HeaderText = ""
        Me.DS_IMAGEM_ESTOQUE.Name = "DS_IMAGEM_ESTOQUE"
        Me.DS_IMAGEM_ESTOQUE.ToolTipText = "Verde - POSSUI ESTOQUE    Vermelho - SEM ESTOQUE    Amarelo - ESTOQUE MINIMO"
        Me.DS_IMAGEM_ESTOQUE.Width = 30
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_FILIAL.HeaderText = "Cód."
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 40
        '
        'DS_FILIAL
        '
        Me.DS_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FILIAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.DS_FILIAL.HeaderText = "Filial"
        Me.DS_FILIAL.Name = "DS_FILIAL"
        '
        'NR_QUANTIDADE_ORCAMENTO
        '
        Me.NR_QUANTIDADE_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORCAMENTO.DataPropertyName = "NR_QUANTIDADE_ORCAMENTO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.NR_QUANTIDADE_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_QUANTIDADE_ORCAMENTO.HeaderText = "Orçamento"
        Me.NR_QUANTIDADE_ORCAMENTO.Name = "NR_QUANTIDADE_ORCAMENTO"
        Me.NR_QUANTIDADE_ORCAMENTO.Width = 85
        '
        'NR_QUANTIDADE_TRANSFERENCIA
        '
        Me.NR_QUANTIDADE_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_TRANSFERENCIA.DataPropertyName = "NR_QUANTIDADE_TRANSFERENCIA"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.NR_QUANTIDADE_TRANSFERENCIA.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_QUANTIDADE_TRANSFERENCIA.HeaderText = "Solic. Transf."
        Me.NR_QUANTIDADE_TRANSFERENCIA.Name = "NR_QUANTIDADE_TRANSFERENCIA"
        Me.NR_QUANTIDADE_TRANSFERENCIA.Width = 110
        '
        'NR_ESTOQUE
        '
        Me.NR_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.NR_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_ESTOQUE.HeaderText = "Estoque"
        Me.NR_ESTOQUE.Name = "NR_ESTOQUE"
        '
        'NR_TOTAL
        '
        Me.NR_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_TOTAL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.NR_TOTAL.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_TOTAL.HeaderText = "Total"
        Me.NR_TOTAL.Name = "NR_TOTAL"
        '
        'NR_INDICE_FILIAL
        '
        Me.NR_INDICE_FILIAL.DataPropertyName = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.HeaderText = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Name = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Visible = False
        '
        'NR_CPFCNPJ_FILIAL
        '
        Me.NR_CPFCNPJ_FILIAL.DataPropertyName = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.HeaderText = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.Name = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.Visible = False
        '
        'NR_ESTOQUE_MINIMO_GERAL
        '
        Me.NR_ESTOQUE_MINIMO_GERAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_MINIMO_GERAL.DataPropertyName = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_GERAL.HeaderText = "NR_MINIMO_ESTOQUE"
        Me.NR_ESTOQUE_MINIMO_GERAL.Name = "NR_ESTOQUE_MINIMO_GERAL"
        Me.NR_ESTOQUE_MINIMO_GERAL.Visible = False
        '
        'dgv_Estoque_Totais
        '
        Me.dgv_Estoque_Totais.AllowUserToAddRows = False
        Me.dgv_Estoque_Totais.AllowUserToDeleteRows = False
        Me.dgv_Estoque_Totais.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Estoque_Totais.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Estoque_Totais.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Estoque_Totais.ColumnHeadersVisible = False
        Me.dgv_Estoque_Totais.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_IMAGEM_ESTOQUE_TOTAL, Me.CD_FILIAL_TOTAL, Me.DS_FILIAL_TOTAL, Me.NR_QUANTIDADE_ORCAMENTO_TOTAL, Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL, Me.NR_ESTOQUE_TOTAL, Me.NR_ESTOQUE_DISPONIVEL_TOTAL, Me.NR_INDICE_FILIAL_TOTAL, Me.NR_CPFCNPJ_FILIAL_TOTAL, Me.X_BARRA_VERTICAL, Me.NR_ESTOQUE_MINIMO_TOTAL})
        Me.dgv_Estoque_Totais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Estoque_Totais.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque_Totais.Location = New System.Drawing.Point(3, 178)
        Me.dgv_Estoque_Totais.MultiSelect = False
        Me.dgv_Estoque_Totais.Name = "dgv_Estoque_Totais"
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque_Totais.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgv_Estoque_Totais.RowTemplate.Height = 16
        Me.dgv_Estoque_Totais.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque_Totais.Size = New System.Drawing.Size(1074, 43)
        Me.dgv_Estoque_Totais.TabIndex = 105
        '
        'DS_IMAGEM_ESTOQUE_TOTAL
        '
        Me.DS_IMAGEM_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_IMAGEM_ESTOQUE_TOTAL.HeaderText = ""
        Me.DS_IMAGEM_ESTOQUE_TOTAL.Name = "DS_IMAGEM_ESTOQUE_TOTAL"
        Me.DS_IMAGEM_ESTOQUE_TOTAL.Width = 30
        '
        'CD_FILIAL_TOTAL
        '
        Me.CD_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_TOTAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_TOTAL.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_FILIAL_TOTAL.HeaderText = "Cód."
        Me.CD_FILIAL_TOTAL.Name = "CD_FILIAL_TOTAL"
        Me.CD_FILIAL_TOTAL.Width = 40
        '
        'DS_FILIAL_TOTAL
        '
        Me.DS_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FILIAL_TOTAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL_TOTAL.DefaultCellStyle = DataGridViewCellStyle10
        Me.DS_FILIAL_TOTAL.HeaderText = "Filial"
        Me.DS_FILIAL_TOTAL.Name = "DS_FILIAL_TOTAL"
        '
        'NR_QUANTIDADE_ORCAMENTO_TOTAL
        '
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.DataPropertyName = "NR_QUANTIDADE_ORCAMENTO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.DefaultCellStyle = DataGridViewCellStyle11
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.HeaderText = "Orçamento"
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.Name = "NR_QUANTIDADE_ORCAMENTO_TOTAL"
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.Width = 85
        '
        'NR_QUANTIDADE_TRANSFERENCIA_TOTAL
        '
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.DataPropertyName = "NR_QUANTIDADE_TRANSFERENCIA"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.HeaderText = "Solic. Transf."
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.Name = "NR_QUANTIDADE_TRANSFERENCIA_TOTAL"
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.Width = 110
        '
        'NR_ESTOQUE_TOTAL
        '
        Me.NR_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_TOTAL.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.NR_ESTOQUE_TOTAL.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_ESTOQUE_TOTAL.HeaderText = "Estoque"
        Me.NR_ESTOQUE_TOTAL.Name = "NR_ESTOQUE_TOTAL"
        '
        'NR_ESTOQUE_DISPONIVEL_TOTAL
        '
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = "0"
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.DefaultCellStyle = DataGridViewCellStyle14
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.Name = "NR_ESTOQUE_DISPONIVEL_TOTAL"
        '
        'NR_INDICE_FILIAL_TOTAL
        '
        Me.NR_INDICE_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_INDICE_FILIAL_TOTAL.DataPropertyName = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL_TOTAL.HeaderText = "Indíce"
        Me.NR_INDICE_FILIAL_TOTAL.Name = "NR_INDICE_FILIAL_TOTAL"
        Me.NR_INDICE_FILIAL_TOTAL.Visible = False
        Me.NR_INDICE_FILIAL_TOTAL.Width = 40
        '
        'NR_CPFCNPJ_FILIAL_TOTAL
        '
        Me.NR_CPFCNPJ_FILIAL_TOTAL.DataPropertyName = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.HeaderText = "NR_CPFCNPJ_FILIAL_TOTAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.Name = "NR_CPFCNPJ_FILIAL_TOTAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.Visible = False
        '
        'X_BARRA_VERTICAL
        '
        Me.X_BARRA_VERTICAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BARRA_VERTICAL.HeaderText = ""
        Me.X_BARRA_VERTICAL.Name = "X_BARRA_VERTICAL"
        Me.X_BARRA_VERTICAL.Width = 17
        '
        'NR_ESTOQUE_MINIMO_TOTAL
        '
        Me.NR_ESTOQUE_MINIMO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_MINIMO_TOTAL.DataPropertyName = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_TOTAL.HeaderText = "NR_MINIMO_ESTOQUE"
        Me.NR_ESTOQUE_MINIMO_TOTAL.Name = "NR_ESTOQUE_MINIMO_TOTAL"
        Me.NR_ESTOQUE_MINIMO_TOTAL.Visible = False
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL, Me.DS_MATERIAL_NF, Me.DS_ABREVIATURA, Me.VL_CUSTO_REPOSICAO, Me.NR_QUANTIDADE_VENDA, Me.NR_PERCENTUAL_RED_ICMS, Me.AL_ICMS_DENTRO_UF, Me.NR_MARGEM_SITUACAO_TRIBUTARIA, Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES, Me.AL_IPI, Me.X_ATIVO_EXTENSO, Me.NR_INDICE_CALCULO_QUANTIDADE_PESO, Me.DS_OBS_VENDA})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 96)
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1088, 182)
        Me.dgv_Pesquisa.TabIndex = 105
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle16
        Me.CD_MATERIAL.FillWeight = 10.15228!
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        '
        'DS_MATERIAL_NF
        '
        Me.DS_MATERIAL_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_NF.DataPropertyName = "DS_MATERIAL_NF"
        Me.DS_MATERIAL_NF.HeaderText = "Produto"
        Me.DS_MATERIAL_NF.Name = "DS_MATERIAL_NF"
        Me.DS_MATERIAL_NF.ReadOnly = True
        '
        'DS_ABREVIATURA
        '
        Me.DS_ABREVIATURA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ABREVIATURA.DataPropertyName = "DS_ABREVIATURA"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.Format = "d"
        DataGridViewCellStyle17.NullValue = Nothing
        Me.DS_ABREVIATURA.DefaultCellStyle = DataGridViewCellStyle17
        Me.DS_ABREVIATURA.HeaderText = "UND"
        Me.DS_ABREVIATURA.Name = "DS_ABREVIATURA"
        Me.DS_ABREVIATURA.ReadOnly = True
        Me.DS_ABREVIATURA.Width = 35
        '
        'VL_CUSTO_REPOSICAO
        '
        Me.VL_CUSTO_REPOSICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_REPOSICAO.DataPropertyName = "VL_CUSTO_REPOSICAO"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "N2"
        DataGridViewCellStyle18.NullValue = Nothing
        Me.VL_CUSTO_REPOSICAO.DefaultCellStyle = DataGridViewCellStyle18
        Me.VL_CUSTO_REPOSICAO.HeaderText = "Valor Venda"
        Me.VL_CUSTO_REPOSICAO.Name = "VL_CUSTO_REPOSICAO"
        Me.VL_CUSTO_REPOSICAO.Width = 111
        '
        'NR_QUANTIDADE_VENDA
        '
        Me.NR_QUANTIDADE_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_VENDA.DataPropertyName = "NR_QUANTIDADE_VENDA"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "N2"
        DataGridViewCellStyle19.NullValue = "0"
        Me.NR_QUANTIDADE_VENDA.DefaultCellStyle = DataGridViewCellStyle19
        Me.NR_QUANTIDADE_VENDA.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_VENDA.Name = "NR_QUANTIDADE_VENDA"
        '
        'NR_PERCENTUAL_RED_ICMS
        '
        Me.NR_PERCENTUAL_RED_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PERCENTUAL_RED_ICMS.DataPropertyName = "NR_PERCENTUAL_RED_ICMS"
        Me.NR_PERCENTUAL_RED_ICMS.HeaderText = "% Red. Icms"
        Me.NR_PERCENTUAL_RED_ICMS.Name = "NR_PERCENTUAL_RED_ICMS"
        Me.NR_PERCENTUAL_RED_ICMS.ReadOnly = True
        Me.NR_PERCENTUAL_RED_ICMS.Visible = False
        Me.NR_PERCENTUAL_RED_ICMS.Width = 95
        '
        'AL_ICMS_DENTRO_UF
        '
        Me.AL_ICMS_DENTRO_UF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_ICMS_DENTRO_UF.DataPropertyName = "AL_ICMS_DENTRO_UF"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_ICMS_DENTRO_UF.DefaultCellStyle = DataGridViewCellStyle20
        Me.AL_ICMS_DENTRO_UF.HeaderText = "% Icms"
        Me.AL_ICMS_DENTRO_UF.Name = "AL_ICMS_DENTRO_UF"
        Me.AL_ICMS_DENTRO_UF.ReadOnly = True
        Me.AL_ICMS_DENTRO_UF.Visible = False
        Me.AL_ICMS_DENTRO_UF.Width = 80
        '
        'NR_MARGEM_SITUACAO_TRIBUTARIA
        '
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DataPropertyName = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DefaultCellStyle = DataGridViewCellStyle21
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.HeaderText = "% ST"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Name = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.ReadOnly = True
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Visible = False
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Width = 70
        '
        'NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES
        '
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.DataPropertyName = "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.HeaderText = "% ST Simples"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.Name = "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.ReadOnly = True
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.Visible = False
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.Width = 110
        '
        'AL_IPI
        '
        Me.AL_IPI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_IPI.DataPropertyName = "AL_IPI"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_IPI.DefaultCellStyle = DataGridViewCellStyle22
        Me.AL_IPI.HeaderText = "% Ipi"
        Me.AL_IPI.Name = "AL_IPI"
        Me.AL_IPI.ReadOnly = True
        Me.AL_IPI.Visible = False
        Me.AL_IPI.Width = 70
        '
        'X_ATIVO_EXTENSO
        '
        Me.X_ATIVO_EXTENSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ATIVO_EXTENSO.DataPropertyName = "X_ATIVO_EXTENSO"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_ATIVO_EXTENSO.DefaultCellStyle = DataGridViewCellStyle23
        Me.X_ATIVO_EXTENSO.HeaderText = "Ativo"
        Me.X_ATIVO_EXTENSO.Name = "X_ATIVO_EXTENSO"
        Me.X_ATIVO_EXTENSO.ReadOnly = True
        Me.X_ATIVO_EXTENSO.Visible = False
        Me.X_ATIVO_EXTENSO.Width = 60
        '
        'NR_INDICE_CALCULO_QUANTIDADE_PESO
        '
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO.DataPropertyName = "NR_INDICE_CALCULO_QUANTIDADE_PESO"
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO.HeaderText = "NR_INDICE_CALCULO_QUANTIDADE_PESO"
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO.Name = "NR_INDICE_CALCULO_QUANTIDADE_PESO"
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO.Visible = False
        '
        'DS_OBS_VENDA
        '
        Me.DS_OBS_VENDA.DataPropertyName = "DS_OBSNF"
        Me.DS_OBS_VENDA.HeaderText = "DS_OBS_VENDA"
        Me.DS_OBS_VENDA.Name = "DS_OBS_VENDA"
        Me.DS_OBS_VENDA.Visible = False
        '
        'tab_VlVenda_Indice_Pagamento
        '
        Me.tab_VlVenda_Indice_Pagamento.Controls.Add(Me.dgv_VlVenda_Indice_Pagamento)
        Me.tab_VlVenda_Indice_Pagamento.Location = New System.Drawing.Point(4, 22)
        Me.tab_VlVenda_Indice_Pagamento.Name = "tab_VlVenda_Indice_Pagamento"
        Me.tab_VlVenda_Indice_Pagamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_VlVenda_Indice_Pagamento.Size = New System.Drawing.Size(1080, 224)
        Me.tab_VlVenda_Indice_Pagamento.TabIndex = 1
        Me.tab_VlVenda_Indice_Pagamento.Text = "Valor Venda/Indíce Fr. Pagto."
        Me.tab_VlVenda_Indice_Pagamento.UseVisualStyleBackColor = True
        '
        'dgv_VlVenda_Indice_Pagamento
        '
        Me.dgv_VlVenda_Indice_Pagamento.AllowUserToAddRows = False
        Me.dgv_VlVenda_Indice_Pagamento.AllowUserToDeleteRows = False
        Me.dgv_VlVenda_Indice_Pagamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_VlVenda_Indice_Pagamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_VlVenda_Indice_Pagamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL_INDICE, Me.DS_MATERIAL_INDICE, Me.VL_VENDA_INDICE, Me.CD_FORMA_PAGAMENTO_INDICE, Me.DS_FORMA_PAGAMENTO_INDICE, Me.PR_INDICE_VENDA_INDICE, Me.VL_VENDA_CALCULADO_INDICE})
        Me.dgv_VlVenda_Indice_Pagamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_VlVenda_Indice_Pagamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_VlVenda_Indice_Pagamento.Location = New System.Drawing.Point(3, 3)
        Me.dgv_VlVenda_Indice_Pagamento.Name = "dgv_VlVenda_Indice_Pagamento"
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_VlVenda_Indice_Pagamento.RowsDefaultCellStyle = DataGridViewCellStyle24
        Me.dgv_VlVenda_Indice_Pagamento.RowTemplate.Height = 16
        Me.dgv_VlVenda_Indice_Pagamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_VlVenda_Indice_Pagamento.Size = New System.Drawing.Size(1074, 218)
        Me.dgv_VlVenda_Indice_Pagamento.TabIndex = 30
        '
        'CD_MATERIAL_INDICE
        '
        Me.CD_MATERIAL_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_INDICE.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL_INDICE.HeaderText = "Cód."
        Me.CD_MATERIAL_INDICE.Name = "CD_MATERIAL_INDICE"
        Me.CD_MATERIAL_INDICE.Visible = False
        Me.CD_MATERIAL_INDICE.Width = 85
        '
        'DS_MATERIAL_INDICE
        '
        Me.DS_MATERIAL_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL_INDICE.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_INDICE.HeaderText = "Produto"
        Me.DS_MATERIAL_INDICE.Name = "DS_MATERIAL_INDICE"
        Me.DS_MATERIAL_INDICE.Visible = False
        Me.DS_MATERIAL_INDICE.Width = 250
        '
        'VL_VENDA_INDICE
        '
        Me.VL_VENDA_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_INDICE.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Format = "N2"
        DataGridViewCellStyle25.NullValue = "0"
        Me.VL_VENDA_INDICE.DefaultCellStyle = DataGridViewCellStyle25
        Me.VL_VENDA_INDICE.HeaderText = "Vl. Venda"
        Me.VL_VENDA_INDICE.Name = "VL_VENDA_INDICE"
        Me.VL_VENDA_INDICE.Visible = False
        Me.VL_VENDA_INDICE.Width = 105
        '
        'CD_FORMA_PAGAMENTO_INDICE
        '
        Me.CD_FORMA_PAGAMENTO_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMA_PAGAMENTO_INDICE.DataPropertyName = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO_INDICE.HeaderText = "Cód."
        Me.CD_FORMA_PAGAMENTO_INDICE.Name = "CD_FORMA_PAGAMENTO_INDICE"
        Me.CD_FORMA_PAGAMENTO_INDICE.Width = 60
        '
        'DS_FORMA_PAGAMENTO_INDICE
        '
        Me.DS_FORMA_PAGAMENTO_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FORMA_PAGAMENTO_INDICE.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO_INDICE.HeaderText = "Fr. Pagamento"
        Me.DS_FORMA_PAGAMENTO_INDICE.Name = "DS_FORMA_PAGAMENTO_INDICE"
        '
        'PR_INDICE_VENDA_INDICE
        '
        Me.PR_INDICE_VENDA_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_INDICE_VENDA_INDICE.DataPropertyName = "PR_INDICE_VENDA"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PR_INDICE_VENDA_INDICE.DefaultCellStyle = DataGridViewCellStyle26
        Me.PR_INDICE_VENDA_INDICE.HeaderText = "% Indice"
        Me.PR_INDICE_VENDA_INDICE.Name = "PR_INDICE_VENDA_INDICE"
        Me.PR_INDICE_VENDA_INDICE.Width = 75
        '
        'VL_VENDA_CALCULADO_INDICE
        '
        Me.VL_VENDA_CALCULADO_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_CALCULADO_INDICE.DataPropertyName = "VL_VENDA_CALCULADO"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle27.Format = "N2"
        DataGridViewCellStyle27.NullValue = Nothing
        Me.VL_VENDA_CALCULADO_INDICE.DefaultCellStyle = DataGridViewCellStyle27
        Me.VL_VENDA_CALCULADO_INDICE.HeaderText = "Vl. Fr. Pagto."
        Me.VL_VENDA_CALCULADO_INDICE.Name = "VL_VENDA_CALCULADO_INDICE"
        Me.VL_VENDA_CALCULADO_INDICE.Width = 105
        '
        'frm_PesqMateriais_Gravar_Ordem_Compra_Itens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1088, 550)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.pnl_Estoque)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frm_PesqMateriais_Gravar_Ordem_Compra_Itens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisa Produtos"
        Me.pnl_Filtros_Pesquisa.ResumeLayout(False)
        Me.pnl_Filtros_Pesquisa.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.pnl_Estoque.ResumeLayout(False)
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Estoque_Filial.ResumeLayout(False)
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Estoque_Totais, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_VlVenda_Indice_Pagamento.ResumeLayout(False)
        CType(Me.dgv_VlVenda_Indice_Pagamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private components As System.ComponentModel.IContainer

End Class
