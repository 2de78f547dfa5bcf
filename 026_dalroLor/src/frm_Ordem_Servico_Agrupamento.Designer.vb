Partial Class frm_Ordem_Servico_Agrupamento
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Ordem_Servico_Agrupamento))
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
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lbl_VlTotal_Geral = New System.Windows.Forms.Label()
        Me.gb_Pesquisar = New System.Windows.Forms.GroupBox()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.label_Status = New System.Windows.Forms.Label()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.btn_Status = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Cliente_Digitado = New System.Windows.Forms.TextBox()
        Me.txt_Status_Situacao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_Status_Situacao = New System.Windows.Forms.Label()
        Me.btn_Status_Situacao = New System.Windows.Forms.Button()
        Me.chb_Exibir_OS_Agrupadas = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmb_Metodo_Agrupamento = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_VlFinal = New System.Windows.Forms.TextBox()
        Me.txt_VlInicial = New System.Windows.Forms.TextBox()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_DtInicial_Emissao = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal_Emissao = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.gb_OS_Agrupada = New System.Windows.Forms.GroupBox()
        Me.txt_Dt_Emissao = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_Entidade_Agrupamento = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btn_Entidade_Agrupamento = New System.Windows.Forms.Button()
        Me.lbl_Entidade_Agrupamento = New System.Windows.Forms.Label()
        Me.txt_Status_Situacao_OS = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbl_Status_Situacao_OS = New System.Windows.Forms.Label()
        Me.btn_Status_Situacao_OS = New System.Windows.Forms.Button()
        Me.txt_FrPagto_OS = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_FrPagto_OS = New System.Windows.Forms.Button()
        Me.txt_Tecnico = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira_OS = New System.Windows.Forms.Label()
        Me.btn_Tecnico = New System.Windows.Forms.Button()
        Me.lbl_FrPagto_OS = New System.Windows.Forms.Label()
        Me.lbl_Tecnico = New System.Windows.Forms.Label()
        Me.btn_Carteira_OS = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Carteira_OS = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lbl_NrQtde_Servicos = New System.Windows.Forms.Label()
        Me.lbl_VlTotal_Servicos = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl_NrQtde_Itens = New System.Windows.Forms.Label()
        Me.lbl_VlTotal_Itens = New System.Windows.Forms.Label()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Produtos = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Itens = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Servicos = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Servico = New System.Windows.Forms.DataGridView()
        Me.CD_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tab_Titulos = New System.Windows.Forms.TabControl()
        Me.tab_Pedidos = New System.Windows.Forms.TabPage()
        Me.dgv_OS = New System.Windows.Forms.DataGridView()
        Me.X_AGRUPAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ORDEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_EQUIPAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_EQUIPAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PRODUTOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SERVICOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VENDEDOR_INDICADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.gb_Pesquisar.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.gb_OS_Agrupada.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Produtos.SuspendLayout()
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Servicos.SuspendLayout()
        CType(Me.dgv_Pesquisa_Servico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Titulos.SuspendLayout()
        Me.tab_Pedidos.SuspendLayout()
        CType(Me.dgv_OS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(38, 22)
        Me.BindingNavigatorCountItem.Text = "de {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number de items"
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
        'nav_Bar
        '
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Me.ToolStripLabel1
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.btn_Executar, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Nenhum, Me.btn_Todos, Me.ToolStripSeparator4, Me.btn_Sair})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1355, 25)
        Me.nav_Bar.TabIndex = 0
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel1.Text = "of {0}"
        Me.ToolStripLabel1.ToolTipText = "Total number de items"
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.ToolTipText = "Ajuda"
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.ToolTipText = "Pesquisa"
        '
        'btn_Limpar
        '
        Me.btn_Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Limpar.Image = CType(resources.GetObject("btn_Limpar.Image"), System.Drawing.Image)
        Me.btn_Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Limpar.Name = "btn_Limpar"
        Me.btn_Limpar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Limpar.ToolTipText = "Limpar Campos"
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Move first"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Move previous"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.AccessibleName = "Position"
        Me.ToolStripTextBox1.AutoSize = False
        Me.ToolStripTextBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(50, 21)
        Me.ToolStripTextBox1.Text = "0"
        Me.ToolStripTextBox1.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox1.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Move next"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "Move last"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos os Títulos"
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos os Titulos"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.ToolTipText = "Fechar Janela Atual"
        '
        'Label26
        '
        Me.Label26.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(233, 265)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(135, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "Valor Total Pesquisado"
        '
        'lbl_VlTotal_Geral
        '
        Me.lbl_VlTotal_Geral.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlTotal_Geral.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlTotal_Geral.Location = New System.Drawing.Point(374, 265)
        Me.lbl_VlTotal_Geral.Name = "lbl_VlTotal_Geral"
        Me.lbl_VlTotal_Geral.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlTotal_Geral.TabIndex = 3
        Me.lbl_VlTotal_Geral.Text = "0,00"
        Me.lbl_VlTotal_Geral.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gb_Pesquisar
        '
        Me.gb_Pesquisar.Controls.Add(Me.txt_Status)
        Me.gb_Pesquisar.Controls.Add(Me.label_Status)
        Me.gb_Pesquisar.Controls.Add(Me.lbl_Status)
        Me.gb_Pesquisar.Controls.Add(Me.btn_Status)
        Me.gb_Pesquisar.Controls.Add(Me.Label7)
        Me.gb_Pesquisar.Controls.Add(Me.txt_Cliente_Digitado)
        Me.gb_Pesquisar.Controls.Add(Me.txt_Status_Situacao)
        Me.gb_Pesquisar.Controls.Add(Me.Label5)
        Me.gb_Pesquisar.Controls.Add(Me.lbl_Status_Situacao)
        Me.gb_Pesquisar.Controls.Add(Me.btn_Status_Situacao)
        Me.gb_Pesquisar.Controls.Add(Me.chb_Exibir_OS_Agrupadas)
        Me.gb_Pesquisar.Controls.Add(Me.Label24)
        Me.gb_Pesquisar.Controls.Add(Me.cmb_Metodo_Agrupamento)
        Me.gb_Pesquisar.Controls.Add(Me.Label6)
        Me.gb_Pesquisar.Controls.Add(Me.Label2)
        Me.gb_Pesquisar.Controls.Add(Me.Label1)
        Me.gb_Pesquisar.Controls.Add(Me.txt_VlFinal)
        Me.gb_Pesquisar.Controls.Add(Me.txt_VlInicial)
        Me.gb_Pesquisar.Controls.Add(Me.txt_Filial)
        Me.gb_Pesquisar.Controls.Add(Me.Label4)
        Me.gb_Pesquisar.Controls.Add(Me.btn_Filial)
        Me.gb_Pesquisar.Controls.Add(Me.lbl_Filial)
        Me.gb_Pesquisar.Controls.Add(Me.txt_Entidade)
        Me.gb_Pesquisar.Controls.Add(Me.Label8)
        Me.gb_Pesquisar.Controls.Add(Me.btn_Entidade)
        Me.gb_Pesquisar.Controls.Add(Me.lbl_Entidade)
        Me.gb_Pesquisar.Controls.Add(Me.txt_Carteira)
        Me.gb_Pesquisar.Controls.Add(Me.Label17)
        Me.gb_Pesquisar.Controls.Add(Me.btn_Carteira)
        Me.gb_Pesquisar.Controls.Add(Me.lbl_FrPagto)
        Me.gb_Pesquisar.Controls.Add(Me.lbl_Carteira)
        Me.gb_Pesquisar.Controls.Add(Me.btn_FrPagto)
        Me.gb_Pesquisar.Controls.Add(Me.Label11)
        Me.gb_Pesquisar.Controls.Add(Me.txt_FrPagto)
        Me.gb_Pesquisar.Controls.Add(Me.Label10)
        Me.gb_Pesquisar.Controls.Add(Me.txt_DtInicial_Emissao)
        Me.gb_Pesquisar.Controls.Add(Me.txt_DtFinal_Emissao)
        Me.gb_Pesquisar.Location = New System.Drawing.Point(12, 16)
        Me.gb_Pesquisar.Name = "gb_Pesquisar"
        Me.gb_Pesquisar.Size = New System.Drawing.Size(517, 283)
        Me.gb_Pesquisar.TabIndex = 0
        Me.gb_Pesquisar.TabStop = False
        Me.gb_Pesquisar.Text = " Pesquisar Ordem de Serviço "
        '
        'txt_Status
        '
        Me.txt_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status.Location = New System.Drawing.Point(161, 184)
        Me.txt_Status.MaxLength = 9
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status.TabIndex = 13
        Me.txt_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label_Status
        '
        Me.label_Status.AutoSize = True
        Me.label_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Status.Location = New System.Drawing.Point(102, 188)
        Me.label_Status.Name = "label_Status"
        Me.label_Status.Size = New System.Drawing.Size(38, 13)
        Me.label_Status.TabIndex = 255
        Me.label_Status.Text = "Status"
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(248, 188)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 15
        Me.lbl_Status.Text = "STATUS"
        '
        'btn_Status
        '
        Me.btn_Status.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status.Location = New System.Drawing.Point(221, 183)
        Me.btn_Status.Name = "btn_Status"
        Me.btn_Status.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status.TabIndex = 14
        Me.btn_Status.TabStop = False
        Me.btn_Status.Text = "..."
        Me.btn_Status.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(58, 211)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 251
        Me.Label7.Text = "Cliente Digitado"
        '
        'txt_Cliente_Digitado
        '
        Me.txt_Cliente_Digitado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cliente_Digitado.Location = New System.Drawing.Point(161, 208)
        Me.txt_Cliente_Digitado.Name = "txt_Cliente_Digitado"
        Me.txt_Cliente_Digitado.Size = New System.Drawing.Size(296, 21)
        Me.txt_Cliente_Digitado.TabIndex = 16
        Me.txt_Cliente_Digitado.Tag = "tag_cliente"
        '
        'txt_Status_Situacao
        '
        Me.txt_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status_Situacao.Location = New System.Drawing.Point(161, 160)
        Me.txt_Status_Situacao.MaxLength = 9
        Me.txt_Status_Situacao.Name = "txt_Status_Situacao"
        Me.txt_Status_Situacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status_Situacao.TabIndex = 12
        Me.txt_Status_Situacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(92, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 249
        Me.Label5.Text = "Situação"
        '
        'lbl_Status_Situacao
        '
        Me.lbl_Status_Situacao.AutoSize = True
        Me.lbl_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status_Situacao.Location = New System.Drawing.Point(248, 164)
        Me.lbl_Status_Situacao.Name = "lbl_Status_Situacao"
        Me.lbl_Status_Situacao.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Status_Situacao.TabIndex = 248
        Me.lbl_Status_Situacao.Text = "SITUACAO"
        '
        'btn_Status_Situacao
        '
        Me.btn_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status_Situacao.Location = New System.Drawing.Point(221, 159)
        Me.btn_Status_Situacao.Name = "btn_Status_Situacao"
        Me.btn_Status_Situacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status_Situacao.TabIndex = 13
        Me.btn_Status_Situacao.TabStop = False
        Me.btn_Status_Situacao.Text = "..."
        Me.btn_Status_Situacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status_Situacao.UseVisualStyleBackColor = True
        '
        'chb_Exibir_OS_Agrupadas
        '
        Me.chb_Exibir_OS_Agrupadas.AutoSize = True
        Me.chb_Exibir_OS_Agrupadas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chb_Exibir_OS_Agrupadas.Location = New System.Drawing.Point(161, 263)
        Me.chb_Exibir_OS_Agrupadas.Name = "chb_Exibir_OS_Agrupadas"
        Me.chb_Exibir_OS_Agrupadas.Size = New System.Drawing.Size(232, 17)
        Me.chb_Exibir_OS_Agrupadas.TabIndex = 18
        Me.chb_Exibir_OS_Agrupadas.Text = "Exibir Ordens de Serviços Agrupadas"
        Me.chb_Exibir_OS_Agrupadas.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(9, 236)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(131, 13)
        Me.Label24.TabIndex = 190
        Me.Label24.Text = "Método Agrupamento"
        '
        'cmb_Metodo_Agrupamento
        '
        Me.cmb_Metodo_Agrupamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_Agrupamento.FormattingEnabled = True
        Me.cmb_Metodo_Agrupamento.Items.AddRange(New Object() {"CLIENTE", "CLIENTE/SERVIÇO"})
        Me.cmb_Metodo_Agrupamento.Location = New System.Drawing.Point(161, 232)
        Me.cmb_Metodo_Agrupamento.Name = "cmb_Metodo_Agrupamento"
        Me.cmb_Metodo_Agrupamento.Size = New System.Drawing.Size(296, 21)
        Me.cmb_Metodo_Agrupamento.TabIndex = 17
        Me.cmb_Metodo_Agrupamento.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(46, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 188
        Me.Label6.Text = "Forma Pagamento"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(94, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Valor de"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(253, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "à"
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(270, 40)
        Me.txt_VlFinal.Name = "txt_VlFinal"
        Me.txt_VlFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFinal.TabIndex = 3
        Me.txt_VlFinal.Text = "0,00"
        Me.txt_VlFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(161, 40)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlInicial.TabIndex = 2
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(161, 64)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 4
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(113, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Filial"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(221, 63)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 5
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(249, 68)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 87
        Me.lbl_Filial.Text = "FILIAL"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(161, 88)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 6
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(91, 92)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Entidade"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(221, 87)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 7
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(249, 92)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 89
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(161, 136)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 10
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(94, 140)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 104
        Me.Label17.Text = "Carteira"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(221, 135)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 11
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(248, 116)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 182
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(248, 140)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 105
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(221, 111)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 9
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(79, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 108
        Me.Label11.Text = "Emitidos de"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(161, 112)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 8
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(253, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 13)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "à"
        '
        'txt_DtInicial_Emissao
        '
        Me.txt_DtInicial_Emissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial_Emissao.Location = New System.Drawing.Point(161, 16)
        Me.txt_DtInicial_Emissao.Name = "txt_DtInicial_Emissao"
        Me.txt_DtInicial_Emissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial_Emissao.TabIndex = 0
        Me.txt_DtInicial_Emissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal_Emissao
        '
        Me.txt_DtFinal_Emissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal_Emissao.Location = New System.Drawing.Point(270, 16)
        Me.txt_DtFinal_Emissao.Name = "txt_DtFinal_Emissao"
        Me.txt_DtFinal_Emissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal_Emissao.TabIndex = 1
        Me.txt_DtFinal_Emissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.gb_OS_Agrupada)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Controls.Add(Me.gb_Pesquisar)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1355, 307)
        Me.pnl_Principal.TabIndex = 1
        '
        'gb_OS_Agrupada
        '
        Me.gb_OS_Agrupada.Controls.Add(Me.txt_Dt_Emissao)
        Me.gb_OS_Agrupada.Controls.Add(Me.Label21)
        Me.gb_OS_Agrupada.Controls.Add(Me.txt_Entidade_Agrupamento)
        Me.gb_OS_Agrupada.Controls.Add(Me.Label20)
        Me.gb_OS_Agrupada.Controls.Add(Me.btn_Entidade_Agrupamento)
        Me.gb_OS_Agrupada.Controls.Add(Me.lbl_Entidade_Agrupamento)
        Me.gb_OS_Agrupada.Controls.Add(Me.txt_Status_Situacao_OS)
        Me.gb_OS_Agrupada.Controls.Add(Me.Label18)
        Me.gb_OS_Agrupada.Controls.Add(Me.lbl_Status_Situacao_OS)
        Me.gb_OS_Agrupada.Controls.Add(Me.btn_Status_Situacao_OS)
        Me.gb_OS_Agrupada.Controls.Add(Me.txt_FrPagto_OS)
        Me.gb_OS_Agrupada.Controls.Add(Me.Label26)
        Me.gb_OS_Agrupada.Controls.Add(Me.Label3)
        Me.gb_OS_Agrupada.Controls.Add(Me.lbl_VlTotal_Geral)
        Me.gb_OS_Agrupada.Controls.Add(Me.btn_FrPagto_OS)
        Me.gb_OS_Agrupada.Controls.Add(Me.txt_Tecnico)
        Me.gb_OS_Agrupada.Controls.Add(Me.lbl_Carteira_OS)
        Me.gb_OS_Agrupada.Controls.Add(Me.btn_Tecnico)
        Me.gb_OS_Agrupada.Controls.Add(Me.lbl_FrPagto_OS)
        Me.gb_OS_Agrupada.Controls.Add(Me.lbl_Tecnico)
        Me.gb_OS_Agrupada.Controls.Add(Me.btn_Carteira_OS)
        Me.gb_OS_Agrupada.Controls.Add(Me.Label12)
        Me.gb_OS_Agrupada.Controls.Add(Me.Label13)
        Me.gb_OS_Agrupada.Controls.Add(Me.txt_Carteira_OS)
        Me.gb_OS_Agrupada.Location = New System.Drawing.Point(560, 16)
        Me.gb_OS_Agrupada.Name = "gb_OS_Agrupada"
        Me.gb_OS_Agrupada.Size = New System.Drawing.Size(486, 283)
        Me.gb_OS_Agrupada.TabIndex = 1
        Me.gb_OS_Agrupada.TabStop = False
        Me.gb_OS_Agrupada.Text = " Dados Gerar Ordem Serviço Agrupada "
        '
        'txt_Dt_Emissao
        '
        Me.txt_Dt_Emissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dt_Emissao.Location = New System.Drawing.Point(161, 140)
        Me.txt_Dt_Emissao.Name = "txt_Dt_Emissao"
        Me.txt_Dt_Emissao.Size = New System.Drawing.Size(85, 21)
        Me.txt_Dt_Emissao.TabIndex = 10
        Me.txt_Dt_Emissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(69, 143)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(71, 13)
        Me.Label21.TabIndex = 255
        Me.Label21.Text = "Data Emissão"
        '
        'txt_Entidade_Agrupamento
        '
        Me.txt_Entidade_Agrupamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade_Agrupamento.Location = New System.Drawing.Point(161, 116)
        Me.txt_Entidade_Agrupamento.Name = "txt_Entidade_Agrupamento"
        Me.txt_Entidade_Agrupamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade_Agrupamento.TabIndex = 8
        Me.txt_Entidade_Agrupamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(91, 120)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 13)
        Me.Label20.TabIndex = 252
        Me.Label20.Text = "Entidade"
        '
        'btn_Entidade_Agrupamento
        '
        Me.btn_Entidade_Agrupamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade_Agrupamento.Location = New System.Drawing.Point(221, 115)
        Me.btn_Entidade_Agrupamento.Name = "btn_Entidade_Agrupamento"
        Me.btn_Entidade_Agrupamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade_Agrupamento.TabIndex = 9
        Me.btn_Entidade_Agrupamento.Text = "..."
        Me.btn_Entidade_Agrupamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade_Agrupamento.UseVisualStyleBackColor = True
        '
        'lbl_Entidade_Agrupamento
        '
        Me.lbl_Entidade_Agrupamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade_Agrupamento.Location = New System.Drawing.Point(248, 120)
        Me.lbl_Entidade_Agrupamento.Name = "lbl_Entidade_Agrupamento"
        Me.lbl_Entidade_Agrupamento.Size = New System.Drawing.Size(226, 13)
        Me.lbl_Entidade_Agrupamento.TabIndex = 253
        Me.lbl_Entidade_Agrupamento.Text = "ENTIDADE"
        '
        'txt_Status_Situacao_OS
        '
        Me.txt_Status_Situacao_OS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status_Situacao_OS.Location = New System.Drawing.Point(161, 92)
        Me.txt_Status_Situacao_OS.MaxLength = 9
        Me.txt_Status_Situacao_OS.Name = "txt_Status_Situacao_OS"
        Me.txt_Status_Situacao_OS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status_Situacao_OS.TabIndex = 6
        Me.txt_Status_Situacao_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(92, 96)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 13)
        Me.Label18.TabIndex = 249
        Me.Label18.Text = "Situação"
        '
        'lbl_Status_Situacao_OS
        '
        Me.lbl_Status_Situacao_OS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status_Situacao_OS.Location = New System.Drawing.Point(248, 96)
        Me.lbl_Status_Situacao_OS.Name = "lbl_Status_Situacao_OS"
        Me.lbl_Status_Situacao_OS.Size = New System.Drawing.Size(226, 13)
        Me.lbl_Status_Situacao_OS.TabIndex = 248
        Me.lbl_Status_Situacao_OS.Text = "SITUACAO"
        '
        'btn_Status_Situacao_OS
        '
        Me.btn_Status_Situacao_OS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status_Situacao_OS.Location = New System.Drawing.Point(221, 91)
        Me.btn_Status_Situacao_OS.Name = "btn_Status_Situacao_OS"
        Me.btn_Status_Situacao_OS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status_Situacao_OS.TabIndex = 7
        Me.btn_Status_Situacao_OS.TabStop = False
        Me.btn_Status_Situacao_OS.Text = "..."
        Me.btn_Status_Situacao_OS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status_Situacao_OS.UseVisualStyleBackColor = True
        '
        'txt_FrPagto_OS
        '
        Me.txt_FrPagto_OS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto_OS.Location = New System.Drawing.Point(161, 20)
        Me.txt_FrPagto_OS.Name = "txt_FrPagto_OS"
        Me.txt_FrPagto_OS.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto_OS.TabIndex = 0
        Me.txt_FrPagto_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(97, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 219
        Me.Label3.Text = "Técnico"
        '
        'btn_FrPagto_OS
        '
        Me.btn_FrPagto_OS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto_OS.Location = New System.Drawing.Point(221, 19)
        Me.btn_FrPagto_OS.Name = "btn_FrPagto_OS"
        Me.btn_FrPagto_OS.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto_OS.TabIndex = 1
        Me.btn_FrPagto_OS.TabStop = False
        Me.btn_FrPagto_OS.Text = "..."
        Me.btn_FrPagto_OS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto_OS.UseVisualStyleBackColor = True
        '
        'txt_Tecnico
        '
        Me.txt_Tecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tecnico.Location = New System.Drawing.Point(161, 68)
        Me.txt_Tecnico.MaxLength = 9
        Me.txt_Tecnico.Name = "txt_Tecnico"
        Me.txt_Tecnico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tecnico.TabIndex = 4
        Me.txt_Tecnico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira_OS
        '
        Me.lbl_Carteira_OS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira_OS.Location = New System.Drawing.Point(248, 48)
        Me.lbl_Carteira_OS.Name = "lbl_Carteira_OS"
        Me.lbl_Carteira_OS.Size = New System.Drawing.Size(226, 13)
        Me.lbl_Carteira_OS.TabIndex = 213
        Me.lbl_Carteira_OS.Text = "CARTEIRA"
        '
        'btn_Tecnico
        '
        Me.btn_Tecnico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tecnico.Location = New System.Drawing.Point(221, 67)
        Me.btn_Tecnico.Name = "btn_Tecnico"
        Me.btn_Tecnico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tecnico.TabIndex = 5
        Me.btn_Tecnico.Text = "..."
        Me.btn_Tecnico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tecnico.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto_OS
        '
        Me.lbl_FrPagto_OS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto_OS.Location = New System.Drawing.Point(248, 24)
        Me.lbl_FrPagto_OS.Name = "lbl_FrPagto_OS"
        Me.lbl_FrPagto_OS.Size = New System.Drawing.Size(226, 13)
        Me.lbl_FrPagto_OS.TabIndex = 214
        Me.lbl_FrPagto_OS.Text = "FORMA DE PAGAMENTO"
        '
        'lbl_Tecnico
        '
        Me.lbl_Tecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tecnico.Location = New System.Drawing.Point(248, 72)
        Me.lbl_Tecnico.Name = "lbl_Tecnico"
        Me.lbl_Tecnico.Size = New System.Drawing.Size(226, 13)
        Me.lbl_Tecnico.TabIndex = 218
        Me.lbl_Tecnico.Text = "TECNICO"
        '
        'btn_Carteira_OS
        '
        Me.btn_Carteira_OS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira_OS.Location = New System.Drawing.Point(221, 43)
        Me.btn_Carteira_OS.Name = "btn_Carteira_OS"
        Me.btn_Carteira_OS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira_OS.TabIndex = 3
        Me.btn_Carteira_OS.TabStop = False
        Me.btn_Carteira_OS.Text = "..."
        Me.btn_Carteira_OS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira_OS.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(29, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(111, 13)
        Me.Label12.TabIndex = 215
        Me.Label12.Text = "Forma Pagamento"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(87, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 13)
        Me.Label13.TabIndex = 212
        Me.Label13.Text = "Carteira"
        '
        'txt_Carteira_OS
        '
        Me.txt_Carteira_OS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira_OS.Location = New System.Drawing.Point(161, 44)
        Me.txt_Carteira_OS.Name = "txt_Carteira_OS"
        Me.txt_Carteira_OS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira_OS.TabIndex = 2
        Me.txt_Carteira_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(42, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = " Filtros "
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.lbl_NrQtde_Servicos)
        Me.Panel2.Controls.Add(Me.lbl_VlTotal_Servicos)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.lbl_NrQtde_Itens)
        Me.Panel2.Controls.Add(Me.lbl_VlTotal_Itens)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 721)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1355, 25)
        Me.Panel2.TabIndex = 121
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(758, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 13)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "Valor Serviços:"
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(550, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(91, 13)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Qtde. Serviços:"
        '
        'lbl_NrQtde_Servicos
        '
        Me.lbl_NrQtde_Servicos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_NrQtde_Servicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrQtde_Servicos.Location = New System.Drawing.Point(647, 6)
        Me.lbl_NrQtde_Servicos.Name = "lbl_NrQtde_Servicos"
        Me.lbl_NrQtde_Servicos.Size = New System.Drawing.Size(100, 13)
        Me.lbl_NrQtde_Servicos.TabIndex = 9
        Me.lbl_NrQtde_Servicos.Text = "0,00"
        Me.lbl_NrQtde_Servicos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_VlTotal_Servicos
        '
        Me.lbl_VlTotal_Servicos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlTotal_Servicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlTotal_Servicos.Location = New System.Drawing.Point(862, 6)
        Me.lbl_VlTotal_Servicos.Name = "lbl_VlTotal_Servicos"
        Me.lbl_VlTotal_Servicos.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlTotal_Servicos.TabIndex = 8
        Me.lbl_VlTotal_Servicos.Text = "0,00"
        Me.lbl_VlTotal_Servicos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(1164, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Valor Itens:"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(973, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(73, 13)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Qtde. Itens:"
        '
        'lbl_NrQtde_Itens
        '
        Me.lbl_NrQtde_Itens.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_NrQtde_Itens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrQtde_Itens.Location = New System.Drawing.Point(1052, 6)
        Me.lbl_NrQtde_Itens.Name = "lbl_NrQtde_Itens"
        Me.lbl_NrQtde_Itens.Size = New System.Drawing.Size(100, 13)
        Me.lbl_NrQtde_Itens.TabIndex = 5
        Me.lbl_NrQtde_Itens.Text = "0,00"
        Me.lbl_NrQtde_Itens.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_VlTotal_Itens
        '
        Me.lbl_VlTotal_Itens.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlTotal_Itens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlTotal_Itens.Location = New System.Drawing.Point(1242, 6)
        Me.lbl_VlTotal_Itens.Name = "lbl_VlTotal_Itens"
        Me.lbl_VlTotal_Itens.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlTotal_Itens.TabIndex = 4
        Me.lbl_VlTotal_Itens.Text = "0,00"
        Me.lbl_VlTotal_Itens.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Produtos)
        Me.tab_Principal.Controls.Add(Me.tab_Servicos)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Principal.Location = New System.Drawing.Point(0, 547)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1355, 174)
        Me.tab_Principal.TabIndex = 122
        '
        'tab_Produtos
        '
        Me.tab_Produtos.Controls.Add(Me.dgv_Pesquisa_Itens)
        Me.tab_Produtos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos.Name = "tab_Produtos"
        Me.tab_Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos.Size = New System.Drawing.Size(1347, 148)
        Me.tab_Produtos.TabIndex = 1
        Me.tab_Produtos.Text = "Produtos"
        Me.tab_Produtos.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa_Itens
        '
        Me.dgv_Pesquisa_Itens.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa_Itens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pesquisa_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Itens.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pesquisa_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL_ITEM, Me.DS_MATERIAL_ITEM, Me.NR_QUANTIDADE_ITEM, Me.VL_UNITARIO_ITEM, Me.VL_TOTAL_ITEM})
        Me.dgv_Pesquisa_Itens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Itens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Itens.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Itens.MultiSelect = False
        Me.dgv_Pesquisa_Itens.Name = "dgv_Pesquisa_Itens"
        Me.dgv_Pesquisa_Itens.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pesquisa_Itens.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Itens.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgv_Pesquisa_Itens.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Itens.Size = New System.Drawing.Size(1341, 142)
        Me.dgv_Pesquisa_Itens.TabIndex = 102
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle10
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_MATERIAL_ITEM
        '
        Me.CD_MATERIAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_ITEM.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_ITEM.DefaultCellStyle = DataGridViewCellStyle11
        Me.CD_MATERIAL_ITEM.HeaderText = "Cód."
        Me.CD_MATERIAL_ITEM.Name = "CD_MATERIAL_ITEM"
        Me.CD_MATERIAL_ITEM.Width = 40
        '
        'DS_MATERIAL_ITEM
        '
        Me.DS_MATERIAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ITEM.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.Format = "d"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.DS_MATERIAL_ITEM.DefaultCellStyle = DataGridViewCellStyle12
        Me.DS_MATERIAL_ITEM.FillWeight = 129.813!
        Me.DS_MATERIAL_ITEM.HeaderText = "Produto"
        Me.DS_MATERIAL_ITEM.Name = "DS_MATERIAL_ITEM"
        '
        'NR_QUANTIDADE_ITEM
        '
        Me.NR_QUANTIDADE_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ITEM.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.NR_QUANTIDADE_ITEM.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_QUANTIDADE_ITEM.FillWeight = 77.7769!
        Me.NR_QUANTIDADE_ITEM.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_ITEM.Name = "NR_QUANTIDADE_ITEM"
        '
        'VL_UNITARIO_ITEM
        '
        Me.VL_UNITARIO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_ITEM.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_ITEM.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_UNITARIO_ITEM.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_ITEM.Name = "VL_UNITARIO_ITEM"
        '
        'VL_TOTAL_ITEM
        '
        Me.VL_TOTAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_ITEM.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_ITEM.DefaultCellStyle = DataGridViewCellStyle15
        Me.VL_TOTAL_ITEM.HeaderText = "Vl. Total"
        Me.VL_TOTAL_ITEM.Name = "VL_TOTAL_ITEM"
        Me.VL_TOTAL_ITEM.Width = 150
        '
        'tab_Servicos
        '
        Me.tab_Servicos.Controls.Add(Me.dgv_Pesquisa_Servico)
        Me.tab_Servicos.Controls.Add(Me.Panel1)
        Me.tab_Servicos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Servicos.Name = "tab_Servicos"
        Me.tab_Servicos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Servicos.Size = New System.Drawing.Size(1347, 148)
        Me.tab_Servicos.TabIndex = 2
        Me.tab_Servicos.Text = "Serviços"
        Me.tab_Servicos.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa_Servico
        '
        Me.dgv_Pesquisa_Servico.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Servico.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Servico.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa_Servico.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Servico.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa_Servico.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_SERVICO, Me.DS_SERVICO, Me.DS_UNIDADE_SERVICO, Me.NR_QUANTIDADE_SERVICO, Me.VL_UNITARIO_SERVICO, Me.VL_TOTAL_SERVICO})
        Me.dgv_Pesquisa_Servico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Servico.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Servico.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Servico.Name = "dgv_Pesquisa_Servico"
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Servico.RowsDefaultCellStyle = DataGridViewCellStyle16
        Me.dgv_Pesquisa_Servico.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Servico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Servico.Size = New System.Drawing.Size(1341, 115)
        Me.dgv_Pesquisa_Servico.TabIndex = 103
        '
        'CD_SERVICO
        '
        Me.CD_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO.DataPropertyName = "CD_SERVICO"
        Me.CD_SERVICO.HeaderText = "Cód."
        Me.CD_SERVICO.Name = "CD_SERVICO"
        Me.CD_SERVICO.Width = 75
        '
        'DS_SERVICO
        '
        Me.DS_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_SERVICO.DataPropertyName = "DS_SERVICO"
        Me.DS_SERVICO.HeaderText = "Produto"
        Me.DS_SERVICO.Name = "DS_SERVICO"
        '
        'DS_UNIDADE_SERVICO
        '
        Me.DS_UNIDADE_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_SERVICO.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_SERVICO.DefaultCellStyle = DataGridViewCellStyle17
        Me.DS_UNIDADE_SERVICO.HeaderText = "UN"
        Me.DS_UNIDADE_SERVICO.Name = "DS_UNIDADE_SERVICO"
        Me.DS_UNIDADE_SERVICO.Width = 45
        '
        'NR_QUANTIDADE_SERVICO
        '
        Me.NR_QUANTIDADE_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SERVICO.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_SERVICO.DefaultCellStyle = DataGridViewCellStyle18
        Me.NR_QUANTIDADE_SERVICO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_SERVICO.Name = "NR_QUANTIDADE_SERVICO"
        '
        'VL_UNITARIO_SERVICO
        '
        Me.VL_UNITARIO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_SERVICO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_SERVICO.DefaultCellStyle = DataGridViewCellStyle19
        Me.VL_UNITARIO_SERVICO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_SERVICO.Name = "VL_UNITARIO_SERVICO"
        '
        'VL_TOTAL_SERVICO
        '
        Me.VL_TOTAL_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_SERVICO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "N2"
        DataGridViewCellStyle20.NullValue = Nothing
        Me.VL_TOTAL_SERVICO.DefaultCellStyle = DataGridViewCellStyle20
        Me.VL_TOTAL_SERVICO.HeaderText = "Vl. Total"
        Me.VL_TOTAL_SERVICO.Name = "VL_TOTAL_SERVICO"
        Me.VL_TOTAL_SERVICO.Width = 150
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 118)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1341, 27)
        Me.Panel1.TabIndex = 102
        '
        'tab_Titulos
        '
        Me.tab_Titulos.Controls.Add(Me.tab_Pedidos)
        Me.tab_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Titulos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Titulos.Location = New System.Drawing.Point(0, 332)
        Me.tab_Titulos.Name = "tab_Titulos"
        Me.tab_Titulos.SelectedIndex = 0
        Me.tab_Titulos.Size = New System.Drawing.Size(1355, 215)
        Me.tab_Titulos.TabIndex = 123
        '
        'tab_Pedidos
        '
        Me.tab_Pedidos.Controls.Add(Me.dgv_OS)
        Me.tab_Pedidos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Pedidos.Name = "tab_Pedidos"
        Me.tab_Pedidos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Pedidos.Size = New System.Drawing.Size(1347, 189)
        Me.tab_Pedidos.TabIndex = 0
        Me.tab_Pedidos.Text = "Relação de Ordem de Serviço"
        Me.tab_Pedidos.UseVisualStyleBackColor = True
        '
        'dgv_OS
        '
        Me.dgv_OS.AllowUserToAddRows = False
        Me.dgv_OS.AllowUserToDeleteRows = False
        Me.dgv_OS.AllowUserToOrderColumns = True
        Me.dgv_OS.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_OS.BackgroundColor = System.Drawing.Color.White
        Me.dgv_OS.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_AGRUPAR, Me.CD_ORDEM, Me.CD_FILIAL, Me.DT_EMISSAO, Me.CD_CLIENTE, Me.DS_CLIENTE, Me.CD_CARTEIRA, Me.DS_CARTEIRA, Me.CD_FORMA_PAGAMENTO, Me.DS_FORMA_PAGAMENTO, Me.CD_EQUIPAMENTO, Me.DS_EQUIPAMENTO, Me.DS_STATUS, Me.VL_DESCONTO, Me.VL_DESCONTO_ITEM, Me.VL_TOTAL, Me.CD_VENDEDOR, Me.VL_PRODUTOS, Me.VL_SERVICOS, Me.CD_VENDEDOR_INDICADOR})
        Me.dgv_OS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_OS.Location = New System.Drawing.Point(3, 3)
        Me.dgv_OS.Name = "dgv_OS"
        Me.dgv_OS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_OS.Size = New System.Drawing.Size(1341, 183)
        Me.dgv_OS.TabIndex = 0
        '
        'X_AGRUPAR
        '
        Me.X_AGRUPAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_AGRUPAR.DataPropertyName = "X_AGRUPAR"
        Me.X_AGRUPAR.HeaderText = "Agrupar"
        Me.X_AGRUPAR.Name = "X_AGRUPAR"
        Me.X_AGRUPAR.Width = 65
        '
        'CD_ORDEM
        '
        Me.CD_ORDEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM.DataPropertyName = "CD_ORDEM"
        Me.CD_ORDEM.HeaderText = "Cód."
        Me.CD_ORDEM.Name = "CD_ORDEM"
        Me.CD_ORDEM.ReadOnly = True
        Me.CD_ORDEM.Width = 40
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle21
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 50
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle22
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 85
        '
        'CD_CLIENTE
        '
        Me.CD_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLIENTE.DataPropertyName = "CD_CLIENTE"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CLIENTE.DefaultCellStyle = DataGridViewCellStyle23
        Me.CD_CLIENTE.HeaderText = "Cód."
        Me.CD_CLIENTE.Name = "CD_CLIENTE"
        Me.CD_CLIENTE.ReadOnly = True
        Me.CD_CLIENTE.Width = 40
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE.HeaderText = "Cliente"
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        Me.DS_CLIENTE.ReadOnly = True
        '
        'CD_CARTEIRA
        '
        Me.CD_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CARTEIRA.DataPropertyName = "CD_CARTEIRA"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CARTEIRA.DefaultCellStyle = DataGridViewCellStyle24
        Me.CD_CARTEIRA.HeaderText = "Cód."
        Me.CD_CARTEIRA.Name = "CD_CARTEIRA"
        Me.CD_CARTEIRA.ReadOnly = True
        Me.CD_CARTEIRA.Width = 40
        '
        'DS_CARTEIRA
        '
        Me.DS_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA.HeaderText = "Carteira"
        Me.DS_CARTEIRA.Name = "DS_CARTEIRA"
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FORMA_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle25
        Me.CD_FORMA_PAGAMENTO.HeaderText = "Cód."
        Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.ReadOnly = True
        Me.CD_FORMA_PAGAMENTO.Width = 40
        '
        'DS_FORMA_PAGAMENTO
        '
        Me.DS_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.HeaderText = "Fr. Pagto"
        Me.DS_FORMA_PAGAMENTO.Name = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.Width = 150
        '
        'CD_EQUIPAMENTO
        '
        Me.CD_EQUIPAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EQUIPAMENTO.DataPropertyName = "CD_EQUIPAMENTO"
        Me.CD_EQUIPAMENTO.HeaderText = "Cód."
        Me.CD_EQUIPAMENTO.Name = "CD_EQUIPAMENTO"
        Me.CD_EQUIPAMENTO.Width = 50
        '
        'DS_EQUIPAMENTO
        '
        Me.DS_EQUIPAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_EQUIPAMENTO.DataPropertyName = "DS_EQUIPAMENTO"
        Me.DS_EQUIPAMENTO.HeaderText = "Equipamento"
        Me.DS_EQUIPAMENTO.Name = "DS_EQUIPAMENTO"
        Me.DS_EQUIPAMENTO.Width = 150
        '
        'DS_STATUS
        '
        Me.DS_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS.HeaderText = "Status"
        Me.DS_STATUS.Name = "DS_STATUS"
        Me.DS_STATUS.Width = 150
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle26.Format = "N2"
        DataGridViewCellStyle26.NullValue = Nothing
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle26
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        '
        'VL_DESCONTO_ITEM
        '
        Me.VL_DESCONTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_ITEM.DataPropertyName = "VL_DESCONTO_ITEM"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle27.Format = "N2"
        DataGridViewCellStyle27.NullValue = Nothing
        Me.VL_DESCONTO_ITEM.DefaultCellStyle = DataGridViewCellStyle27
        Me.VL_DESCONTO_ITEM.HeaderText = "Vl. Desc. Item"
        Me.VL_DESCONTO_ITEM.Name = "VL_DESCONTO_ITEM"
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle28.Format = "N2"
        DataGridViewCellStyle28.NullValue = "0"
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle28
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        '
        'CD_VENDEDOR
        '
        Me.CD_VENDEDOR.DataPropertyName = "CD_VENDEDOR"
        Me.CD_VENDEDOR.HeaderText = "CD_VENDEDOR"
        Me.CD_VENDEDOR.Name = "CD_VENDEDOR"
        Me.CD_VENDEDOR.Visible = False
        Me.CD_VENDEDOR.Width = 112
        '
        'VL_PRODUTOS
        '
        Me.VL_PRODUTOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PRODUTOS.DataPropertyName = "VL_PRODUTOS"
        Me.VL_PRODUTOS.HeaderText = "VL_PRODUTOS"
        Me.VL_PRODUTOS.Name = "VL_PRODUTOS"
        Me.VL_PRODUTOS.Visible = False
        '
        'VL_SERVICOS
        '
        Me.VL_SERVICOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SERVICOS.DataPropertyName = "VL_SERVICOS"
        Me.VL_SERVICOS.HeaderText = "VL_SERVICOS"
        Me.VL_SERVICOS.Name = "VL_SERVICOS"
        Me.VL_SERVICOS.Visible = False
        '
        'CD_VENDEDOR_INDICADOR
        '
        Me.CD_VENDEDOR_INDICADOR.DataPropertyName = "CD_VENDEDOR_INDICADOR"
        Me.CD_VENDEDOR_INDICADOR.HeaderText = "CD_VENDEDOR_INDICADOR"
        Me.CD_VENDEDOR_INDICADOR.Name = "CD_VENDEDOR_INDICADOR"
        Me.CD_VENDEDOR_INDICADOR.Visible = False
        Me.CD_VENDEDOR_INDICADOR.Width = 183
        '
        'frm_Ordem_Servico_Agrupamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1355, 746)
        Me.Controls.Add(Me.tab_Titulos)
        Me.Controls.Add(Me.tab_Principal)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Ordem_Servico_Agrupamento"
        Me.Tag = "2"
        Me.Text = "Agrupamento de Ordem de Serviço"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.gb_Pesquisar.ResumeLayout(False)
        Me.gb_Pesquisar.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.gb_OS_Agrupada.ResumeLayout(False)
        Me.gb_OS_Agrupada.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Produtos.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Servicos.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Servico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Titulos.ResumeLayout(False)
        Me.tab_Pedidos.ResumeLayout(False)
        CType(Me.dgv_OS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
