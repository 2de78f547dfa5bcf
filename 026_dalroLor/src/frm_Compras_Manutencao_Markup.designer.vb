Partial Class frm_Compras_Manutencao_Markup
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Compras_Manutencao_Markup))
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnl_Filtros_Pesquisa = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btn_NotaFiscal = New System.Windows.Forms.Button()
        Me.lab_nota_confirma = New System.Windows.Forms.Label()
        Me.txt_NotaFiscal = New System.Windows.Forms.TextBox()
        Me.lab_NF = New System.Windows.Forms.Label()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Gerar = New System.Windows.Forms.ToolStripButton()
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
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.X_GERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_OPERACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_FINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ULTIMA_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MARKUP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_REGRA_MARKUP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ATUALIZA_TBL_PREC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_EDITOU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ATUAL_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_REGRA_MARKUP_MINIMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mnu_Popup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Vincular_Produtos_Semelhantes = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lab_regra_valor = New System.Windows.Forms.Label()
        Me.lab_regra = New System.Windows.Forms.Label()
        Me.pnl_Filtros_Pesquisa.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnu_Popup.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Filtros_Pesquisa
        '
        Me.pnl_Filtros_Pesquisa.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Panel1)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Nav_Bar)
        Me.pnl_Filtros_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtros_Pesquisa.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Filtros_Pesquisa.Name = "pnl_Filtros_Pesquisa"
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(1418, 77)
        Me.pnl_Filtros_Pesquisa.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1418, 52)
        Me.Panel1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn_NotaFiscal)
        Me.GroupBox1.Controls.Add(Me.lab_nota_confirma)
        Me.GroupBox1.Controls.Add(Me.txt_NotaFiscal)
        Me.GroupBox1.Controls.Add(Me.lab_NF)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1418, 52)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtro Pesquisa"
        '
        'btn_NotaFiscal
        '
        Me.btn_NotaFiscal.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NotaFiscal.Location = New System.Drawing.Point(211, 19)
        Me.btn_NotaFiscal.Name = "btn_NotaFiscal"
        Me.btn_NotaFiscal.Size = New System.Drawing.Size(25, 23)
        Me.btn_NotaFiscal.TabIndex = 1
        Me.btn_NotaFiscal.TabStop = False
        Me.btn_NotaFiscal.Text = "..."
        Me.btn_NotaFiscal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NotaFiscal.UseVisualStyleBackColor = True
        '
        'lab_nota_confirma
        '
        Me.lab_nota_confirma.AutoSize = True
        Me.lab_nota_confirma.Location = New System.Drawing.Point(243, 24)
        Me.lab_nota_confirma.Name = "lab_nota_confirma"
        Me.lab_nota_confirma.Size = New System.Drawing.Size(0, 13)
        Me.lab_nota_confirma.TabIndex = 3
        Me.lab_nota_confirma.Visible = False
        '
        'txt_NotaFiscal
        '
        Me.txt_NotaFiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NotaFiscal.Location = New System.Drawing.Point(137, 20)
        Me.txt_NotaFiscal.MaxLength = 9
        Me.txt_NotaFiscal.Name = "txt_NotaFiscal"
        Me.txt_NotaFiscal.Size = New System.Drawing.Size(74, 21)
        Me.txt_NotaFiscal.TabIndex = 0
        Me.txt_NotaFiscal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_NF
        '
        Me.lab_NF.AutoSize = True
        Me.lab_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NF.Location = New System.Drawing.Point(30, 25)
        Me.lab_NF.Name = "lab_NF"
        Me.lab_NF.Size = New System.Drawing.Size(67, 13)
        Me.lab_NF.TabIndex = 2
        Me.lab_NF.Text = "Nota Fiscal"
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Gerar, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Informacao, Me.btn_Sair})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1418, 25)
        Me.Nav_Bar.TabIndex = 1
        Me.Nav_Bar.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(37, 22)
        Me.BindingNavigatorCountItem.Text = "de {0}"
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
        'btn_Gerar
        '
        Me.btn_Gerar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar.Image = CType(resources.GetObject("btn_Gerar.Image"), System.Drawing.Image)
        Me.btn_Gerar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar.Name = "btn_Gerar"
        Me.btn_Gerar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar.Text = "Gerar"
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
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 621)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1418, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 599)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1418, 22)
        Me.sta_Info.TabIndex = 23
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
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle35.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle35.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Pesquisa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle35
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_GERAR, Me.CD_ID, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.VL_CUSTO_OPERACAO, Me.VL_CUSTO_FINAL, Me.VL_CUSTO_MEDIO, Me.NR_ESTOQUE_DISPONIVEL, Me.VL_VENDA, Me.VL_MINIMO_VENDA, Me.VL_ULTIMA_VENDA, Me.VL_MARKUP, Me.DS_REGRA_MARKUP, Me.X_ATUALIZA_TBL_PREC, Me.X_EDITOU, Me.VL_ATUAL_VENDA, Me.CD_ITEM, Me.CD_ENTRADA, Me.DS_REGRA_MARKUP_MINIMO})
        Me.dgv_Pesquisa.ContextMenuStrip = Me.mnu_Popup
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 77)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle36
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1418, 459)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'X_GERAR
        '
        Me.X_GERAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.X_GERAR.FillWeight = 18.0!
        Me.X_GERAR.HeaderText = "Gerar"
        Me.X_GERAR.Name = "X_GERAR"
        Me.X_GERAR.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle37
        Me.CD_MATERIAL.FillWeight = 25.0!
        Me.CD_MATERIAL.HeaderText = "Código"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle38
        Me.DS_MATERIAL.FillWeight = 125.0!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        Me.DS_MATERIAL.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'VL_CUSTO_OPERACAO
        '
        Me.VL_CUSTO_OPERACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_CUSTO_OPERACAO.DataPropertyName = "VL_CUSTO_OPERACAO"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_OPERACAO.DefaultCellStyle = DataGridViewCellStyle39
        Me.VL_CUSTO_OPERACAO.FillWeight = 44.0!
        Me.VL_CUSTO_OPERACAO.HeaderText = "Vl. Custo Op. NF"
        Me.VL_CUSTO_OPERACAO.Name = "VL_CUSTO_OPERACAO"
        Me.VL_CUSTO_OPERACAO.ReadOnly = True
        Me.VL_CUSTO_OPERACAO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'VL_CUSTO_FINAL
        '
        Me.VL_CUSTO_FINAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_CUSTO_FINAL.DataPropertyName = "VL_CUSTO_FINAL"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_FINAL.DefaultCellStyle = DataGridViewCellStyle40
        Me.VL_CUSTO_FINAL.FillWeight = 46.0!
        Me.VL_CUSTO_FINAL.HeaderText = "Vl. Custo Final NF"
        Me.VL_CUSTO_FINAL.Name = "VL_CUSTO_FINAL"
        Me.VL_CUSTO_FINAL.ReadOnly = True
        Me.VL_CUSTO_FINAL.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'VL_CUSTO_MEDIO
        '
        Me.VL_CUSTO_MEDIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_CUSTO_MEDIO.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_MEDIO.DefaultCellStyle = DataGridViewCellStyle41
        Me.VL_CUSTO_MEDIO.FillWeight = 45.0!
        Me.VL_CUSTO_MEDIO.HeaderText = "Vl. Custo Médio"
        Me.VL_CUSTO_MEDIO.Name = "VL_CUSTO_MEDIO"
        Me.VL_CUSTO_MEDIO.ReadOnly = True
        Me.VL_CUSTO_MEDIO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'NR_ESTOQUE_DISPONIVEL
        '
        Me.NR_ESTOQUE_DISPONIVEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NR_ESTOQUE_DISPONIVEL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_DISPONIVEL.DefaultCellStyle = DataGridViewCellStyle42
        Me.NR_ESTOQUE_DISPONIVEL.FillWeight = 45.0!
        Me.NR_ESTOQUE_DISPONIVEL.HeaderText = "Estoque Atual"
        Me.NR_ESTOQUE_DISPONIVEL.Name = "NR_ESTOQUE_DISPONIVEL"
        Me.NR_ESTOQUE_DISPONIVEL.ReadOnly = True
        Me.NR_ESTOQUE_DISPONIVEL.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'VL_VENDA
        '
        Me.VL_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_VENDA.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle43.Format = "N7"
        DataGridViewCellStyle43.NullValue = Nothing
        Me.VL_VENDA.DefaultCellStyle = DataGridViewCellStyle43
        Me.VL_VENDA.FillWeight = 40.0!
        Me.VL_VENDA.HeaderText = "Vl. Venda"
        Me.VL_VENDA.Name = "VL_VENDA"
        Me.VL_VENDA.ReadOnly = True
        Me.VL_VENDA.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'VL_MINIMO_VENDA
        '
        Me.VL_MINIMO_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_MINIMO_VENDA.DataPropertyName = "VL_MINIMO_VENDA"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle44.Format = "N7"
        DataGridViewCellStyle44.NullValue = Nothing
        Me.VL_MINIMO_VENDA.DefaultCellStyle = DataGridViewCellStyle44
        Me.VL_MINIMO_VENDA.FillWeight = 46.0!
        Me.VL_MINIMO_VENDA.HeaderText = "Vl. Mín. Venda"
        Me.VL_MINIMO_VENDA.Name = "VL_MINIMO_VENDA"
        Me.VL_MINIMO_VENDA.ReadOnly = True
        Me.VL_MINIMO_VENDA.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'VL_ULTIMA_VENDA
        '
        Me.VL_ULTIMA_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_ULTIMA_VENDA.DataPropertyName = "VL_ULTIMA_VENDA"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle45.Format = "N7"
        DataGridViewCellStyle45.NullValue = Nothing
        Me.VL_ULTIMA_VENDA.DefaultCellStyle = DataGridViewCellStyle45
        Me.VL_ULTIMA_VENDA.FillWeight = 40.0!
        Me.VL_ULTIMA_VENDA.HeaderText = "Vl. Últ. Venda"
        Me.VL_ULTIMA_VENDA.Name = "VL_ULTIMA_VENDA"
        Me.VL_ULTIMA_VENDA.ReadOnly = True
        Me.VL_ULTIMA_VENDA.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'VL_MARKUP
        '
        Me.VL_MARKUP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_MARKUP.DataPropertyName = "VL_MARKUP"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle46.Format = "N7"
        DataGridViewCellStyle46.NullValue = Nothing
        Me.VL_MARKUP.DefaultCellStyle = DataGridViewCellStyle46
        Me.VL_MARKUP.FillWeight = 40.0!
        Me.VL_MARKUP.HeaderText = "Vl. Markup"
        Me.VL_MARKUP.Name = "VL_MARKUP"
        Me.VL_MARKUP.ReadOnly = True
        Me.VL_MARKUP.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DS_REGRA_MARKUP
        '
        Me.DS_REGRA_MARKUP.DataPropertyName = "DS_REGRA_MARKUP"
        Me.DS_REGRA_MARKUP.HeaderText = "Regra Markup"
        Me.DS_REGRA_MARKUP.Name = "DS_REGRA_MARKUP"
        Me.DS_REGRA_MARKUP.ReadOnly = True
        Me.DS_REGRA_MARKUP.Visible = False
        '
        'X_ATUALIZA_TBL_PREC
        '
        Me.X_ATUALIZA_TBL_PREC.DataPropertyName = "X_ATUALIZA_TBL_PRECO"
        Me.X_ATUALIZA_TBL_PREC.HeaderText = "Atualiza Preço"
        Me.X_ATUALIZA_TBL_PREC.Name = "X_ATUALIZA_TBL_PREC"
        Me.X_ATUALIZA_TBL_PREC.ReadOnly = True
        Me.X_ATUALIZA_TBL_PREC.Visible = False
        '
        'X_EDITOU
        '
        Me.X_EDITOU.DataPropertyName = "X_EDITOU"
        Me.X_EDITOU.HeaderText = "Editou"
        Me.X_EDITOU.Name = "X_EDITOU"
        Me.X_EDITOU.ReadOnly = True
        Me.X_EDITOU.Visible = False
        '
        'VL_ATUAL_VENDA
        '
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle47.Format = "N7"
        DataGridViewCellStyle47.NullValue = Nothing
        Me.VL_ATUAL_VENDA.DefaultCellStyle = DataGridViewCellStyle47
        Me.VL_ATUAL_VENDA.HeaderText = "Vl. Atual Venda"
        Me.VL_ATUAL_VENDA.Name = "VL_ATUAL_VENDA"
        Me.VL_ATUAL_VENDA.ReadOnly = True
        Me.VL_ATUAL_VENDA.Visible = False
        '
        'CD_ITEM
        '
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.ReadOnly = True
        Me.CD_ITEM.Visible = False
        '
        'CD_ENTRADA
        '
        Me.CD_ENTRADA.DataPropertyName = "CD_ENTRADA"
        Me.CD_ENTRADA.HeaderText = "Cod. Entrada"
        Me.CD_ENTRADA.Name = "CD_ENTRADA"
        Me.CD_ENTRADA.ReadOnly = True
        Me.CD_ENTRADA.Visible = False
        '
        'DS_REGRA_MARKUP_MINIMO
        '
        Me.DS_REGRA_MARKUP_MINIMO.DataPropertyName = "DS_REGRA_MARKUP_MINIMO"
        Me.DS_REGRA_MARKUP_MINIMO.HeaderText = "Regra Markup Mínimo"
        Me.DS_REGRA_MARKUP_MINIMO.Name = "DS_REGRA_MARKUP_MINIMO"
        Me.DS_REGRA_MARKUP_MINIMO.ReadOnly = True
        Me.DS_REGRA_MARKUP_MINIMO.Visible = False
        '
        'mnu_Popup
        '
        Me.mnu_Popup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Vincular_Produtos_Semelhantes})
        Me.mnu_Popup.Name = "mnu_Popup"
        Me.mnu_Popup.Size = New System.Drawing.Size(291, 26)
        '
        'Vincular_Produtos_Semelhantes
        '
        Me.Vincular_Produtos_Semelhantes.Name = "Vincular_Produtos_Semelhantes"
        Me.Vincular_Produtos_Semelhantes.Size = New System.Drawing.Size(290, 22)
        Me.Vincular_Produtos_Semelhantes.Text = "Vincular Produtos Semelhantes/Similares"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lab_regra_valor)
        Me.Panel3.Controls.Add(Me.lab_regra)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 542)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1418, 57)
        Me.Panel3.TabIndex = 24
        '
        'lab_regra_valor
        '
        Me.lab_regra_valor.AutoSize = True
        Me.lab_regra_valor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_regra_valor.Location = New System.Drawing.Point(216, 33)
        Me.lab_regra_valor.Name = "lab_regra_valor"
        Me.lab_regra_valor.Size = New System.Drawing.Size(0, 13)
        Me.lab_regra_valor.TabIndex = 2
        '
        'lab_regra
        '
        Me.lab_regra.AutoSize = True
        Me.lab_regra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_regra.Location = New System.Drawing.Point(216, 14)
        Me.lab_regra.Name = "lab_regra"
        Me.lab_regra.Size = New System.Drawing.Size(0, 13)
        Me.lab_regra.TabIndex = 1
        '
        'frm_Compras_Manutencao_Markup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1418, 621)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.Name = "frm_Compras_Manutencao_Markup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manutenção de Markup"
        Me.pnl_Filtros_Pesquisa.ResumeLayout(False)
        Me.pnl_Filtros_Pesquisa.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnu_Popup.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
