Partial Class frm_Financeiro_Agrupamento_Fatura
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Agrupamento_Fatura))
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
        Me.gb_Geracao_Boleto = New System.Windows.Forms.GroupBox()
        Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lab_FrPagto_Boleto = New System.Windows.Forms.Label()
        Me.txt_Carteira_Boleto = New System.Windows.Forms.TextBox()
        Me.lab_Carteira_Boleto = New System.Windows.Forms.Label()
        Me.btn_Carteira_Boleto = New System.Windows.Forms.Button()
        Me.lbl_FrPagto_Boleto = New System.Windows.Forms.Label()
        Me.lbl_Carteira_Boleto = New System.Windows.Forms.Label()
        Me.btn_FrPagto_Boleto = New System.Windows.Forms.Button()
        Me.txt_FrPagto_Boleto = New System.Windows.Forms.TextBox()
        Me.txt_DtVencimento = New System.Windows.Forms.TextBox()
        Me.lab_DtVencimento = New System.Windows.Forms.Label()
        Me.X_ReImpressao = New System.Windows.Forms.RadioButton()
        Me.txt_Convenio = New System.Windows.Forms.TextBox()
        Me.lab_Convenio = New System.Windows.Forms.Label()
        Me.X_Novo = New System.Windows.Forms.RadioButton()
        Me.btn_Convenio = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_Convenio = New System.Windows.Forms.Label()
        Me.txt_NrCopias = New System.Windows.Forms.TextBox()
        Me.txt_NrNosso_Numero = New System.Windows.Forms.TextBox()
        Me.lab_NrNosso_Numero = New System.Windows.Forms.Label()
        Me.gb_Pesquisar = New System.Windows.Forms.GroupBox()
        Me.lab_Metodo_Agrupamento = New System.Windows.Forms.Label()
        Me.cmb_Metodo_Agrupamento = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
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
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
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
        Me.tab_Titulos = New System.Windows.Forms.TabControl()
        Me.tab_Pedidos = New System.Windows.Forms.TabPage()
        Me.dgv_Titulos = New System.Windows.Forms.DataGridView()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.gb_Juros_Multa = New System.Windows.Forms.GroupBox()
        Me.txt_PrMulta_Mensal = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_DtBase_Juros = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_PrJuros_Mensal = New System.Windows.Forms.TextBox()
        Me.txt_NrDias_Tolerancia = New System.Windows.Forms.TextBox()
        Me.X_AGRUPAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ORIGEM_DADOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CEDENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ATRASO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SACADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SACADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONVENIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONVENIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NOSSO_NUMERO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO_CALCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JUROS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VENDEDOR_SACADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MELHOR_DIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MELHOR_DIA_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NUMERO_NFSE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.gb_Geracao_Boleto.SuspendLayout()
        Me.gb_Pesquisar.SuspendLayout()
        Me.tab_Titulos.SuspendLayout()
        Me.tab_Pedidos.SuspendLayout()
        CType(Me.dgv_Titulos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Principal.SuspendLayout()
        Me.gb_Juros_Multa.SuspendLayout()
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
        Me.nav_Bar.Size = New System.Drawing.Size(1422, 25)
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
        Me.Label26.Location = New System.Drawing.Point(1151, 74)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(135, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "Valor Total Pesquisado"
        '
        'lbl_VlTotal_Geral
        '
        Me.lbl_VlTotal_Geral.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlTotal_Geral.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlTotal_Geral.Location = New System.Drawing.Point(1292, 74)
        Me.lbl_VlTotal_Geral.Name = "lbl_VlTotal_Geral"
        Me.lbl_VlTotal_Geral.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlTotal_Geral.TabIndex = 3
        Me.lbl_VlTotal_Geral.Text = "0,00"
        Me.lbl_VlTotal_Geral.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gb_Geracao_Boleto
        '
        Me.gb_Geracao_Boleto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Geracao_Boleto.Controls.Add(Me.txt_DtEmissao)
        Me.gb_Geracao_Boleto.Controls.Add(Me.Label18)
        Me.gb_Geracao_Boleto.Controls.Add(Me.lab_FrPagto_Boleto)
        Me.gb_Geracao_Boleto.Controls.Add(Me.txt_Carteira_Boleto)
        Me.gb_Geracao_Boleto.Controls.Add(Me.lab_Carteira_Boleto)
        Me.gb_Geracao_Boleto.Controls.Add(Me.btn_Carteira_Boleto)
        Me.gb_Geracao_Boleto.Controls.Add(Me.lbl_FrPagto_Boleto)
        Me.gb_Geracao_Boleto.Controls.Add(Me.lbl_Carteira_Boleto)
        Me.gb_Geracao_Boleto.Controls.Add(Me.btn_FrPagto_Boleto)
        Me.gb_Geracao_Boleto.Controls.Add(Me.txt_FrPagto_Boleto)
        Me.gb_Geracao_Boleto.Controls.Add(Me.txt_DtVencimento)
        Me.gb_Geracao_Boleto.Controls.Add(Me.lab_DtVencimento)
        Me.gb_Geracao_Boleto.Controls.Add(Me.X_ReImpressao)
        Me.gb_Geracao_Boleto.Controls.Add(Me.txt_Convenio)
        Me.gb_Geracao_Boleto.Controls.Add(Me.lab_Convenio)
        Me.gb_Geracao_Boleto.Controls.Add(Me.X_Novo)
        Me.gb_Geracao_Boleto.Controls.Add(Me.btn_Convenio)
        Me.gb_Geracao_Boleto.Controls.Add(Me.Label3)
        Me.gb_Geracao_Boleto.Controls.Add(Me.lbl_Convenio)
        Me.gb_Geracao_Boleto.Controls.Add(Me.txt_NrCopias)
        Me.gb_Geracao_Boleto.Controls.Add(Me.txt_NrNosso_Numero)
        Me.gb_Geracao_Boleto.Controls.Add(Me.lab_NrNosso_Numero)
        Me.gb_Geracao_Boleto.Location = New System.Drawing.Point(496, 5)
        Me.gb_Geracao_Boleto.Name = "gb_Geracao_Boleto"
        Me.gb_Geracao_Boleto.Size = New System.Drawing.Size(914, 218)
        Me.gb_Geracao_Boleto.TabIndex = 1
        Me.gb_Geracao_Boleto.TabStop = False
        Me.gb_Geracao_Boleto.Text = " Geração dos Boletos "
        '
        'txt_DtEmissao
        '
        Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao.Location = New System.Drawing.Point(146, 90)
        Me.txt_DtEmissao.Name = "txt_DtEmissao"
        Me.txt_DtEmissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao.TabIndex = 6
        Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(54, 94)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 13)
        Me.Label18.TabIndex = 209
        Me.Label18.Text = "Data Emissão"
        '
        'lab_FrPagto_Boleto
        '
        Me.lab_FrPagto_Boleto.AutoSize = True
        Me.lab_FrPagto_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto_Boleto.Location = New System.Drawing.Point(14, 46)
        Me.lab_FrPagto_Boleto.Name = "lab_FrPagto_Boleto"
        Me.lab_FrPagto_Boleto.Size = New System.Drawing.Size(111, 13)
        Me.lab_FrPagto_Boleto.TabIndex = 207
        Me.lab_FrPagto_Boleto.Text = "Forma Pagamento"
        '
        'txt_Carteira_Boleto
        '
        Me.txt_Carteira_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira_Boleto.Location = New System.Drawing.Point(146, 66)
        Me.txt_Carteira_Boleto.Name = "txt_Carteira_Boleto"
        Me.txt_Carteira_Boleto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira_Boleto.TabIndex = 4
        Me.txt_Carteira_Boleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Carteira_Boleto
        '
        Me.lab_Carteira_Boleto.AutoSize = True
        Me.lab_Carteira_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira_Boleto.Location = New System.Drawing.Point(72, 70)
        Me.lab_Carteira_Boleto.Name = "lab_Carteira_Boleto"
        Me.lab_Carteira_Boleto.Size = New System.Drawing.Size(53, 13)
        Me.lab_Carteira_Boleto.TabIndex = 204
        Me.lab_Carteira_Boleto.Text = "Carteira"
        '
        'btn_Carteira_Boleto
        '
        Me.btn_Carteira_Boleto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira_Boleto.Location = New System.Drawing.Point(206, 65)
        Me.btn_Carteira_Boleto.Name = "btn_Carteira_Boleto"
        Me.btn_Carteira_Boleto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira_Boleto.TabIndex = 5
        Me.btn_Carteira_Boleto.TabStop = False
        Me.btn_Carteira_Boleto.Text = "..."
        Me.btn_Carteira_Boleto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira_Boleto.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto_Boleto
        '
        Me.lbl_FrPagto_Boleto.AutoSize = True
        Me.lbl_FrPagto_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto_Boleto.Location = New System.Drawing.Point(233, 46)
        Me.lbl_FrPagto_Boleto.Name = "lbl_FrPagto_Boleto"
        Me.lbl_FrPagto_Boleto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto_Boleto.TabIndex = 206
        Me.lbl_FrPagto_Boleto.Text = "FORMA DE PAGAMENTO"
        '
        'lbl_Carteira_Boleto
        '
        Me.lbl_Carteira_Boleto.AutoSize = True
        Me.lbl_Carteira_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira_Boleto.Location = New System.Drawing.Point(233, 70)
        Me.lbl_Carteira_Boleto.Name = "lbl_Carteira_Boleto"
        Me.lbl_Carteira_Boleto.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira_Boleto.TabIndex = 205
        Me.lbl_Carteira_Boleto.Text = "CARTEIRA"
        '
        'btn_FrPagto_Boleto
        '
        Me.btn_FrPagto_Boleto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto_Boleto.Location = New System.Drawing.Point(206, 41)
        Me.btn_FrPagto_Boleto.Name = "btn_FrPagto_Boleto"
        Me.btn_FrPagto_Boleto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto_Boleto.TabIndex = 3
        Me.btn_FrPagto_Boleto.TabStop = False
        Me.btn_FrPagto_Boleto.Text = "..."
        Me.btn_FrPagto_Boleto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto_Boleto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto_Boleto
        '
        Me.txt_FrPagto_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto_Boleto.Location = New System.Drawing.Point(146, 42)
        Me.txt_FrPagto_Boleto.Name = "txt_FrPagto_Boleto"
        Me.txt_FrPagto_Boleto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto_Boleto.TabIndex = 2
        Me.txt_FrPagto_Boleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtVencimento
        '
        Me.txt_DtVencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtVencimento.Location = New System.Drawing.Point(146, 114)
        Me.txt_DtVencimento.Name = "txt_DtVencimento"
        Me.txt_DtVencimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtVencimento.TabIndex = 7
        Me.txt_DtVencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtVencimento
        '
        Me.lab_DtVencimento.AutoSize = True
        Me.lab_DtVencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtVencimento.Location = New System.Drawing.Point(37, 118)
        Me.lab_DtVencimento.Name = "lab_DtVencimento"
        Me.lab_DtVencimento.Size = New System.Drawing.Size(88, 13)
        Me.lab_DtVencimento.TabIndex = 199
        Me.lab_DtVencimento.Text = "Data Vencimento"
        '
        'X_ReImpressao
        '
        Me.X_ReImpressao.AutoSize = True
        Me.X_ReImpressao.Location = New System.Drawing.Point(206, 192)
        Me.X_ReImpressao.Name = "X_ReImpressao"
        Me.X_ReImpressao.Size = New System.Drawing.Size(140, 17)
        Me.X_ReImpressao.TabIndex = 11
        Me.X_ReImpressao.Text = "Re-Impressão do Boleto"
        Me.X_ReImpressao.UseVisualStyleBackColor = True
        Me.X_ReImpressao.Visible = False
        '
        'txt_Convenio
        '
        Me.txt_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio.Location = New System.Drawing.Point(146, 18)
        Me.txt_Convenio.Name = "txt_Convenio"
        Me.txt_Convenio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio.TabIndex = 0
        Me.txt_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Convenio
        '
        Me.lab_Convenio.AutoSize = True
        Me.lab_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Convenio.Location = New System.Drawing.Point(66, 22)
        Me.lab_Convenio.Name = "lab_Convenio"
        Me.lab_Convenio.Size = New System.Drawing.Size(59, 13)
        Me.lab_Convenio.TabIndex = 194
        Me.lab_Convenio.Text = "Convênio"
        '
        'X_Novo
        '
        Me.X_Novo.AutoSize = True
        Me.X_Novo.Checked = True
        Me.X_Novo.Location = New System.Drawing.Point(146, 192)
        Me.X_Novo.Name = "X_Novo"
        Me.X_Novo.Size = New System.Drawing.Size(50, 17)
        Me.X_Novo.TabIndex = 10
        Me.X_Novo.TabStop = True
        Me.X_Novo.Text = "Novo"
        Me.X_Novo.UseVisualStyleBackColor = True
        Me.X_Novo.Visible = False
        '
        'btn_Convenio
        '
        Me.btn_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio.Location = New System.Drawing.Point(206, 17)
        Me.btn_Convenio.Name = "btn_Convenio"
        Me.btn_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio.TabIndex = 1
        Me.btn_Convenio.TabStop = False
        Me.btn_Convenio.Text = "..."
        Me.btn_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(17, 166)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 13)
        Me.Label3.TabIndex = 197
        Me.Label3.Text = "Número de Cópias"
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(233, 22)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 195
        Me.lbl_Convenio.Text = "CONVENIO"
        '
        'txt_NrCopias
        '
        Me.txt_NrCopias.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCopias.Location = New System.Drawing.Point(146, 162)
        Me.txt_NrCopias.MaxLength = 2
        Me.txt_NrCopias.Name = "txt_NrCopias"
        Me.txt_NrCopias.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrCopias.TabIndex = 9
        Me.txt_NrCopias.Text = "1"
        Me.txt_NrCopias.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrNosso_Numero
        '
        Me.txt_NrNosso_Numero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrNosso_Numero.Location = New System.Drawing.Point(146, 138)
        Me.txt_NrNosso_Numero.Name = "txt_NrNosso_Numero"
        Me.txt_NrNosso_Numero.Size = New System.Drawing.Size(156, 21)
        Me.txt_NrNosso_Numero.TabIndex = 8
        Me.txt_NrNosso_Numero.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_NrNosso_Numero
        '
        Me.lab_NrNosso_Numero.AutoSize = True
        Me.lab_NrNosso_Numero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrNosso_Numero.Location = New System.Drawing.Point(38, 142)
        Me.lab_NrNosso_Numero.Name = "lab_NrNosso_Numero"
        Me.lab_NrNosso_Numero.Size = New System.Drawing.Size(87, 13)
        Me.lab_NrNosso_Numero.TabIndex = 196
        Me.lab_NrNosso_Numero.Text = "Nosso Número"
        '
        'gb_Pesquisar
        '
        Me.gb_Pesquisar.Controls.Add(Me.lab_Metodo_Agrupamento)
        Me.gb_Pesquisar.Controls.Add(Me.cmb_Metodo_Agrupamento)
        Me.gb_Pesquisar.Controls.Add(Me.Label6)
        Me.gb_Pesquisar.Controls.Add(Me.txt_DtInicial)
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
        Me.gb_Pesquisar.Controls.Add(Me.txt_DtFinal)
        Me.gb_Pesquisar.Controls.Add(Me.lbl_Entidade)
        Me.gb_Pesquisar.Controls.Add(Me.Label15)
        Me.gb_Pesquisar.Controls.Add(Me.txt_Carteira)
        Me.gb_Pesquisar.Controls.Add(Me.Label14)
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
        Me.gb_Pesquisar.Location = New System.Drawing.Point(12, 5)
        Me.gb_Pesquisar.Name = "gb_Pesquisar"
        Me.gb_Pesquisar.Size = New System.Drawing.Size(478, 218)
        Me.gb_Pesquisar.TabIndex = 0
        Me.gb_Pesquisar.TabStop = False
        Me.gb_Pesquisar.Text = " Pesquisar Títulos "
        '
        'lab_Metodo_Agrupamento
        '
        Me.lab_Metodo_Agrupamento.AutoSize = True
        Me.lab_Metodo_Agrupamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Metodo_Agrupamento.Location = New System.Drawing.Point(13, 191)
        Me.lab_Metodo_Agrupamento.Name = "lab_Metodo_Agrupamento"
        Me.lab_Metodo_Agrupamento.Size = New System.Drawing.Size(131, 13)
        Me.lab_Metodo_Agrupamento.TabIndex = 190
        Me.lab_Metodo_Agrupamento.Text = "Método Agrupamento"
        '
        'cmb_Metodo_Agrupamento
        '
        Me.cmb_Metodo_Agrupamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_Agrupamento.FormattingEnabled = True
        Me.cmb_Metodo_Agrupamento.Items.AddRange(New Object() {"CLIENTE", "CLIENTE / DATA EMISSÃO", "CLIENTE / FORMA PAGAMENTO", "CLIENTE / DATA EMISSÃO / FORMA PAGAMENTO", "CLIENTE / DATA VENCIMENTO / FORMA PAGAMENTO"})
        Me.cmb_Metodo_Agrupamento.Location = New System.Drawing.Point(165, 187)
        Me.cmb_Metodo_Agrupamento.Name = "cmb_Metodo_Agrupamento"
        Me.cmb_Metodo_Agrupamento.Size = New System.Drawing.Size(296, 21)
        Me.cmb_Metodo_Agrupamento.TabIndex = 189
        Me.cmb_Metodo_Agrupamento.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(50, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 188
        Me.Label6.Text = "Forma Pagamento"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(165, 18)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(98, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Valor de"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(283, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "à"
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(322, 66)
        Me.txt_VlFinal.Name = "txt_VlFinal"
        Me.txt_VlFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFinal.TabIndex = 5
        Me.txt_VlFinal.Text = "0,00"
        Me.txt_VlFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(165, 66)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlInicial.TabIndex = 4
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(165, 90)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 6
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(117, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Filial"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(225, 89)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 7
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(253, 94)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 87
        Me.lbl_Filial.Text = "FILIAL"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(165, 114)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 8
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(95, 118)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Entidade"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(225, 113)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 9
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(322, 18)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(253, 118)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 89
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(283, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 187
        Me.Label15.Text = "à"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(165, 162)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 12
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(67, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 13)
        Me.Label14.TabIndex = 186
        Me.Label14.Text = "Vencimento de"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(98, 166)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 104
        Me.Label17.Text = "Carteira"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(225, 161)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 13
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(252, 142)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 182
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(252, 166)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 105
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(225, 137)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 11
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(83, 46)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 108
        Me.Label11.Text = "Emitidos de"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(165, 138)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 10
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(283, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 13)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "à"
        '
        'txt_DtInicial_Emissao
        '
        Me.txt_DtInicial_Emissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial_Emissao.Location = New System.Drawing.Point(165, 42)
        Me.txt_DtInicial_Emissao.Name = "txt_DtInicial_Emissao"
        Me.txt_DtInicial_Emissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial_Emissao.TabIndex = 2
        Me.txt_DtInicial_Emissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal_Emissao
        '
        Me.txt_DtFinal_Emissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal_Emissao.Location = New System.Drawing.Point(322, 42)
        Me.txt_DtFinal_Emissao.Name = "txt_DtFinal_Emissao"
        Me.txt_DtFinal_Emissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal_Emissao.TabIndex = 3
        Me.txt_DtFinal_Emissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tab_Titulos
        '
        Me.tab_Titulos.Controls.Add(Me.tab_Pedidos)
        Me.tab_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Titulos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Titulos.Location = New System.Drawing.Point(0, 359)
        Me.tab_Titulos.Name = "tab_Titulos"
        Me.tab_Titulos.SelectedIndex = 0
        Me.tab_Titulos.Size = New System.Drawing.Size(1422, 387)
        Me.tab_Titulos.TabIndex = 2
        '
        'tab_Pedidos
        '
        Me.tab_Pedidos.Controls.Add(Me.dgv_Titulos)
        Me.tab_Pedidos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Pedidos.Name = "tab_Pedidos"
        Me.tab_Pedidos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Pedidos.Size = New System.Drawing.Size(1414, 361)
        Me.tab_Pedidos.TabIndex = 0
        Me.tab_Pedidos.Text = "Relação de Títulos"
        Me.tab_Pedidos.UseVisualStyleBackColor = True
        '
        'dgv_Titulos
        '
        Me.dgv_Titulos.AllowUserToAddRows = False
        Me.dgv_Titulos.AllowUserToDeleteRows = False
        Me.dgv_Titulos.AllowUserToOrderColumns = True
        Me.dgv_Titulos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Titulos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Titulos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_AGRUPAR, Me.CD_ORIGEM_DADOS, Me.CD_LANCAMENTO, Me.CD_CEDENTE, Me.NR_DOCUMENTO, Me.NR_PARCELA, Me.CD_CARTEIRA, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me.NR_ATRASO, Me.CD_SACADO, Me.DS_SACADO, Me.CD_VENDEDOR, Me.DS_VENDEDOR, Me.CD_FORMA_PAGAMENTO, Me.DS_FORMA_PAGAMENTO, Me.CD_CONVENIO, Me.DS_CONVENIO, Me.NR_NOSSO_NUMERO, Me.VL_SALDO_CALCULADO, Me.VL_JUROS, Me.VL_MULTA, Me.VL_SALDO, Me.CD_VENDEDOR_SACADO, Me.NR_MELHOR_DIA, Me.NR_MELHOR_DIA_FORMA_PAGAMENTO, Me.NR_NUMERO_NFSE})
        Me.dgv_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Titulos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Titulos.Name = "dgv_Titulos"
        Me.dgv_Titulos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Titulos.Size = New System.Drawing.Size(1408, 355)
        Me.dgv_Titulos.TabIndex = 0
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.gb_Juros_Multa)
        Me.pnl_Principal.Controls.Add(Me.gb_Pesquisar)
        Me.pnl_Principal.Controls.Add(Me.gb_Geracao_Boleto)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1422, 334)
        Me.pnl_Principal.TabIndex = 1
        '
        'gb_Juros_Multa
        '
        Me.gb_Juros_Multa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Juros_Multa.Controls.Add(Me.txt_PrMulta_Mensal)
        Me.gb_Juros_Multa.Controls.Add(Me.Label26)
        Me.gb_Juros_Multa.Controls.Add(Me.Label21)
        Me.gb_Juros_Multa.Controls.Add(Me.txt_DtBase_Juros)
        Me.gb_Juros_Multa.Controls.Add(Me.Label25)
        Me.gb_Juros_Multa.Controls.Add(Me.lbl_VlTotal_Geral)
        Me.gb_Juros_Multa.Controls.Add(Me.Label5)
        Me.gb_Juros_Multa.Controls.Add(Me.txt_PrJuros_Mensal)
        Me.gb_Juros_Multa.Controls.Add(Me.txt_NrDias_Tolerancia)
        Me.gb_Juros_Multa.Location = New System.Drawing.Point(12, 229)
        Me.gb_Juros_Multa.Name = "gb_Juros_Multa"
        Me.gb_Juros_Multa.Size = New System.Drawing.Size(1398, 96)
        Me.gb_Juros_Multa.TabIndex = 2
        Me.gb_Juros_Multa.TabStop = False
        Me.gb_Juros_Multa.Text = " Opções Juros/Multa"
        '
        'txt_PrMulta_Mensal
        '
        Me.txt_PrMulta_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMulta_Mensal.Location = New System.Drawing.Point(157, 66)
        Me.txt_PrMulta_Mensal.Name = "txt_PrMulta_Mensal"
        Me.txt_PrMulta_Mensal.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMulta_Mensal.TabIndex = 3
        Me.txt_PrMulta_Mensal.Text = "0,00"
        Me.txt_PrMulta_Mensal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(15, 22)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(121, 13)
        Me.Label21.TabIndex = 214
        Me.Label21.Text = "Data Base Juros / Multa"
        '
        'txt_DtBase_Juros
        '
        Me.txt_DtBase_Juros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtBase_Juros.Location = New System.Drawing.Point(157, 18)
        Me.txt_DtBase_Juros.Name = "txt_DtBase_Juros"
        Me.txt_DtBase_Juros.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtBase_Juros.TabIndex = 0
        Me.txt_DtBase_Juros.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(89, 70)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(47, 13)
        Me.Label25.TabIndex = 216
        Me.Label25.Text = "% Multa"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(53, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 215
        Me.Label5.Text = "% Juros Mensal"
        '
        'txt_PrJuros_Mensal
        '
        Me.txt_PrJuros_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrJuros_Mensal.Location = New System.Drawing.Point(157, 42)
        Me.txt_PrJuros_Mensal.Name = "txt_PrJuros_Mensal"
        Me.txt_PrJuros_Mensal.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrJuros_Mensal.TabIndex = 2
        Me.txt_PrJuros_Mensal.Text = "0,00"
        Me.txt_PrJuros_Mensal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrDias_Tolerancia
        '
        Me.txt_NrDias_Tolerancia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDias_Tolerancia.Location = New System.Drawing.Point(247, 18)
        Me.txt_NrDias_Tolerancia.Name = "txt_NrDias_Tolerancia"
        Me.txt_NrDias_Tolerancia.Size = New System.Drawing.Size(36, 21)
        Me.txt_NrDias_Tolerancia.TabIndex = 1
        Me.txt_NrDias_Tolerancia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'X_AGRUPAR
        '
        Me.X_AGRUPAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_AGRUPAR.DataPropertyName = "X_AGRUPAR"
        Me.X_AGRUPAR.HeaderText = "Agrupar"
        Me.X_AGRUPAR.Name = "X_AGRUPAR"
        Me.X_AGRUPAR.Width = 60
        '
        'CD_ORIGEM_DADOS
        '
        Me.CD_ORIGEM_DADOS.DataPropertyName = "CD_ORIGEM_DADOS"
        Me.CD_ORIGEM_DADOS.HeaderText = "CD_ORIGEM_DADOS"
        Me.CD_ORIGEM_DADOS.Name = "CD_ORIGEM_DADOS"
        Me.CD_ORIGEM_DADOS.Visible = False
        Me.CD_ORIGEM_DADOS.Width = 145
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "Cód."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Width = 40
        '
        'CD_CEDENTE
        '
        Me.CD_CEDENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CEDENTE.DataPropertyName = "CD_CEDENTE"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CEDENTE.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_CEDENTE.HeaderText = "Filial"
        Me.CD_CEDENTE.Name = "CD_CEDENTE"
        Me.CD_CEDENTE.ReadOnly = True
        Me.CD_CEDENTE.Width = 50
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.Width = 85
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_PARCELA.HeaderText = "PR"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.ReadOnly = True
        Me.NR_PARCELA.ToolTipText = "Número da Parcela"
        Me.NR_PARCELA.Width = 40
        '
        'CD_CARTEIRA
        '
        Me.CD_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CARTEIRA.DataPropertyName = "CD_CARTEIRA"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CARTEIRA.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_CARTEIRA.HeaderText = "Carteira"
        Me.CD_CARTEIRA.Name = "CD_CARTEIRA"
        Me.CD_CARTEIRA.ReadOnly = True
        Me.CD_CARTEIRA.Visible = False
        Me.CD_CARTEIRA.Width = 70
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle5
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 85
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle6
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.ReadOnly = True
        Me.DT_VENCIMENTO.Width = 85
        '
        'NR_ATRASO
        '
        Me.NR_ATRASO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ATRASO.DataPropertyName = "NR_ATRASO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_ATRASO.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_ATRASO.HeaderText = "AT"
        Me.NR_ATRASO.Name = "NR_ATRASO"
        Me.NR_ATRASO.ReadOnly = True
        Me.NR_ATRASO.ToolTipText = "Dias de Atraso"
        Me.NR_ATRASO.Width = 35
        '
        'CD_SACADO
        '
        Me.CD_SACADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SACADO.DataPropertyName = "CD_SACADO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_SACADO.DefaultCellStyle = DataGridViewCellStyle8
        Me.CD_SACADO.HeaderText = "Cód."
        Me.CD_SACADO.Name = "CD_SACADO"
        Me.CD_SACADO.ReadOnly = True
        Me.CD_SACADO.Width = 40
        '
        'DS_SACADO
        '
        Me.DS_SACADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_SACADO.DataPropertyName = "DS_SACADO"
        Me.DS_SACADO.HeaderText = "Cliente"
        Me.DS_SACADO.Name = "DS_SACADO"
        Me.DS_SACADO.ReadOnly = True
        '
        'CD_VENDEDOR
        '
        Me.CD_VENDEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_VENDEDOR.DataPropertyName = "CD_VENDEDOR"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_VENDEDOR.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_VENDEDOR.HeaderText = "Cód."
        Me.CD_VENDEDOR.Name = "CD_VENDEDOR"
        Me.CD_VENDEDOR.Width = 40
        '
        'DS_VENDEDOR
        '
        Me.DS_VENDEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_VENDEDOR.DataPropertyName = "DS_VENDEDOR"
        Me.DS_VENDEDOR.HeaderText = "Vendedor"
        Me.DS_VENDEDOR.Name = "DS_VENDEDOR"
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FORMA_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle10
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
        Me.DS_FORMA_PAGAMENTO.ReadOnly = True
        Me.DS_FORMA_PAGAMENTO.Width = 150
        '
        'CD_CONVENIO
        '
        Me.CD_CONVENIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONVENIO.DataPropertyName = "CD_CONVENIO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONVENIO.DefaultCellStyle = DataGridViewCellStyle11
        Me.CD_CONVENIO.HeaderText = "Cód."
        Me.CD_CONVENIO.Name = "CD_CONVENIO"
        Me.CD_CONVENIO.ReadOnly = True
        Me.CD_CONVENIO.Width = 40
        '
        'DS_CONVENIO
        '
        Me.DS_CONVENIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONVENIO.DataPropertyName = "DS_CONVENIO"
        Me.DS_CONVENIO.HeaderText = "Convênio"
        Me.DS_CONVENIO.Name = "DS_CONVENIO"
        Me.DS_CONVENIO.ReadOnly = True
        Me.DS_CONVENIO.Width = 125
        '
        'NR_NOSSO_NUMERO
        '
        Me.NR_NOSSO_NUMERO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NOSSO_NUMERO.DataPropertyName = "NR_NOSSO_NUMERO"
        Me.NR_NOSSO_NUMERO.HeaderText = "Nosso Número"
        Me.NR_NOSSO_NUMERO.Name = "NR_NOSSO_NUMERO"
        Me.NR_NOSSO_NUMERO.ReadOnly = True
        '
        'VL_SALDO_CALCULADO
        '
        Me.VL_SALDO_CALCULADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO_CALCULADO.DataPropertyName = "VL_SALDO_CALCULADO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_SALDO_CALCULADO.DefaultCellStyle = DataGridViewCellStyle12
        Me.VL_SALDO_CALCULADO.HeaderText = "Saldo"
        Me.VL_SALDO_CALCULADO.Name = "VL_SALDO_CALCULADO"
        Me.VL_SALDO_CALCULADO.ReadOnly = True
        Me.VL_SALDO_CALCULADO.Visible = False
        Me.VL_SALDO_CALCULADO.Width = 85
        '
        'VL_JUROS
        '
        Me.VL_JUROS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JUROS.DataPropertyName = "VL_JUROS"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.VL_JUROS.DefaultCellStyle = DataGridViewCellStyle13
        Me.VL_JUROS.HeaderText = "Juros"
        Me.VL_JUROS.Name = "VL_JUROS"
        Me.VL_JUROS.Width = 65
        '
        'VL_MULTA
        '
        Me.VL_MULTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA.DataPropertyName = "VL_MULTA"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = "0"
        Me.VL_MULTA.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_MULTA.HeaderText = "Multa"
        Me.VL_MULTA.Name = "VL_MULTA"
        Me.VL_MULTA.Width = 65
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle15
        Me.VL_SALDO.HeaderText = "Vl. Saldo Total"
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.ReadOnly = True
        '
        'CD_VENDEDOR_SACADO
        '
        Me.CD_VENDEDOR_SACADO.DataPropertyName = "CD_VENDEDOR_SACADO"
        Me.CD_VENDEDOR_SACADO.HeaderText = "CD_VENDEDOR_SACADO"
        Me.CD_VENDEDOR_SACADO.Name = "CD_VENDEDOR_SACADO"
        Me.CD_VENDEDOR_SACADO.ReadOnly = True
        Me.CD_VENDEDOR_SACADO.Visible = False
        Me.CD_VENDEDOR_SACADO.Width = 165
        '
        'NR_MELHOR_DIA
        '
        Me.NR_MELHOR_DIA.DataPropertyName = "NR_MELHOR_DIA"
        Me.NR_MELHOR_DIA.HeaderText = "NR_MELHOR_DIA"
        Me.NR_MELHOR_DIA.Name = "NR_MELHOR_DIA"
        Me.NR_MELHOR_DIA.Visible = False
        Me.NR_MELHOR_DIA.Width = 128
        '
        'NR_MELHOR_DIA_FORMA_PAGAMENTO
        '
        Me.NR_MELHOR_DIA_FORMA_PAGAMENTO.DataPropertyName = "NR_MELHOR_DIA_FORMA_PAGAMENTO"
        Me.NR_MELHOR_DIA_FORMA_PAGAMENTO.HeaderText = "NR_MELHOR_DIA_FORMA_PAGAMENTO"
        Me.NR_MELHOR_DIA_FORMA_PAGAMENTO.Name = "NR_MELHOR_DIA_FORMA_PAGAMENTO"
        Me.NR_MELHOR_DIA_FORMA_PAGAMENTO.Visible = False
        Me.NR_MELHOR_DIA_FORMA_PAGAMENTO.Width = 251
        '
        'NR_NUMERO_NFSE
        '
        Me.NR_NUMERO_NFSE.DataPropertyName = "NR_NUMERO_NFSE"
        Me.NR_NUMERO_NFSE.HeaderText = "NR_NUMERO_NFSE"
        Me.NR_NUMERO_NFSE.Name = "NR_NUMERO_NFSE"
        Me.NR_NUMERO_NFSE.ReadOnly = True
        Me.NR_NUMERO_NFSE.Visible = False
        Me.NR_NUMERO_NFSE.Width = 134
        '
        'frm_Financeiro_Agrupamento_Fatura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1422, 746)
        Me.Controls.Add(Me.tab_Titulos)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Agrupamento_Fatura"
        Me.Tag = "2"
        Me.Text = "Impressão de Boletos Agrupados / Agrupamento de Faturas"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.gb_Geracao_Boleto.ResumeLayout(False)
        Me.gb_Geracao_Boleto.PerformLayout()
        Me.gb_Pesquisar.ResumeLayout(False)
        Me.gb_Pesquisar.PerformLayout()
        Me.tab_Titulos.ResumeLayout(False)
        Me.tab_Pedidos.ResumeLayout(False)
        CType(Me.dgv_Titulos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Principal.ResumeLayout(False)
        Me.gb_Juros_Multa.ResumeLayout(False)
        Me.gb_Juros_Multa.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
