Partial Class frm_Ordem_Producao_Cascata
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Ordem_Producao_Cascata))
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Imprimir_OP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirItensFaltantesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Finalizar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar_Verificacao = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_DtEntrada = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.splitOrdens = New System.Windows.Forms.SplitContainer()
        Me.dgv_Produtos_Produzido = New System.Windows.Forms.DataGridView()
        Me.IMG_STATUS = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CD_PAI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_PRODUZIR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_PRODUZIR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_PRODUZIR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PRODUZIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_CUSTO_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnVoltar = New System.Windows.Forms.Button()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ed_Status = New System.Windows.Forms.TextBox()
        Me.txt_Cliente = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.lblProgresso = New System.Windows.Forms.Label()
        Me.IMG_STATUS_ITENS = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CD_FICHA_PAI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FICHA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_APONTADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_DISPONIVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_FALTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        CType(Me.splitOrdens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitOrdens.Panel1.SuspendLayout()
        Me.splitOrdens.Panel2.SuspendLayout()
        Me.splitOrdens.SuspendLayout()
        CType(Me.dgv_Produtos_Produzido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Finalizar, Me.btn_Executar_Verificacao})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1238, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Imprimir_OP, Me.ImprimirItensFaltantesToolStripMenuItem})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        Me.btn_Imprimir.Text = "Imprimir Romaneio"
        Me.btn_Imprimir.ToolTipText = "Imprimir" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btn_Imprimir_OP
        '
        Me.btn_Imprimir_OP.Name = "btn_Imprimir_OP"
        Me.btn_Imprimir_OP.Size = New System.Drawing.Size(288, 22)
        Me.btn_Imprimir_OP.Text = "Imprimir Ordem de Produção Expandida"
        '
        'ImprimirItensFaltantesToolStripMenuItem
        '
        Me.ImprimirItensFaltantesToolStripMenuItem.Name = "ImprimirItensFaltantesToolStripMenuItem"
        Me.ImprimirItensFaltantesToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.ImprimirItensFaltantesToolStripMenuItem.Text = "Imprimir Itens Faltantes"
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
        Me.btn_Informacao.Text = "ToolStripButton4"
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
        'btn_Finalizar
        '
        Me.btn_Finalizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Finalizar.Image = CType(resources.GetObject("btn_Finalizar.Image"), System.Drawing.Image)
        Me.btn_Finalizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Finalizar.Name = "btn_Finalizar"
        Me.btn_Finalizar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Finalizar.ToolTipText = "Finalizar Ordem de Produção em Cascata"
        '
        'btn_Executar_Verificacao
        '
        Me.btn_Executar_Verificacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar_Verificacao.Image = CType(resources.GetObject("btn_Executar_Verificacao.Image"), System.Drawing.Image)
        Me.btn_Executar_Verificacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar_Verificacao.Name = "btn_Executar_Verificacao"
        Me.btn_Executar_Verificacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar_Verificacao.ToolTipText = "Executar Verificação de Estoques em Cascata"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(76, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Lançamento"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(231, 13)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(72, 109)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(81, 13)
        Me.Label15.TabIndex = 46
        Me.Label15.Text = "Data Entrada"
        '
        'txt_DtEntrada
        '
        Me.txt_DtEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEntrada.Location = New System.Drawing.Point(170, 105)
        Me.txt_DtEntrada.Name = "txt_DtEntrada"
        Me.txt_DtEntrada.ReadOnly = True
        Me.txt_DtEntrada.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEntrada.TabIndex = 7
        Me.txt_DtEntrada.TabStop = False
        Me.txt_DtEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.ProgressBar1)
        Me.pnl_Principal.Controls.Add(Me.splitOrdens)
        Me.pnl_Principal.Controls.Add(Me.txt_Codigo)
        Me.pnl_Principal.Controls.Add(Me.ed_Filial)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.lbl_Filial)
        Me.pnl_Principal.Controls.Add(Me.lbl_Status)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.ed_Status)
        Me.pnl_Principal.Controls.Add(Me.txt_Cliente)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cliente)
        Me.pnl_Principal.Controls.Add(Me.lblProgresso)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cod)
        Me.pnl_Principal.Controls.Add(Me.txt_DtEntrada)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1238, 528)
        Me.pnl_Principal.TabIndex = 1
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(612, 99)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(623, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 189
        Me.ProgressBar1.Visible = False
        '
        'splitOrdens
        '
        Me.splitOrdens.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitOrdens.Location = New System.Drawing.Point(3, 132)
        Me.splitOrdens.Name = "splitOrdens"
        '
        'splitOrdens.Panel1
        '
        Me.splitOrdens.Panel1.Controls.Add(Me.dgv_Produtos_Produzido)
        Me.splitOrdens.Panel1.Controls.Add(Me.Panel1)
        '
        'splitOrdens.Panel2
        '
        Me.splitOrdens.Panel2.Controls.Add(Me.dgv_Detalhamento)
        Me.splitOrdens.Panel2.Controls.Add(Me.Panel2)
        Me.splitOrdens.Size = New System.Drawing.Size(1232, 393)
        Me.splitOrdens.SplitterDistance = 479
        Me.splitOrdens.TabIndex = 188
        '
        'dgv_Produtos_Produzido
        '
        Me.dgv_Produtos_Produzido.AllowUserToAddRows = False
        Me.dgv_Produtos_Produzido.AllowUserToDeleteRows = False
        Me.dgv_Produtos_Produzido.AllowUserToOrderColumns = True
        DataGridViewCellStyle33.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Produtos_Produzido.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle33
        Me.dgv_Produtos_Produzido.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Produtos_Produzido.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Produtos_Produzido.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Produtos_Produzido.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IMG_STATUS, Me.CD_PAI, Me.CD_ITEM_PRODUZIR, Me.CD_MATERIAL_PRODUZIR, Me.DS_MATERIAL_PRODUZIR, Me.NR_QUANTIDADE_PRODUZIDA, Me.VL_TOTAL_CUSTO_CONSUMO})
        Me.dgv_Produtos_Produzido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Produtos_Produzido.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Produtos_Produzido.Location = New System.Drawing.Point(0, 26)
        Me.dgv_Produtos_Produzido.MultiSelect = False
        Me.dgv_Produtos_Produzido.Name = "dgv_Produtos_Produzido"
        Me.dgv_Produtos_Produzido.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Produtos_Produzido.RowHeadersWidth = 5
        Me.dgv_Produtos_Produzido.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Produtos_Produzido.RowsDefaultCellStyle = DataGridViewCellStyle34
        Me.dgv_Produtos_Produzido.RowTemplate.Height = 16
        Me.dgv_Produtos_Produzido.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos_Produzido.Size = New System.Drawing.Size(479, 367)
        Me.dgv_Produtos_Produzido.TabIndex = 0
        '
        'IMG_STATUS
        '
        Me.IMG_STATUS.DataPropertyName = "IMG_STATUS"
        Me.IMG_STATUS.HeaderText = ""
        Me.IMG_STATUS.Name = "IMG_STATUS"
        Me.IMG_STATUS.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IMG_STATUS.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IMG_STATUS.Width = 19
        '
        'CD_PAI
        '
        Me.CD_PAI.HeaderText = "CD_PAI"
        Me.CD_PAI.Name = "CD_PAI"
        Me.CD_PAI.Visible = False
        Me.CD_PAI.Width = 69
        '
        'CD_ITEM_PRODUZIR
        '
        Me.CD_ITEM_PRODUZIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_PRODUZIR.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_PRODUZIR.DefaultCellStyle = DataGridViewCellStyle35
        Me.CD_ITEM_PRODUZIR.FillWeight = 47.70442!
        Me.CD_ITEM_PRODUZIR.HeaderText = "Item"
        Me.CD_ITEM_PRODUZIR.Name = "CD_ITEM_PRODUZIR"
        Me.CD_ITEM_PRODUZIR.Width = 40
        '
        'CD_MATERIAL_PRODUZIR
        '
        Me.CD_MATERIAL_PRODUZIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_PRODUZIR.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_PRODUZIR.DefaultCellStyle = DataGridViewCellStyle36
        Me.CD_MATERIAL_PRODUZIR.HeaderText = "Cód."
        Me.CD_MATERIAL_PRODUZIR.Name = "CD_MATERIAL_PRODUZIR"
        Me.CD_MATERIAL_PRODUZIR.Width = 40
        '
        'DS_MATERIAL_PRODUZIR
        '
        Me.DS_MATERIAL_PRODUZIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_PRODUZIR.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle37.Format = "d"
        DataGridViewCellStyle37.NullValue = Nothing
        Me.DS_MATERIAL_PRODUZIR.DefaultCellStyle = DataGridViewCellStyle37
        Me.DS_MATERIAL_PRODUZIR.FillWeight = 129.813!
        Me.DS_MATERIAL_PRODUZIR.HeaderText = "Produto"
        Me.DS_MATERIAL_PRODUZIR.MinimumWidth = 200
        Me.DS_MATERIAL_PRODUZIR.Name = "DS_MATERIAL_PRODUZIR"
        '
        'NR_QUANTIDADE_PRODUZIDA
        '
        Me.NR_QUANTIDADE_PRODUZIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PRODUZIDA.DataPropertyName = "NR_QUANTIDADE_PRODUZIDA"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle38.Format = "N2"
        DataGridViewCellStyle38.NullValue = Nothing
        Me.NR_QUANTIDADE_PRODUZIDA.DefaultCellStyle = DataGridViewCellStyle38
        Me.NR_QUANTIDADE_PRODUZIDA.FillWeight = 77.7769!
        Me.NR_QUANTIDADE_PRODUZIDA.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_PRODUZIDA.Name = "NR_QUANTIDADE_PRODUZIDA"
        Me.NR_QUANTIDADE_PRODUZIDA.Width = 70
        '
        'VL_TOTAL_CUSTO_CONSUMO
        '
        Me.VL_TOTAL_CUSTO_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_CUSTO_CONSUMO.DataPropertyName = "VL_TOTAL_CUSTO_CONSUMO"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_CUSTO_CONSUMO.DefaultCellStyle = DataGridViewCellStyle39
        Me.VL_TOTAL_CUSTO_CONSUMO.HeaderText = "Vl. Custo Total"
        Me.VL_TOTAL_CUSTO_CONSUMO.Name = "VL_TOTAL_CUSTO_CONSUMO"
        Me.VL_TOTAL_CUSTO_CONSUMO.Width = 90
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.btnVoltar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(479, 26)
        Me.Panel1.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(97, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(166, 13)
        Me.Label12.TabIndex = 185
        Me.Label12.Text = "PRODUTO A SER PRODUZIDO"
        '
        'btnVoltar
        '
        Me.btnVoltar.ForeColor = System.Drawing.Color.Transparent
        Me.btnVoltar.Location = New System.Drawing.Point(3, 2)
        Me.btnVoltar.Name = "btnVoltar"
        Me.btnVoltar.Size = New System.Drawing.Size(40, 23)
        Me.btnVoltar.TabIndex = 187
        Me.btnVoltar.UseVisualStyleBackColor = True
        Me.btnVoltar.Visible = False
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        DataGridViewCellStyle40.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Detalhamento.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle40
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IMG_STATUS_ITENS, Me.CD_FICHA_PAI, Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.FICHA_TECNICA, Me.NR_QUANTIDADE_APONTADA, Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, Me.CD_ID, Me.NR_QUANTIDADE_DISPONIVEL, Me.NR_QUANTIDADE_FALTA})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 26)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidth = 5
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle41
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(749, 367)
        Me.dgv_Detalhamento.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(749, 26)
        Me.Panel2.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(355, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 13)
        Me.Label2.TabIndex = 186
        Me.Label2.Text = "PRODUTOS RELACIONADOS"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(170, 9)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.ReadOnly = True
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(170, 33)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.ReadOnly = True
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 3
        Me.ed_Filial.TabStop = False
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(121, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 182
        Me.Label3.Text = "Filial"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(231, 36)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 183
        Me.lbl_Filial.Text = "FILIAL"
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(231, 84)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 8
        Me.lbl_Status.Text = "STATUS"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(109, 84)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 13)
        Me.Label24.TabIndex = 179
        Me.Label24.Text = "Status"
        '
        'ed_Status
        '
        Me.ed_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Status.Location = New System.Drawing.Point(170, 81)
        Me.ed_Status.Name = "ed_Status"
        Me.ed_Status.ReadOnly = True
        Me.ed_Status.Size = New System.Drawing.Size(60, 21)
        Me.ed_Status.TabIndex = 7
        Me.ed_Status.TabStop = False
        Me.ed_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Cliente
        '
        Me.txt_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cliente.Location = New System.Drawing.Point(170, 57)
        Me.txt_Cliente.Name = "txt_Cliente"
        Me.txt_Cliente.ReadOnly = True
        Me.txt_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cliente.TabIndex = 5
        Me.txt_Cliente.TabStop = False
        Me.txt_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(107, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 175
        Me.Label7.Text = "Cliente"
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(231, 60)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Cliente.TabIndex = 176
        Me.lbl_Cliente.Text = "CLIENTE"
        '
        'lblProgresso
        '
        Me.lblProgresso.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProgresso.AutoSize = True
        Me.lblProgresso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgresso.Location = New System.Drawing.Point(841, 81)
        Me.lblProgresso.Name = "lblProgresso"
        Me.lblProgresso.Size = New System.Drawing.Size(229, 13)
        Me.lblProgresso.TabIndex = 4
        Me.lblProgresso.Text = "Aguarde... Gerando Ordens em cascata."
        Me.lblProgresso.Visible = False
        '
        'IMG_STATUS_ITENS
        '
        Me.IMG_STATUS_ITENS.HeaderText = ""
        Me.IMG_STATUS_ITENS.MinimumWidth = 20
        Me.IMG_STATUS_ITENS.Name = "IMG_STATUS_ITENS"
        Me.IMG_STATUS_ITENS.Width = 20
        '
        'CD_FICHA_PAI
        '
        Me.CD_FICHA_PAI.HeaderText = "CD_FICHA_PAI"
        Me.CD_FICHA_PAI.Name = "CD_FICHA_PAI"
        Me.CD_FICHA_PAI.ReadOnly = True
        Me.CD_FICHA_PAI.Visible = False
        Me.CD_FICHA_PAI.Width = 106
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle42
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.ReadOnly = True
        Me.CD_ITEM.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle43
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 40
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle44.Format = "d"
        DataGridViewCellStyle44.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle44
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.MinimumWidth = 200
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'FICHA_TECNICA
        '
        Me.FICHA_TECNICA.DataPropertyName = "FICHA_TECNICA"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.FICHA_TECNICA.DefaultCellStyle = DataGridViewCellStyle45
        Me.FICHA_TECNICA.HeaderText = "Ficha Técnica"
        Me.FICHA_TECNICA.Name = "FICHA_TECNICA"
        Me.FICHA_TECNICA.ReadOnly = True
        Me.FICHA_TECNICA.Width = 96
        '
        'NR_QUANTIDADE_APONTADA
        '
        Me.NR_QUANTIDADE_APONTADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_APONTADA.DataPropertyName = "NR_QUANTIDADE_APONTADA"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle46.Format = "N2"
        DataGridViewCellStyle46.NullValue = Nothing
        Me.NR_QUANTIDADE_APONTADA.DefaultCellStyle = DataGridViewCellStyle46
        Me.NR_QUANTIDADE_APONTADA.FillWeight = 77.7769!
        Me.NR_QUANTIDADE_APONTADA.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_APONTADA.Name = "NR_QUANTIDADE_APONTADA"
        Me.NR_QUANTIDADE_APONTADA.ReadOnly = True
        Me.NR_QUANTIDADE_APONTADA.Width = 70
        '
        'VL_CUSTO_TOTAL_QUANTIDADE_APONTADA
        '
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA.DataPropertyName = "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA"
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA.DefaultCellStyle = DataGridViewCellStyle47
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA.HeaderText = "Vl. Custo Ap."
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA.Name = "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA"
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA.ReadOnly = True
        Me.VL_CUSTO_TOTAL_QUANTIDADE_APONTADA.Width = 80
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
        '
        'NR_QUANTIDADE_DISPONIVEL
        '
        Me.NR_QUANTIDADE_DISPONIVEL.DataPropertyName = "NR_QUANTIDADE_DISPONIVEL"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle48.Format = "N2"
        DataGridViewCellStyle48.NullValue = Nothing
        Me.NR_QUANTIDADE_DISPONIVEL.DefaultCellStyle = DataGridViewCellStyle48
        Me.NR_QUANTIDADE_DISPONIVEL.HeaderText = "Qtd. Estoque"
        Me.NR_QUANTIDADE_DISPONIVEL.Name = "NR_QUANTIDADE_DISPONIVEL"
        Me.NR_QUANTIDADE_DISPONIVEL.ReadOnly = True
        Me.NR_QUANTIDADE_DISPONIVEL.Width = 96
        '
        'NR_QUANTIDADE_FALTA
        '
        Me.NR_QUANTIDADE_FALTA.DataPropertyName = "NR_QUANTIDADE_FALTA"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle49.Format = "N4"
        DataGridViewCellStyle49.NullValue = "0,0000"
        Me.NR_QUANTIDADE_FALTA.DefaultCellStyle = DataGridViewCellStyle49
        Me.NR_QUANTIDADE_FALTA.HeaderText = "Qtd. Falta"
        Me.NR_QUANTIDADE_FALTA.Name = "NR_QUANTIDADE_FALTA"
        Me.NR_QUANTIDADE_FALTA.ReadOnly = True
        Me.NR_QUANTIDADE_FALTA.Width = 81
        '
        'frm_Ordem_Producao_Cascata
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1238, 553)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(958, 592)
        Me.Name = "frm_Ordem_Producao_Cascata"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Ordem de Produção Em Cascata"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.splitOrdens.Panel1.ResumeLayout(False)
        Me.splitOrdens.Panel2.ResumeLayout(False)
        CType(Me.splitOrdens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitOrdens.ResumeLayout(False)
        CType(Me.dgv_Produtos_Produzido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
