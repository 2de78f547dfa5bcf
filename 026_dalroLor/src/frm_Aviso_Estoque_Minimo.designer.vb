Partial Class frm_Aviso_Estoque_Minimo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Aviso_Estoque_Minimo))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.time_Pendencias = New System.Windows.Forms.Timer(Me.components)
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Gerar_Cotacao_Produto_Selecionado = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Gerar_Ordem_Compra_Produto_Selecionado = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Texto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Metodo = New System.Windows.Forms.ComboBox()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.X_SELECIONAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PEDIDOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_DtInicio = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_DtFim = New System.Windows.Forms.TextBox()
        Me.dgv_Pesquisa_Minimo_Filial = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_INICIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_FIM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_COMPRA_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PEDIDOS_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTO_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_SERVICO_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORNECEDOR_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_POR_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sta_Info.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.dgv_Pesquisa_Minimo_Filial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 691)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1402, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 669)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1402, 22)
        Me.sta_Info.TabIndex = 3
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
        'time_Pendencias
        '
        Me.time_Pendencias.Enabled = True
        Me.time_Pendencias.Interval = 50000
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Imprimir, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Sair, Me.ToolStripSeparator2, Me.btn_Refresh, Me.ToolStripSeparator3, Me.btn_Detalhamento})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1402, 25)
        Me.Nav_Bar.TabIndex = 0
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
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.Text = "ToolStripButton4"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Refresh
        '
        Me.btn_Refresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Refresh.Image = CType(resources.GetObject("btn_Refresh.Image"), System.Drawing.Image)
        Me.btn_Refresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(23, 22)
        Me.btn_Refresh.ToolTipText = "Atualizar Dados"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Gerar_Cotacao_Produto_Selecionado, Me.btn_Gerar_Ordem_Compra_Produto_Selecionado})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Gerar_Cotacao_Produto_Selecionado
        '
        Me.btn_Gerar_Cotacao_Produto_Selecionado.Name = "btn_Gerar_Cotacao_Produto_Selecionado"
        Me.btn_Gerar_Cotacao_Produto_Selecionado.Size = New System.Drawing.Size(437, 22)
        Me.btn_Gerar_Cotacao_Produto_Selecionado.Text = "Gerar Cotação Produto Selecionado - Fornecedor Principal"
        '
        'btn_Gerar_Ordem_Compra_Produto_Selecionado
        '
        Me.btn_Gerar_Ordem_Compra_Produto_Selecionado.Name = "btn_Gerar_Ordem_Compra_Produto_Selecionado"
        Me.btn_Gerar_Ordem_Compra_Produto_Selecionado.Size = New System.Drawing.Size(437, 22)
        Me.btn_Gerar_Ordem_Compra_Produto_Selecionado.Text = "Gerar Ordem de Compra Produto Selecionado - Fornecedor Principal"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Controls.Add(Me.btn_Filial)
        Me.Panel3.Controls.Add(Me.lbl_Filial)
        Me.Panel3.Controls.Add(Me.txt_Filial)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.txt_Texto)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.cmb_Metodo)
        Me.Panel3.Controls.Add(Me.cmb_Campos)
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 25)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1402, 96)
        Me.Panel3.TabIndex = 1
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(124, 14)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 21
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(151, 19)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 20
        Me.lbl_Filial.Text = "FILIAL"
        '
        'txt_Filial
        '
        Me.txt_Filial.AccessibleName = "txt_Filial"
        Me.txt_Filial.Location = New System.Drawing.Point(63, 15)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(26, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Filial"
        '
        'txt_Texto
        '
        Me.txt_Texto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Texto.Location = New System.Drawing.Point(251, 63)
        Me.txt_Texto.Name = "txt_Texto"
        Me.txt_Texto.Size = New System.Drawing.Size(682, 21)
        Me.txt_Texto.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(248, 47)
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
        Me.cmb_Metodo.Location = New System.Drawing.Point(63, 63)
        Me.cmb_Metodo.Name = "cmb_Metodo"
        Me.cmb_Metodo.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Metodo.TabIndex = 3
        '
        'cmb_Campos
        '
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Campos.FormattingEnabled = True
        Me.cmb_Campos.Items.AddRange(New Object() {"CÓDIGO", "MATERIAL", "MATERIAL NF", "CÓDIGO DE BARRAS", "CÓDIGO DE IDENTIFICAÇÃO", "SUB-GRUPO", "MARCA", "OBSERVAÇÕES", "CÓDIGO INTELIGENTE", "GRUPO", "FORNECEDOR PRINCIPAL"})
        Me.cmb_Campos.Location = New System.Drawing.Point(63, 39)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Campos.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1402, 0)
        Me.Panel1.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Método"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Campo"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_SELECIONAR, Me.CD_FILIAL, Me.DS_FILIAL, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.DS_UNIDADE, Me.NR_ESTOQUE, Me.NR_ESTOQUE_DISPONIVEL, Me.NR_QUANTIDADE_ORDEM_COMPRA, Me.NR_QUANTIDADE_PEDIDOS, Me.NR_QUANTIDADE_ORCAMENTO, Me.NR_QUANTIDADE_ORDEM_SERVICO, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO, Me.NR_ESTOQUE_MINIMO, Me.CD_FORNECEDOR, Me.VL_VENDA})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 121)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1402, 259)
        Me.dgv_Pesquisa.TabIndex = 29
        '
        'X_SELECIONAR
        '
        Me.X_SELECIONAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_SELECIONAR.HeaderText = "Selecionar"
        Me.X_SELECIONAR.Name = "X_SELECIONAR"
        Me.X_SELECIONAR.Width = 60
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_FILIAL.FillWeight = 10.15228!
        Me.CD_FILIAL.HeaderText = "Cód."
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 50
        '
        'DS_FILIAL
        '
        Me.DS_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FILIAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.DS_FILIAL.HeaderText = "Filial"
        Me.DS_FILIAL.Name = "DS_FILIAL"
        Me.DS_FILIAL.Width = 150
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 50
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle6
        Me.DS_UNIDADE.HeaderText = "Unidade"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.Width = 60
        '
        'NR_ESTOQUE
        '
        Me.NR_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_ESTOQUE.HeaderText = "Disponível"
        Me.NR_ESTOQUE.Name = "NR_ESTOQUE"
        '
        'NR_ESTOQUE_DISPONIVEL
        '
        Me.NR_ESTOQUE_DISPONIVEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "N5"
        DataGridViewCellStyle17.NullValue = "0"
        Me.NR_ESTOQUE_DISPONIVEL.DefaultCellStyle = DataGridViewCellStyle17
        Me.NR_ESTOQUE_DISPONIVEL.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL.Name = "NR_ESTOQUE_DISPONIVEL"
        '
        'NR_QUANTIDADE_ORDEM_COMPRA
        '
        Me.NR_QUANTIDADE_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_COMPRA.DataPropertyName = "NR_QUANTIDADE_ORDEM_COMPRA"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_COMPRA.DefaultCellStyle = DataGridViewCellStyle18
        Me.NR_QUANTIDADE_ORDEM_COMPRA.HeaderText = "Ord. Compra"
        Me.NR_QUANTIDADE_ORDEM_COMPRA.Name = "NR_QUANTIDADE_ORDEM_COMPRA"
        '
        'NR_QUANTIDADE_PEDIDOS
        '
        Me.NR_QUANTIDADE_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDOS.DataPropertyName = "NR_QUANTIDADE_PEDIDOS"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle19
        Me.NR_QUANTIDADE_PEDIDOS.HeaderText = "Pedidos"
        Me.NR_QUANTIDADE_PEDIDOS.Name = "NR_QUANTIDADE_PEDIDOS"
        '
        'NR_QUANTIDADE_ORCAMENTO
        '
        Me.NR_QUANTIDADE_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORCAMENTO.DataPropertyName = "NR_QUANTIDADE_ORCAMENTO"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle20
        Me.NR_QUANTIDADE_ORCAMENTO.HeaderText = "Orçamentos"
        Me.NR_QUANTIDADE_ORCAMENTO.Name = "NR_QUANTIDADE_ORCAMENTO"
        '
        'NR_QUANTIDADE_ORDEM_SERVICO
        '
        Me.NR_QUANTIDADE_ORDEM_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_SERVICO.DataPropertyName = "NR_QUANTIDADE_ORDEM_SERVICO"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_SERVICO.DefaultCellStyle = DataGridViewCellStyle21
        Me.NR_QUANTIDADE_ORDEM_SERVICO.HeaderText = "Ord. Serviço"
        Me.NR_QUANTIDADE_ORDEM_SERVICO.Name = "NR_QUANTIDADE_ORDEM_SERVICO"
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO.DefaultCellStyle = DataGridViewCellStyle22
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO.HeaderText = "O.P. Cons."
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO"
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO.DefaultCellStyle = DataGridViewCellStyle23
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO.HeaderText = "O.P. Produz."
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO"
        '
        'NR_ESTOQUE_MINIMO
        '
        Me.NR_ESTOQUE_MINIMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_MINIMO.DataPropertyName = "NR_ESTOQUE_MINIMO"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_MINIMO.DefaultCellStyle = DataGridViewCellStyle24
        Me.NR_ESTOQUE_MINIMO.HeaderText = "Mínimo"
        Me.NR_ESTOQUE_MINIMO.Name = "NR_ESTOQUE_MINIMO"
        '
        'CD_FORNECEDOR
        '
        Me.CD_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORNECEDOR.DataPropertyName = "CD_FORNECEDOR"
        Me.CD_FORNECEDOR.HeaderText = "CD_FORNECEDOR"
        Me.CD_FORNECEDOR.Name = "CD_FORNECEDOR"
        Me.CD_FORNECEDOR.Visible = False
        '
        'VL_VENDA
        '
        Me.VL_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA.DataPropertyName = "VL_VENDA"
        Me.VL_VENDA.HeaderText = "VL_VENDA"
        Me.VL_VENDA.Name = "VL_VENDA"
        Me.VL_VENDA.Visible = False
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 380)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1402, 25)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = " Estoque Mínimo por Filial "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Controls.Add(Me.txt_DtInicio)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.txt_DtFim)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 405)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1402, 40)
        Me.Panel4.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(333, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(431, 13)
        Me.Label6.TabIndex = 238
        Me.Label6.Text = "[ Informar Data Início e Fim se Estoque Mínimo Utilizado por Sazonalidade ]"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(15, 15)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 236
        Me.Label15.Tag = "tag_dtinicio"
        Me.Label15.Text = "Data Inicio"
        '
        'txt_DtInicio
        '
        Me.txt_DtInicio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicio.Location = New System.Drawing.Point(92, 11)
        Me.txt_DtInicio.Name = "txt_DtInicio"
        Me.txt_DtInicio.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtInicio.TabIndex = 0
        Me.txt_DtInicio.Tag = "tag_dtinicio"
        Me.txt_DtInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(187, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 237
        Me.Label5.Tag = "tag_dtfim"
        Me.Label5.Text = "Data Fim"
        '
        'txt_DtFim
        '
        Me.txt_DtFim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFim.Location = New System.Drawing.Point(242, 11)
        Me.txt_DtFim.Name = "txt_DtFim"
        Me.txt_DtFim.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtFim.TabIndex = 1
        Me.txt_DtFim.Tag = "tag_dtfim"
        Me.txt_DtFim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgv_Pesquisa_Minimo_Filial
        '
        Me.dgv_Pesquisa_Minimo_Filial.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Minimo_Filial.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Minimo_Filial.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Minimo_Filial.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa_Minimo_Filial.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FILIAL_POR_FILIAL, Me.DS_FILIAL_POR_FILIAL, Me.CD_MATERIAL_POR_FILIAL, Me.DS_MATERIAL_POR_FILIAL, Me.DS_UNIDADE_POR_FILIAL, Me.DT_INICIO, Me.DT_FIM, Me.NR_ESTOQUE_POR_FILIAL, Me.NR_ESTOQUE_DISPONIVEL_POR_FILIAL, Me.NR_QUANTIDADE_ORDEM_COMPRA_POR_FILIAL, Me.NR_QUANTIDADE_PEDIDOS_POR_FILIAL, Me.NR_QUANTIDADE_ORCAMENTO_POR_FILIAL, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_POR_FILIAL, Me.NR_QUANTIDADE_ORDEM_SERVICO_POR_FILIAL, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_POR_FILIAL, Me.NR_ESTOQUE_MINIMO_POR_FILIAL, Me.NR_CPFCNPJ_FILIAL, Me.NR_INDICE_FILIAL, Me.CD_FORNECEDOR_POR_FILIAL, Me.VL_VENDA_POR_FILIAL})
        Me.dgv_Pesquisa_Minimo_Filial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Minimo_Filial.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Minimo_Filial.Location = New System.Drawing.Point(0, 445)
        Me.dgv_Pesquisa_Minimo_Filial.MultiSelect = False
        Me.dgv_Pesquisa_Minimo_Filial.Name = "dgv_Pesquisa_Minimo_Filial"
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Minimo_Filial.RowsDefaultCellStyle = DataGridViewCellStyle25
        Me.dgv_Pesquisa_Minimo_Filial.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Minimo_Filial.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Minimo_Filial.Size = New System.Drawing.Size(1402, 224)
        Me.dgv_Pesquisa_Minimo_Filial.TabIndex = 34
        '
        'CD_FILIAL_POR_FILIAL
        '
        Me.CD_FILIAL_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_POR_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle26
        Me.CD_FILIAL_POR_FILIAL.FillWeight = 10.15228!
        Me.CD_FILIAL_POR_FILIAL.HeaderText = "Cód."
        Me.CD_FILIAL_POR_FILIAL.Name = "CD_FILIAL_POR_FILIAL"
        Me.CD_FILIAL_POR_FILIAL.Width = 50
        '
        'DS_FILIAL_POR_FILIAL
        '
        Me.DS_FILIAL_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FILIAL_POR_FILIAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle27
        Me.DS_FILIAL_POR_FILIAL.HeaderText = "Filial"
        Me.DS_FILIAL_POR_FILIAL.Name = "DS_FILIAL_POR_FILIAL"
        Me.DS_FILIAL_POR_FILIAL.Width = 150
        '
        'CD_MATERIAL_POR_FILIAL
        '
        Me.CD_MATERIAL_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_POR_FILIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle28
        Me.CD_MATERIAL_POR_FILIAL.HeaderText = "Cód."
        Me.CD_MATERIAL_POR_FILIAL.Name = "CD_MATERIAL_POR_FILIAL"
        Me.CD_MATERIAL_POR_FILIAL.Width = 50
        '
        'DS_MATERIAL_POR_FILIAL
        '
        Me.DS_MATERIAL_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_POR_FILIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.Format = "d"
        DataGridViewCellStyle29.NullValue = Nothing
        Me.DS_MATERIAL_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle29
        Me.DS_MATERIAL_POR_FILIAL.HeaderText = "Material"
        Me.DS_MATERIAL_POR_FILIAL.Name = "DS_MATERIAL_POR_FILIAL"
        '
        'DS_UNIDADE_POR_FILIAL
        '
        Me.DS_UNIDADE_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_POR_FILIAL.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle30
        Me.DS_UNIDADE_POR_FILIAL.HeaderText = "Unidade"
        Me.DS_UNIDADE_POR_FILIAL.Name = "DS_UNIDADE_POR_FILIAL"
        Me.DS_UNIDADE_POR_FILIAL.Width = 60
        '
        'DT_INICIO
        '
        Me.DT_INICIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_INICIO.DataPropertyName = "DT_INICIO"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle31.Format = "d"
        DataGridViewCellStyle31.NullValue = Nothing
        Me.DT_INICIO.DefaultCellStyle = DataGridViewCellStyle31
        Me.DT_INICIO.HeaderText = "Início"
        Me.DT_INICIO.Name = "DT_INICIO"
        Me.DT_INICIO.Width = 70
        '
        'DT_FIM
        '
        Me.DT_FIM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_FIM.DataPropertyName = "DT_FIM"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle32.Format = "d"
        DataGridViewCellStyle32.NullValue = Nothing
        Me.DT_FIM.DefaultCellStyle = DataGridViewCellStyle32
        Me.DT_FIM.HeaderText = "Fim"
        Me.DT_FIM.Name = "DT_FIM"
        Me.DT_FIM.Width = 70
        '
        'NR_ESTOQUE_POR_FILIAL
        '
        Me.NR_ESTOQUE_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_POR_FILIAL.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle33
        Me.NR_ESTOQUE_POR_FILIAL.HeaderText = "Disponível"
        Me.NR_ESTOQUE_POR_FILIAL.Name = "NR_ESTOQUE_POR_FILIAL"
        '
        'NR_ESTOQUE_DISPONIVEL_POR_FILIAL
        '
        Me.NR_ESTOQUE_DISPONIVEL_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL_POR_FILIAL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_DISPONIVEL_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle34
        Me.NR_ESTOQUE_DISPONIVEL_POR_FILIAL.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL_POR_FILIAL.Name = "NR_ESTOQUE_DISPONIVEL_POR_FILIAL"
        '
        'NR_QUANTIDADE_ORDEM_COMPRA_POR_FILIAL
        '
        Me.NR_QUANTIDADE_ORDEM_COMPRA_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_COMPRA_POR_FILIAL.DataPropertyName = "NR_QUANTIDADE_ORDEM_COMPRA"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_COMPRA_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle35
        Me.NR_QUANTIDADE_ORDEM_COMPRA_POR_FILIAL.HeaderText = "Ord. Compra"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_POR_FILIAL.Name = "NR_QUANTIDADE_ORDEM_COMPRA_POR_FILIAL"
        '
        'NR_QUANTIDADE_PEDIDOS_POR_FILIAL
        '
        Me.NR_QUANTIDADE_PEDIDOS_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDOS_POR_FILIAL.DataPropertyName = "NR_QUANTIDADE_PEDIDOS"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_PEDIDOS_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle36
        Me.NR_QUANTIDADE_PEDIDOS_POR_FILIAL.HeaderText = "Pedidos"
        Me.NR_QUANTIDADE_PEDIDOS_POR_FILIAL.Name = "NR_QUANTIDADE_PEDIDOS_POR_FILIAL"
        '
        'NR_QUANTIDADE_ORCAMENTO_POR_FILIAL
        '
        Me.NR_QUANTIDADE_ORCAMENTO_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORCAMENTO_POR_FILIAL.DataPropertyName = "NR_QUANTIDADE_ORCAMENTO"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORCAMENTO_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle37
        Me.NR_QUANTIDADE_ORCAMENTO_POR_FILIAL.HeaderText = "Orçamentos"
        Me.NR_QUANTIDADE_ORCAMENTO_POR_FILIAL.Name = "NR_QUANTIDADE_ORCAMENTO_POR_FILIAL"
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_POR_FILIAL
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_POR_FILIAL.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle38
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_POR_FILIAL.HeaderText = "O.P. Cons."
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_POR_FILIAL.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_POR_FILIAL"
        '
        'NR_QUANTIDADE_ORDEM_SERVICO_POR_FILIAL
        '
        Me.NR_QUANTIDADE_ORDEM_SERVICO_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_SERVICO_POR_FILIAL.DataPropertyName = "NR_QUANTIDADE_ORDEM_SERVICO"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_SERVICO_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle39
        Me.NR_QUANTIDADE_ORDEM_SERVICO_POR_FILIAL.HeaderText = "Ord. Serviço"
        Me.NR_QUANTIDADE_ORDEM_SERVICO_POR_FILIAL.Name = "NR_QUANTIDADE_ORDEM_SERVICO_POR_FILIAL"
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_POR_FILIAL
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_POR_FILIAL.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle40
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_POR_FILIAL.HeaderText = "O.P. Produz."
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_POR_FILIAL.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_POR_FILIAL"
        '
        'NR_ESTOQUE_MINIMO_POR_FILIAL
        '
        Me.NR_ESTOQUE_MINIMO_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_MINIMO_POR_FILIAL.DataPropertyName = "NR_ESTOQUE_MINIMO_FILIAL"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_MINIMO_POR_FILIAL.DefaultCellStyle = DataGridViewCellStyle41
        Me.NR_ESTOQUE_MINIMO_POR_FILIAL.HeaderText = "Mínimo"
        Me.NR_ESTOQUE_MINIMO_POR_FILIAL.Name = "NR_ESTOQUE_MINIMO_POR_FILIAL"
        '
        'NR_CPFCNPJ_FILIAL
        '
        Me.NR_CPFCNPJ_FILIAL.DataPropertyName = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.HeaderText = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.Name = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.Visible = False
        '
        'NR_INDICE_FILIAL
        '
        Me.NR_INDICE_FILIAL.DataPropertyName = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.HeaderText = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Name = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Visible = False
        '
        'CD_FORNECEDOR_POR_FILIAL
        '
        Me.CD_FORNECEDOR_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORNECEDOR_POR_FILIAL.DataPropertyName = "CD_FORNECEDOR"
        Me.CD_FORNECEDOR_POR_FILIAL.HeaderText = "CD_FORNECEDOR"
        Me.CD_FORNECEDOR_POR_FILIAL.Name = "CD_FORNECEDOR_POR_FILIAL"
        Me.CD_FORNECEDOR_POR_FILIAL.Visible = False
        '
        'VL_VENDA_POR_FILIAL
        '
        Me.VL_VENDA_POR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_POR_FILIAL.DataPropertyName = "VL_VENDA"
        Me.VL_VENDA_POR_FILIAL.HeaderText = "VL_VENDA"
        Me.VL_VENDA_POR_FILIAL.Name = "VL_VENDA_POR_FILIAL"
        Me.VL_VENDA_POR_FILIAL.Visible = False
        '
        'frm_Aviso_Estoque_Minimo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1402, 691)
        Me.Controls.Add(Me.dgv_Pesquisa_Minimo_Filial)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Nav_Bar)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Aviso_Estoque_Minimo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aviso de Estoque Mínimo"
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.dgv_Pesquisa_Minimo_Filial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
