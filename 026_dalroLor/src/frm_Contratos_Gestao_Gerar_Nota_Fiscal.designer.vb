Partial Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Contratos_Gestao_Gerar_Nota_Fiscal))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Servico = New System.Windows.Forms.TextBox()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lbl_Servico = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.lab_DtFiltro = New System.Windows.Forms.Label()
        Me.lab_DtSeparador_Data = New System.Windows.Forms.Label()
        Me.txt_DtInicial_Emissao = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal_Emissao = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.tab_Titulos = New System.Windows.Forms.TabControl()
        Me.tab_Pedidos = New System.Windows.Forms.TabPage()
        Me.dgv_Contratos = New System.Windows.Forms.DataGridView()
        Me.X_GERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTRATO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FANTASIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_GRUPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MELHOR_DIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_INICIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_FIM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LISTA_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MATERIAIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CONVERTIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VALOR_VARIAVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VALOR_FIXO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_NF_CONTRATO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ATIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LANCAMENTO_NF_UTILIZADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_EMITIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.clb_Periodo = New System.Windows.Forms.CheckedListBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.gb_Filtros = New System.Windows.Forms.GroupBox()
        Me.txtAnoSemFaturamento = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbOrigemServico = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Mes = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_Filiais = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.cmb_Forma_Faturamento = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_FrPagto_Entidade = New System.Windows.Forms.Label()
        Me.btn_FrPagto_Entidade = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txt_FrPagto_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira_Entidade = New System.Windows.Forms.Label()
        Me.btn_Carteira_Entidade = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txt_Carteira_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Origem = New System.Windows.Forms.Label()
        Me.btn_Origem = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Origem = New System.Windows.Forms.TextBox()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.txt_NrMelhor_Dia = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.lbl_Contrato = New System.Windows.Forms.Label()
        Me.btn_Contrato = New System.Windows.Forms.Button()
        Me.lab_Contrato = New System.Windows.Forms.Label()
        Me.txt_Contrato = New System.Windows.Forms.TextBox()
        Me.cmb_Metodo_Agrupamento = New System.Windows.Forms.ComboBox()
        Me.gb_NF = New System.Windows.Forms.GroupBox()
        Me.labelTMelhorDiaVencimento = New System.Windows.Forms.Label()
        Me.txtMelhorDiaVencimento = New System.Windows.Forms.TextBox()
        Me.cbxVencimentoFixoVariavel = New System.Windows.Forms.ComboBox()
        Me.labelVencimentoFixoVariavel = New System.Windows.Forms.Label()
        Me.chkCarteiraFormaPagamentoEntidade = New System.Windows.Forms.CheckBox()
        Me.txt_DtCompetencia = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.X_Utilizar_Vendedor_Entidade = New System.Windows.Forms.CheckBox()
        Me.X_Natureza_Estoque_Servico = New System.Windows.Forms.CheckBox()
        Me.X_Gravar_Codigo_Contrato_Obs = New System.Windows.Forms.CheckBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.txt_SerieNF = New System.Windows.Forms.TextBox()
        Me.btn_SerieNF = New System.Windows.Forms.Button()
        Me.lbl_SerieNF = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Menu_Contrato = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Visualizar_Contrato_Vinculado = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkVendedorIndicadorCadastroEntidade = New System.Windows.Forms.CheckBox()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.tab_Titulos.SuspendLayout()
        Me.tab_Pedidos.SuspendLayout()
        CType(Me.dgv_Contratos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Principal.SuspendLayout()
        Me.gb_Filtros.SuspendLayout()
        Me.gb_NF.SuspendLayout()
        Me.Menu_Contrato.SuspendLayout()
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
        Me.nav_Bar.Size = New System.Drawing.Size(1588, 25)
        Me.nav_Bar.TabIndex = 0
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel1.Text = "de {0}"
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
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos os Contratos"
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos os Contratos"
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
        Me.Label26.Location = New System.Drawing.Point(-343, 194)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(135, 13)
        Me.Label26.TabIndex = 9
        Me.Label26.Text = "Valor Total Pesquisado"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(140, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 194
        Me.Label2.Text = "Serviço"
        '
        'txt_Servico
        '
        Me.txt_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Servico.Location = New System.Drawing.Point(203, 63)
        Me.txt_Servico.Name = "txt_Servico"
        Me.txt_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Servico.TabIndex = 6
        Me.txt_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(263, 62)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 7
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lbl_Servico
        '
        Me.lbl_Servico.AutoSize = True
        Me.lbl_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Servico.Location = New System.Drawing.Point(291, 67)
        Me.lbl_Servico.Name = "lbl_Servico"
        Me.lbl_Servico.Size = New System.Drawing.Size(55, 13)
        Me.lbl_Servico.TabIndex = 8
        Me.lbl_Servico.Text = "SERVIÇO"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(53, 282)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(131, 13)
        Me.Label24.TabIndex = 190
        Me.Label24.Text = "Método Agrupamento"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(203, 39)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 3
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(133, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Entidade"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(263, 38)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 4
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(291, 43)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 5
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'lab_DtFiltro
        '
        Me.lab_DtFiltro.AutoSize = True
        Me.lab_DtFiltro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFiltro.Location = New System.Drawing.Point(107, 19)
        Me.lab_DtFiltro.Name = "lab_DtFiltro"
        Me.lab_DtFiltro.Size = New System.Drawing.Size(75, 13)
        Me.lab_DtFiltro.TabIndex = 108
        Me.lab_DtFiltro.Text = "Data Inicial de"
        '
        'lab_DtSeparador_Data
        '
        Me.lab_DtSeparador_Data.AutoSize = True
        Me.lab_DtSeparador_Data.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtSeparador_Data.Location = New System.Drawing.Point(295, 17)
        Me.lab_DtSeparador_Data.Name = "lab_DtSeparador_Data"
        Me.lab_DtSeparador_Data.Size = New System.Drawing.Size(13, 13)
        Me.lab_DtSeparador_Data.TabIndex = 1
        Me.lab_DtSeparador_Data.Text = "à"
        '
        'txt_DtInicial_Emissao
        '
        Me.txt_DtInicial_Emissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial_Emissao.Location = New System.Drawing.Point(203, 15)
        Me.txt_DtInicial_Emissao.Name = "txt_DtInicial_Emissao"
        Me.txt_DtInicial_Emissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial_Emissao.TabIndex = 0
        Me.txt_DtInicial_Emissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal_Emissao
        '
        Me.txt_DtFinal_Emissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal_Emissao.Location = New System.Drawing.Point(314, 15)
        Me.txt_DtFinal_Emissao.Name = "txt_DtFinal_Emissao"
        Me.txt_DtFinal_Emissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal_Emissao.TabIndex = 2
        Me.txt_DtFinal_Emissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(52, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(111, 13)
        Me.Label6.TabIndex = 188
        Me.Label6.Text = "Forma Pagamento"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(184, 17)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 0
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(110, 21)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 104
        Me.Label17.Text = "Carteira"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(244, 16)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 1
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(271, 45)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 182
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(271, 21)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 105
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(244, 40)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 3
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(184, 41)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 2
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tab_Titulos
        '
        Me.tab_Titulos.Controls.Add(Me.tab_Pedidos)
        Me.tab_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Titulos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Titulos.Location = New System.Drawing.Point(0, 415)
        Me.tab_Titulos.Name = "tab_Titulos"
        Me.tab_Titulos.SelectedIndex = 0
        Me.tab_Titulos.Size = New System.Drawing.Size(1588, 354)
        Me.tab_Titulos.TabIndex = 2
        '
        'tab_Pedidos
        '
        Me.tab_Pedidos.Controls.Add(Me.dgv_Contratos)
        Me.tab_Pedidos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Pedidos.Name = "tab_Pedidos"
        Me.tab_Pedidos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Pedidos.Size = New System.Drawing.Size(1580, 328)
        Me.tab_Pedidos.TabIndex = 0
        Me.tab_Pedidos.Text = "Relação de Contratos"
        Me.tab_Pedidos.UseVisualStyleBackColor = True
        '
        'dgv_Contratos
        '
        Me.dgv_Contratos.AllowUserToAddRows = False
        Me.dgv_Contratos.AllowUserToDeleteRows = False
        Me.dgv_Contratos.AllowUserToOrderColumns = True
        Me.dgv_Contratos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Contratos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Contratos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_GERAR, Me.CD_ID, Me.CD_CONTRATO, Me.CD_ENTIDADE, Me.DS_ENTIDADE, Me.DS_FANTASIA, Me.DS_GRUPO, Me.NR_MELHOR_DIA, Me.DT_INICIO, Me.DT_FIM, Me.CD_SERVICO, Me.DS_SERVICO, Me.CD_LISTA_SERVICO, Me.DS_OBS, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_MATERIAIS, Me.VL_TOTAL, Me.VL_CONVERTIDO, Me.DS_ORIGEM, Me.CD_VALOR_VARIAVEL, Me.CD_VALOR_FIXO, Me.DS_OBS_NF, Me.DS_OBS_NF_CONTRATO, Me.X_ATIVO, Me.CD_CARTEIRA, Me.CD_FORMA_PAGAMENTO, Me.DS_LANCAMENTO_NF_UTILIZADA, Me.X_EMITIDO})
        Me.dgv_Contratos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Contratos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Contratos.Name = "dgv_Contratos"
        Me.dgv_Contratos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Contratos.Size = New System.Drawing.Size(1574, 322)
        Me.dgv_Contratos.TabIndex = 0
        '
        'X_GERAR
        '
        Me.X_GERAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_GERAR.DataPropertyName = "X_GERAR"
        Me.X_GERAR.HeaderText = "Gerar"
        Me.X_GERAR.Name = "X_GERAR"
        Me.X_GERAR.Width = 50
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 67
        '
        'CD_CONTRATO
        '
        Me.CD_CONTRATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTRATO.DataPropertyName = "CD_CONTRATO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONTRATO.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_CONTRATO.HeaderText = "CT."
        Me.CD_CONTRATO.Name = "CD_CONTRATO"
        Me.CD_CONTRATO.ReadOnly = True
        Me.CD_CONTRATO.ToolTipText = "Código do Contrato"
        Me.CD_CONTRATO.Width = 50
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle8
        Me.CD_ENTIDADE.HeaderText = "Cód."
        Me.CD_ENTIDADE.Name = "CD_ENTIDADE"
        Me.CD_ENTIDADE.ReadOnly = True
        Me.CD_ENTIDADE.ToolTipText = "Código da Entidade"
        Me.CD_ENTIDADE.Width = 40
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.HeaderText = "Entidade"
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.ReadOnly = True
        Me.DS_ENTIDADE.Width = 200
        '
        'DS_FANTASIA
        '
        Me.DS_FANTASIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FANTASIA.DataPropertyName = "DS_FANTASIA"
        Me.DS_FANTASIA.HeaderText = "Nome Fantasia"
        Me.DS_FANTASIA.Name = "DS_FANTASIA"
        Me.DS_FANTASIA.Width = 200
        '
        'DS_GRUPO
        '
        Me.DS_GRUPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_GRUPO.DataPropertyName = "DS_GRUPO"
        Me.DS_GRUPO.HeaderText = "Grupo"
        Me.DS_GRUPO.Name = "DS_GRUPO"
        '
        'NR_MELHOR_DIA
        '
        Me.NR_MELHOR_DIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MELHOR_DIA.DataPropertyName = "NR_MELHOR_DIA"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_MELHOR_DIA.DefaultCellStyle = DataGridViewCellStyle9
        Me.NR_MELHOR_DIA.HeaderText = "Melhor Dia"
        Me.NR_MELHOR_DIA.Name = "NR_MELHOR_DIA"
        Me.NR_MELHOR_DIA.ToolTipText = "Melhor dia de Vencimento"
        Me.NR_MELHOR_DIA.Width = 75
        '
        'DT_INICIO
        '
        Me.DT_INICIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_INICIO.DataPropertyName = "DT_INICIO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_INICIO.DefaultCellStyle = DataGridViewCellStyle2
        Me.DT_INICIO.HeaderText = "Dt. Inicial"
        Me.DT_INICIO.Name = "DT_INICIO"
        Me.DT_INICIO.ReadOnly = True
        Me.DT_INICIO.Width = 85
        '
        'DT_FIM
        '
        Me.DT_FIM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_FIM.DataPropertyName = "DT_FIM"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_FIM.DefaultCellStyle = DataGridViewCellStyle3
        Me.DT_FIM.HeaderText = "Dt. Final"
        Me.DT_FIM.Name = "DT_FIM"
        Me.DT_FIM.ReadOnly = True
        Me.DT_FIM.Width = 85
        '
        'CD_SERVICO
        '
        Me.CD_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO.DataPropertyName = "CD_SERVICO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_SERVICO.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_SERVICO.HeaderText = "Cód."
        Me.CD_SERVICO.Name = "CD_SERVICO"
        Me.CD_SERVICO.ReadOnly = True
        Me.CD_SERVICO.Width = 75
        '
        'DS_SERVICO
        '
        Me.DS_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_SERVICO.DataPropertyName = "DS_SERVICO"
        Me.DS_SERVICO.HeaderText = "Serviço"
        Me.DS_SERVICO.Name = "DS_SERVICO"
        Me.DS_SERVICO.ReadOnly = True
        Me.DS_SERVICO.Width = 150
        '
        'CD_LISTA_SERVICO
        '
        Me.CD_LISTA_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LISTA_SERVICO.DataPropertyName = "CD_LISTA_SERVICO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LISTA_SERVICO.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_LISTA_SERVICO.HeaderText = "Lista"
        Me.CD_LISTA_SERVICO.Name = "CD_LISTA_SERVICO"
        Me.CD_LISTA_SERVICO.Width = 40
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS.DataPropertyName = "DS_OBS_VALOR_FIXO_VARIAVEL"
        Me.DS_OBS.HeaderText = "Observações"
        Me.DS_OBS.MinimumWidth = 100
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.ReadOnly = True
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle10
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 90
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.ReadOnly = True
        Me.VL_UNITARIO.Width = 90
        '
        'VL_MATERIAIS
        '
        Me.VL_MATERIAIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MATERIAIS.DataPropertyName = "VL_MATERIAIS"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.VL_MATERIAIS.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_MATERIAIS.HeaderText = "Vl. Materiais"
        Me.VL_MATERIAIS.Name = "VL_MATERIAIS"
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        '
        'VL_CONVERTIDO
        '
        Me.VL_CONVERTIDO.DataPropertyName = "VL_CONVERTIDO"
        Me.VL_CONVERTIDO.HeaderText = "Vl. Convertido"
        Me.VL_CONVERTIDO.Name = "VL_CONVERTIDO"
        Me.VL_CONVERTIDO.ReadOnly = True
        Me.VL_CONVERTIDO.Width = 110
        '
        'DS_ORIGEM
        '
        Me.DS_ORIGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ORIGEM.DataPropertyName = "DS_ORIGEM"
        Me.DS_ORIGEM.HeaderText = "Origem"
        Me.DS_ORIGEM.Name = "DS_ORIGEM"
        Me.DS_ORIGEM.ReadOnly = True
        Me.DS_ORIGEM.Width = 90
        '
        'CD_VALOR_VARIAVEL
        '
        Me.CD_VALOR_VARIAVEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_VALOR_VARIAVEL.DataPropertyName = "CD_VALOR_VARIAVEL"
        Me.CD_VALOR_VARIAVEL.HeaderText = "CD_VALOR_VARIAVEL"
        Me.CD_VALOR_VARIAVEL.Name = "CD_VALOR_VARIAVEL"
        Me.CD_VALOR_VARIAVEL.Visible = False
        Me.CD_VALOR_VARIAVEL.Width = 153
        '
        'CD_VALOR_FIXO
        '
        Me.CD_VALOR_FIXO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_VALOR_FIXO.DataPropertyName = "CD_VALOR_FIXO"
        Me.CD_VALOR_FIXO.HeaderText = "CD_VALOR_FIXO"
        Me.CD_VALOR_FIXO.Name = "CD_VALOR_FIXO"
        Me.CD_VALOR_FIXO.Visible = False
        Me.CD_VALOR_FIXO.Width = 124
        '
        'DS_OBS_NF
        '
        Me.DS_OBS_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_NF.DataPropertyName = "DS_OBS_NF"
        Me.DS_OBS_NF.HeaderText = "DS_OBS_NF"
        Me.DS_OBS_NF.Name = "DS_OBS_NF"
        Me.DS_OBS_NF.Visible = False
        Me.DS_OBS_NF.Width = 96
        '
        'DS_OBS_NF_CONTRATO
        '
        Me.DS_OBS_NF_CONTRATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_NF_CONTRATO.DataPropertyName = "DS_OBS_NF_CONTRATO"
        Me.DS_OBS_NF_CONTRATO.HeaderText = "DS_OBS_NF_CONTRATO"
        Me.DS_OBS_NF_CONTRATO.Name = "DS_OBS_NF_CONTRATO"
        Me.DS_OBS_NF_CONTRATO.Visible = False
        '
        'X_ATIVO
        '
        Me.X_ATIVO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ATIVO.DataPropertyName = "X_ATIVO"
        Me.X_ATIVO.HeaderText = "X_ATIVO"
        Me.X_ATIVO.Name = "X_ATIVO"
        Me.X_ATIVO.Visible = False
        Me.X_ATIVO.Width = 81
        '
        'CD_CARTEIRA
        '
        Me.CD_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CARTEIRA.DataPropertyName = "CD_CARTEIRA"
        Me.CD_CARTEIRA.HeaderText = "CD_CARTEIRA"
        Me.CD_CARTEIRA.Name = "CD_CARTEIRA"
        Me.CD_CARTEIRA.Visible = False
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.HeaderText = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.Visible = False
        '
        'DS_LANCAMENTO_NF_UTILIZADA
        '
        Me.DS_LANCAMENTO_NF_UTILIZADA.DataPropertyName = "DS_LANCAMENTO_NF_UTILIZADA"
        Me.DS_LANCAMENTO_NF_UTILIZADA.HeaderText = "DS_LANCAMENTO_NF_UTILIZADA"
        Me.DS_LANCAMENTO_NF_UTILIZADA.Name = "DS_LANCAMENTO_NF_UTILIZADA"
        Me.DS_LANCAMENTO_NF_UTILIZADA.Visible = False
        Me.DS_LANCAMENTO_NF_UTILIZADA.Width = 217
        '
        'X_EMITIDO
        '
        Me.X_EMITIDO.DataPropertyName = "X_EMITIDO"
        Me.X_EMITIDO.HeaderText = "Emitido"
        Me.X_EMITIDO.Name = "X_EMITIDO"
        Me.X_EMITIDO.Visible = False
        Me.X_EMITIDO.Width = 74
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.clb_Periodo)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.gb_Filtros)
        Me.pnl_Principal.Controls.Add(Me.gb_NF)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1588, 390)
        Me.pnl_Principal.TabIndex = 1
        '
        'clb_Periodo
        '
        Me.clb_Periodo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.clb_Periodo.ColumnWidth = 70
        Me.clb_Periodo.FormattingEnabled = True
        Me.clb_Periodo.Items.AddRange(New Object() {"Janeiro", "Fevereiro", "Março", "Abril", "Maio", "Junho", "Julho", "Agosto", "Setembro", "Outubro", "Novembro", "Dezembro"})
        Me.clb_Periodo.Location = New System.Drawing.Point(210, 362)
        Me.clb_Periodo.MultiColumn = True
        Me.clb_Periodo.Name = "clb_Periodo"
        Me.clb_Periodo.Size = New System.Drawing.Size(1151, 20)
        Me.clb_Periodo.TabIndex = 200
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(69, 364)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 13)
        Me.Label5.TabIndex = 201
        Me.Label5.Text = "Periodicidade Valor Fixo"
        '
        'gb_Filtros
        '
        Me.gb_Filtros.Controls.Add(Me.txtAnoSemFaturamento)
        Me.gb_Filtros.Controls.Add(Me.Label14)
        Me.gb_Filtros.Controls.Add(Me.cmbOrigemServico)
        Me.gb_Filtros.Controls.Add(Me.Label11)
        Me.gb_Filtros.Controls.Add(Me.txt_Mes)
        Me.gb_Filtros.Controls.Add(Me.Label10)
        Me.gb_Filtros.Controls.Add(Me.Label9)
        Me.gb_Filtros.Controls.Add(Me.lbl_Filiais)
        Me.gb_Filtros.Controls.Add(Me.btn_Filial)
        Me.gb_Filtros.Controls.Add(Me.txt_Filial)
        Me.gb_Filtros.Controls.Add(Me.cmb_Forma_Faturamento)
        Me.gb_Filtros.Controls.Add(Me.Label7)
        Me.gb_Filtros.Controls.Add(Me.lbl_FrPagto_Entidade)
        Me.gb_Filtros.Controls.Add(Me.btn_FrPagto_Entidade)
        Me.gb_Filtros.Controls.Add(Me.Label40)
        Me.gb_Filtros.Controls.Add(Me.txt_FrPagto_Entidade)
        Me.gb_Filtros.Controls.Add(Me.lbl_Carteira_Entidade)
        Me.gb_Filtros.Controls.Add(Me.btn_Carteira_Entidade)
        Me.gb_Filtros.Controls.Add(Me.Label42)
        Me.gb_Filtros.Controls.Add(Me.txt_Carteira_Entidade)
        Me.gb_Filtros.Controls.Add(Me.lbl_Origem)
        Me.gb_Filtros.Controls.Add(Me.btn_Origem)
        Me.gb_Filtros.Controls.Add(Me.Label20)
        Me.gb_Filtros.Controls.Add(Me.txt_Origem)
        Me.gb_Filtros.Controls.Add(Me.lbl_Grupo)
        Me.gb_Filtros.Controls.Add(Me.btn_Grupo)
        Me.gb_Filtros.Controls.Add(Me.Label61)
        Me.gb_Filtros.Controls.Add(Me.txt_Grupo)
        Me.gb_Filtros.Controls.Add(Me.txt_NrMelhor_Dia)
        Me.gb_Filtros.Controls.Add(Me.Label54)
        Me.gb_Filtros.Controls.Add(Me.txt_DtInicial_Emissao)
        Me.gb_Filtros.Controls.Add(Me.lbl_Contrato)
        Me.gb_Filtros.Controls.Add(Me.btn_Entidade)
        Me.gb_Filtros.Controls.Add(Me.btn_Contrato)
        Me.gb_Filtros.Controls.Add(Me.lbl_Entidade)
        Me.gb_Filtros.Controls.Add(Me.lab_Contrato)
        Me.gb_Filtros.Controls.Add(Me.Label8)
        Me.gb_Filtros.Controls.Add(Me.txt_Contrato)
        Me.gb_Filtros.Controls.Add(Me.lab_DtFiltro)
        Me.gb_Filtros.Controls.Add(Me.Label2)
        Me.gb_Filtros.Controls.Add(Me.txt_Entidade)
        Me.gb_Filtros.Controls.Add(Me.lab_DtSeparador_Data)
        Me.gb_Filtros.Controls.Add(Me.txt_Servico)
        Me.gb_Filtros.Controls.Add(Me.cmb_Metodo_Agrupamento)
        Me.gb_Filtros.Controls.Add(Me.btn_Produto)
        Me.gb_Filtros.Controls.Add(Me.txt_DtFinal_Emissao)
        Me.gb_Filtros.Controls.Add(Me.lbl_Servico)
        Me.gb_Filtros.Controls.Add(Me.Label24)
        Me.gb_Filtros.Location = New System.Drawing.Point(7, 4)
        Me.gb_Filtros.Name = "gb_Filtros"
        Me.gb_Filtros.Size = New System.Drawing.Size(451, 352)
        Me.gb_Filtros.TabIndex = 0
        Me.gb_Filtros.TabStop = False
        Me.gb_Filtros.Text = " Filtros "
        '
        'txtAnoSemFaturamento
        '
        Me.txtAnoSemFaturamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnoSemFaturamento.Location = New System.Drawing.Point(301, 326)
        Me.txtAnoSemFaturamento.Name = "txtAnoSemFaturamento"
        Me.txtAnoSemFaturamento.Size = New System.Drawing.Size(60, 21)
        Me.txtAnoSemFaturamento.TabIndex = 287
        Me.txtAnoSemFaturamento.Tag = "tag_Mes"
        Me.txtAnoSemFaturamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(269, 330)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(26, 13)
        Me.Label14.TabIndex = 286
        Me.Label14.Text = "Ano"
        '
        'cmbOrigemServico
        '
        Me.cmbOrigemServico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrigemServico.FormattingEnabled = True
        Me.cmbOrigemServico.Items.AddRange(New Object() {"Todos", "Fixos", "Variáveis"})
        Me.cmbOrigemServico.Location = New System.Drawing.Point(203, 303)
        Me.cmbOrigemServico.Name = "cmbOrigemServico"
        Me.cmbOrigemServico.Size = New System.Drawing.Size(155, 21)
        Me.cmbOrigemServico.TabIndex = 284
        Me.cmbOrigemServico.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(105, 306)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 13)
        Me.Label11.TabIndex = 285
        Me.Label11.Text = "Origem Serviço"
        '
        'txt_Mes
        '
        Me.txt_Mes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Mes.Location = New System.Drawing.Point(203, 326)
        Me.txt_Mes.Name = "txt_Mes"
        Me.txt_Mes.Size = New System.Drawing.Size(60, 21)
        Me.txt_Mes.TabIndex = 283
        Me.txt_Mes.Tag = "tag_Mes"
        Me.txt_Mes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_Mes.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 330)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(179, 13)
        Me.Label10.TabIndex = 282
        Me.Label10.Text = "Contratos sem Faturamento no Mês"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(155, 90)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(27, 13)
        Me.Label9.TabIndex = 280
        Me.Label9.Text = "Filial"
        '
        'lbl_Filiais
        '
        Me.lbl_Filiais.AutoSize = True
        Me.lbl_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filiais.Location = New System.Drawing.Point(291, 92)
        Me.lbl_Filiais.Name = "lbl_Filiais"
        Me.lbl_Filiais.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filiais.TabIndex = 279
        Me.lbl_Filiais.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(263, 86)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 278
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(203, 87)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 7
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Forma_Faturamento
        '
        Me.cmb_Forma_Faturamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Forma_Faturamento.FormattingEnabled = True
        Me.cmb_Forma_Faturamento.Items.AddRange(New Object() {"0 - NÃO INFORMADO", "1 - DIÁRIO", "2 - DEZENA", "3 - QUINZENA", "4 - MENSAL", "5 - ESPECIAL"})
        Me.cmb_Forma_Faturamento.Location = New System.Drawing.Point(203, 255)
        Me.cmb_Forma_Faturamento.Name = "cmb_Forma_Faturamento"
        Me.cmb_Forma_Faturamento.Size = New System.Drawing.Size(155, 21)
        Me.cmb_Forma_Faturamento.TabIndex = 25
        Me.cmb_Forma_Faturamento.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(66, 258)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(117, 13)
        Me.Label7.TabIndex = 275
        Me.Label7.Text = "Forma de Faturamento"
        '
        'lbl_FrPagto_Entidade
        '
        Me.lbl_FrPagto_Entidade.AutoSize = True
        Me.lbl_FrPagto_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto_Entidade.Location = New System.Drawing.Point(291, 210)
        Me.lbl_FrPagto_Entidade.Name = "lbl_FrPagto_Entidade"
        Me.lbl_FrPagto_Entidade.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto_Entidade.TabIndex = 23
        Me.lbl_FrPagto_Entidade.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto_Entidade
        '
        Me.btn_FrPagto_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto_Entidade.Location = New System.Drawing.Point(263, 206)
        Me.btn_FrPagto_Entidade.Name = "btn_FrPagto_Entidade"
        Me.btn_FrPagto_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto_Entidade.TabIndex = 22
        Me.btn_FrPagto_Entidade.TabStop = False
        Me.btn_FrPagto_Entidade.Tag = "tag_Forma_Pagamento_Entidade"
        Me.btn_FrPagto_Entidade.Text = "..."
        Me.btn_FrPagto_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto_Entidade.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(44, 210)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(139, 13)
        Me.Label40.TabIndex = 214
        Me.Label40.Tag = "tag_Forma_Pagamento_Entidade"
        Me.Label40.Text = "Forma Pagamento Entidade"
        '
        'txt_FrPagto_Entidade
        '
        Me.txt_FrPagto_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto_Entidade.Location = New System.Drawing.Point(203, 207)
        Me.txt_FrPagto_Entidade.Name = "txt_FrPagto_Entidade"
        Me.txt_FrPagto_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto_Entidade.TabIndex = 21
        Me.txt_FrPagto_Entidade.Tag = "tag_Forma_Pagamento_Entidade"
        Me.txt_FrPagto_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira_Entidade
        '
        Me.lbl_Carteira_Entidade.AutoSize = True
        Me.lbl_Carteira_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira_Entidade.Location = New System.Drawing.Point(291, 186)
        Me.lbl_Carteira_Entidade.Name = "lbl_Carteira_Entidade"
        Me.lbl_Carteira_Entidade.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira_Entidade.TabIndex = 20
        Me.lbl_Carteira_Entidade.Text = "CARTEIRA"
        '
        'btn_Carteira_Entidade
        '
        Me.btn_Carteira_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira_Entidade.Location = New System.Drawing.Point(263, 182)
        Me.btn_Carteira_Entidade.Name = "btn_Carteira_Entidade"
        Me.btn_Carteira_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira_Entidade.TabIndex = 19
        Me.btn_Carteira_Entidade.TabStop = False
        Me.btn_Carteira_Entidade.Tag = "tag_Carteira_Entidade"
        Me.btn_Carteira_Entidade.Text = "..."
        Me.btn_Carteira_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira_Entidade.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(91, 186)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(91, 13)
        Me.Label42.TabIndex = 212
        Me.Label42.Tag = "tag_Carteira_Entidade"
        Me.Label42.Text = "Carteira Entidade"
        '
        'txt_Carteira_Entidade
        '
        Me.txt_Carteira_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira_Entidade.Location = New System.Drawing.Point(203, 183)
        Me.txt_Carteira_Entidade.Name = "txt_Carteira_Entidade"
        Me.txt_Carteira_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira_Entidade.TabIndex = 18
        Me.txt_Carteira_Entidade.Tag = "tag_Carteira_Entidade"
        Me.txt_Carteira_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Origem
        '
        Me.lbl_Origem.AutoSize = True
        Me.lbl_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Origem.Location = New System.Drawing.Point(291, 163)
        Me.lbl_Origem.Name = "lbl_Origem"
        Me.lbl_Origem.Size = New System.Drawing.Size(52, 13)
        Me.lbl_Origem.TabIndex = 17
        Me.lbl_Origem.Text = "ORIGEM"
        '
        'btn_Origem
        '
        Me.btn_Origem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Origem.Location = New System.Drawing.Point(263, 158)
        Me.btn_Origem.Name = "btn_Origem"
        Me.btn_Origem.Size = New System.Drawing.Size(25, 23)
        Me.btn_Origem.TabIndex = 16
        Me.btn_Origem.TabStop = False
        Me.btn_Origem.Tag = "tag_Origem"
        Me.btn_Origem.Text = "..."
        Me.btn_Origem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Origem.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(97, 163)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(86, 13)
        Me.Label20.TabIndex = 206
        Me.Label20.Tag = "tag_Origem"
        Me.Label20.Text = "Origem Entidade"
        '
        'txt_Origem
        '
        Me.txt_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Origem.Location = New System.Drawing.Point(203, 159)
        Me.txt_Origem.Name = "txt_Origem"
        Me.txt_Origem.Size = New System.Drawing.Size(60, 21)
        Me.txt_Origem.TabIndex = 15
        Me.txt_Origem.Tag = "tag_Origem"
        Me.txt_Origem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(291, 140)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 14
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(263, 134)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 13
        Me.btn_Grupo.TabStop = False
        Me.btn_Grupo.Tag = "tag_Grupo"
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(102, 138)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(81, 13)
        Me.Label61.TabIndex = 203
        Me.Label61.Tag = "tag_Grupo"
        Me.Label61.Text = "Grupo Entidade"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(203, 135)
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 12
        Me.txt_Grupo.Tag = "tag_Grupo"
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrMelhor_Dia
        '
        Me.txt_NrMelhor_Dia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMelhor_Dia.Location = New System.Drawing.Point(203, 231)
        Me.txt_NrMelhor_Dia.Name = "txt_NrMelhor_Dia"
        Me.txt_NrMelhor_Dia.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrMelhor_Dia.TabIndex = 24
        Me.txt_NrMelhor_Dia.Tag = "tag_NrMelhor_Dia"
        Me.txt_NrMelhor_Dia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(54, 234)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(129, 13)
        Me.Label54.TabIndex = 202
        Me.Label54.Tag = "tag_NrMelhor_Dia"
        Me.Label54.Text = "Melhor dia de Vencimento"
        '
        'lbl_Contrato
        '
        Me.lbl_Contrato.AutoSize = True
        Me.lbl_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Contrato.Location = New System.Drawing.Point(291, 116)
        Me.lbl_Contrato.Name = "lbl_Contrato"
        Me.lbl_Contrato.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Contrato.TabIndex = 11
        Me.lbl_Contrato.Text = "CONTRATO"
        '
        'btn_Contrato
        '
        Me.btn_Contrato.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Contrato.Location = New System.Drawing.Point(263, 110)
        Me.btn_Contrato.Name = "btn_Contrato"
        Me.btn_Contrato.Size = New System.Drawing.Size(25, 23)
        Me.btn_Contrato.TabIndex = 10
        Me.btn_Contrato.Text = "..."
        Me.btn_Contrato.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Contrato.UseVisualStyleBackColor = True
        '
        'lab_Contrato
        '
        Me.lab_Contrato.AutoSize = True
        Me.lab_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Contrato.Location = New System.Drawing.Point(133, 114)
        Me.lab_Contrato.Name = "lab_Contrato"
        Me.lab_Contrato.Size = New System.Drawing.Size(50, 13)
        Me.lab_Contrato.TabIndex = 198
        Me.lab_Contrato.Text = "Contrato"
        '
        'txt_Contrato
        '
        Me.txt_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contrato.Location = New System.Drawing.Point(203, 111)
        Me.txt_Contrato.Name = "txt_Contrato"
        Me.txt_Contrato.Size = New System.Drawing.Size(60, 21)
        Me.txt_Contrato.TabIndex = 9
        Me.txt_Contrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Metodo_Agrupamento
        '
        Me.cmb_Metodo_Agrupamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_Agrupamento.FormattingEnabled = True
        Me.cmb_Metodo_Agrupamento.Items.AddRange(New Object() {"CLIENTE / SERVIÇO", "CLIENTE / CONTRATO"})
        Me.cmb_Metodo_Agrupamento.Location = New System.Drawing.Point(203, 279)
        Me.cmb_Metodo_Agrupamento.Name = "cmb_Metodo_Agrupamento"
        Me.cmb_Metodo_Agrupamento.Size = New System.Drawing.Size(155, 21)
        Me.cmb_Metodo_Agrupamento.TabIndex = 26
        Me.cmb_Metodo_Agrupamento.TabStop = False
        '
        'gb_NF
        '
        Me.gb_NF.Controls.Add(Me.chkVendedorIndicadorCadastroEntidade)
        Me.gb_NF.Controls.Add(Me.labelTMelhorDiaVencimento)
        Me.gb_NF.Controls.Add(Me.txtMelhorDiaVencimento)
        Me.gb_NF.Controls.Add(Me.cbxVencimentoFixoVariavel)
        Me.gb_NF.Controls.Add(Me.labelVencimentoFixoVariavel)
        Me.gb_NF.Controls.Add(Me.chkCarteiraFormaPagamentoEntidade)
        Me.gb_NF.Controls.Add(Me.txt_DtCompetencia)
        Me.gb_NF.Controls.Add(Me.Label13)
        Me.gb_NF.Controls.Add(Me.X_Utilizar_Vendedor_Entidade)
        Me.gb_NF.Controls.Add(Me.X_Natureza_Estoque_Servico)
        Me.gb_NF.Controls.Add(Me.X_Gravar_Codigo_Contrato_Obs)
        Me.gb_NF.Controls.Add(Me.Label37)
        Me.gb_NF.Controls.Add(Me.txt_OBS)
        Me.gb_NF.Controls.Add(Me.Label4)
        Me.gb_NF.Controls.Add(Me.Label3)
        Me.gb_NF.Controls.Add(Me.txt_CME)
        Me.gb_NF.Controls.Add(Me.txt_FrPagto)
        Me.gb_NF.Controls.Add(Me.lbl_FrPagto)
        Me.gb_NF.Controls.Add(Me.btn_CME)
        Me.gb_NF.Controls.Add(Me.btn_FrPagto)
        Me.gb_NF.Controls.Add(Me.lbl_CME)
        Me.gb_NF.Controls.Add(Me.Label6)
        Me.gb_NF.Controls.Add(Me.txt_Vendedor)
        Me.gb_NF.Controls.Add(Me.btn_Vendedor)
        Me.gb_NF.Controls.Add(Me.lbl_Vendedor)
        Me.gb_NF.Controls.Add(Me.txt_SerieNF)
        Me.gb_NF.Controls.Add(Me.btn_SerieNF)
        Me.gb_NF.Controls.Add(Me.lbl_SerieNF)
        Me.gb_NF.Controls.Add(Me.Label26)
        Me.gb_NF.Controls.Add(Me.Label1)
        Me.gb_NF.Controls.Add(Me.lbl_Frete)
        Me.gb_NF.Controls.Add(Me.btn_Frete)
        Me.gb_NF.Controls.Add(Me.Label39)
        Me.gb_NF.Controls.Add(Me.txt_Frete)
        Me.gb_NF.Controls.Add(Me.txt_DtEmissao)
        Me.gb_NF.Controls.Add(Me.Label12)
        Me.gb_NF.Controls.Add(Me.txt_Carteira)
        Me.gb_NF.Controls.Add(Me.lbl_Carteira)
        Me.gb_NF.Controls.Add(Me.btn_Carteira)
        Me.gb_NF.Controls.Add(Me.Label17)
        Me.gb_NF.Location = New System.Drawing.Point(465, 3)
        Me.gb_NF.Name = "gb_NF"
        Me.gb_NF.Size = New System.Drawing.Size(935, 353)
        Me.gb_NF.TabIndex = 1
        Me.gb_NF.TabStop = False
        Me.gb_NF.Text = " Dados Gerar Nota Fiscal "
        '
        'labelTMelhorDiaVencimento
        '
        Me.labelTMelhorDiaVencimento.AutoSize = True
        Me.labelTMelhorDiaVencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelTMelhorDiaVencimento.Location = New System.Drawing.Point(378, 141)
        Me.labelTMelhorDiaVencimento.Name = "labelTMelhorDiaVencimento"
        Me.labelTMelhorDiaVencimento.Size = New System.Drawing.Size(112, 13)
        Me.labelTMelhorDiaVencimento.TabIndex = 279
        Me.labelTMelhorDiaVencimento.Text = "Dia de Vencimento"
        Me.labelTMelhorDiaVencimento.Visible = False
        '
        'txtMelhorDiaVencimento
        '
        Me.txtMelhorDiaVencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMelhorDiaVencimento.Location = New System.Drawing.Point(499, 137)
        Me.txtMelhorDiaVencimento.Name = "txtMelhorDiaVencimento"
        Me.txtMelhorDiaVencimento.Size = New System.Drawing.Size(60, 21)
        Me.txtMelhorDiaVencimento.TabIndex = 278
        Me.txtMelhorDiaVencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMelhorDiaVencimento.Visible = False
        '
        'cbxVencimentoFixoVariavel
        '
        Me.cbxVencimentoFixoVariavel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxVencimentoFixoVariavel.FormattingEnabled = True
        Me.cbxVencimentoFixoVariavel.Items.AddRange(New Object() {"Variável", "Dia Fixo - Mesmo mês data base", "Dia Fixo - Mês seguinte data base"})
        Me.cbxVencimentoFixoVariavel.Location = New System.Drawing.Point(184, 137)
        Me.cbxVencimentoFixoVariavel.Name = "cbxVencimentoFixoVariavel"
        Me.cbxVencimentoFixoVariavel.Size = New System.Drawing.Size(181, 21)
        Me.cbxVencimentoFixoVariavel.TabIndex = 277
        '
        'labelVencimentoFixoVariavel
        '
        Me.labelVencimentoFixoVariavel.AutoSize = True
        Me.labelVencimentoFixoVariavel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelVencimentoFixoVariavel.Location = New System.Drawing.Point(12, 141)
        Me.labelVencimentoFixoVariavel.Name = "labelVencimentoFixoVariavel"
        Me.labelVencimentoFixoVariavel.Size = New System.Drawing.Size(152, 13)
        Me.labelVencimentoFixoVariavel.TabIndex = 276
        Me.labelVencimentoFixoVariavel.Text = "Vencimento Fixo/Variável"
        '
        'chkCarteiraFormaPagamentoEntidade
        '
        Me.chkCarteiraFormaPagamentoEntidade.AutoSize = True
        Me.chkCarteiraFormaPagamentoEntidade.Location = New System.Drawing.Point(457, 315)
        Me.chkCarteiraFormaPagamentoEntidade.Name = "chkCarteiraFormaPagamentoEntidade"
        Me.chkCarteiraFormaPagamentoEntidade.Size = New System.Drawing.Size(266, 17)
        Me.chkCarteiraFormaPagamentoEntidade.TabIndex = 275
        Me.chkCarteiraFormaPagamentoEntidade.Text = "Utilizar Carteira/Forma de pagamento da Entidade"
        Me.chkCarteiraFormaPagamentoEntidade.UseVisualStyleBackColor = True
        '
        'txt_DtCompetencia
        '
        Me.txt_DtCompetencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtCompetencia.Location = New System.Drawing.Point(184, 113)
        Me.txt_DtCompetencia.Name = "txt_DtCompetencia"
        Me.txt_DtCompetencia.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtCompetencia.TabIndex = 273
        Me.txt_DtCompetencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(69, 117)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 13)
        Me.Label13.TabIndex = 274
        Me.Label13.Text = "Data Competência"
        '
        'X_Utilizar_Vendedor_Entidade
        '
        Me.X_Utilizar_Vendedor_Entidade.AutoSize = True
        Me.X_Utilizar_Vendedor_Entidade.Location = New System.Drawing.Point(457, 272)
        Me.X_Utilizar_Vendedor_Entidade.Name = "X_Utilizar_Vendedor_Entidade"
        Me.X_Utilizar_Vendedor_Entidade.Size = New System.Drawing.Size(229, 17)
        Me.X_Utilizar_Vendedor_Entidade.TabIndex = 209
        Me.X_Utilizar_Vendedor_Entidade.Text = "Utilizar Vendedor do Cadastro da Entidade"
        Me.X_Utilizar_Vendedor_Entidade.UseVisualStyleBackColor = True
        '
        'X_Natureza_Estoque_Servico
        '
        Me.X_Natureza_Estoque_Servico.AutoSize = True
        Me.X_Natureza_Estoque_Servico.Location = New System.Drawing.Point(184, 293)
        Me.X_Natureza_Estoque_Servico.Name = "X_Natureza_Estoque_Servico"
        Me.X_Natureza_Estoque_Servico.Size = New System.Drawing.Size(262, 17)
        Me.X_Natureza_Estoque_Servico.TabIndex = 15
        Me.X_Natureza_Estoque_Servico.Text = "Utilizar Natureza Estoque do Cadastro do Serviço"
        Me.X_Natureza_Estoque_Servico.UseVisualStyleBackColor = True
        '
        'X_Gravar_Codigo_Contrato_Obs
        '
        Me.X_Gravar_Codigo_Contrato_Obs.AutoSize = True
        Me.X_Gravar_Codigo_Contrato_Obs.Location = New System.Drawing.Point(184, 272)
        Me.X_Gravar_Codigo_Contrato_Obs.Name = "X_Gravar_Codigo_Contrato_Obs"
        Me.X_Gravar_Codigo_Contrato_Obs.Size = New System.Drawing.Size(242, 17)
        Me.X_Gravar_Codigo_Contrato_Obs.TabIndex = 14
        Me.X_Gravar_Codigo_Contrato_Obs.Text = "Gravar Código do Contrato nas Observações"
        Me.X_Gravar_Codigo_Contrato_Obs.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(38, 233)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(125, 13)
        Me.Label37.TabIndex = 208
        Me.Label37.Text = "Observações Nota Fiscal"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(184, 233)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(692, 35)
        Me.txt_OBS.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(102, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 206
        Me.Label4.Text = "Vendedor"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(105, 189)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 205
        Me.Label3.Text = "Natureza"
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(184, 185)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 9
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(244, 184)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 10
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(271, 189)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME.TabIndex = 203
        Me.lbl_CME.Text = "CME"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(184, 65)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 4
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(244, 64)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 5
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(271, 69)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 204
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'txt_SerieNF
        '
        Me.txt_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SerieNF.Location = New System.Drawing.Point(184, 209)
        Me.txt_SerieNF.Name = "txt_SerieNF"
        Me.txt_SerieNF.Size = New System.Drawing.Size(60, 21)
        Me.txt_SerieNF.TabIndex = 11
        Me.txt_SerieNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_SerieNF
        '
        Me.btn_SerieNF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SerieNF.Location = New System.Drawing.Point(244, 208)
        Me.btn_SerieNF.Name = "btn_SerieNF"
        Me.btn_SerieNF.Size = New System.Drawing.Size(25, 23)
        Me.btn_SerieNF.TabIndex = 12
        Me.btn_SerieNF.TabStop = False
        Me.btn_SerieNF.Text = "..."
        Me.btn_SerieNF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SerieNF.UseVisualStyleBackColor = True
        '
        'lbl_SerieNF
        '
        Me.lbl_SerieNF.AutoSize = True
        Me.lbl_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SerieNF.Location = New System.Drawing.Point(271, 213)
        Me.lbl_SerieNF.Name = "lbl_SerieNF"
        Me.lbl_SerieNF.Size = New System.Drawing.Size(114, 13)
        Me.lbl_SerieNF.TabIndex = 191
        Me.lbl_SerieNF.Text = "SERIE NOTA FISCAL"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(64, 213)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 198
        Me.Label1.Text = "Série Nota Fiscal"
        '
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(271, 165)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 197
        Me.lbl_Frete.Text = "FRETE"
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(244, 160)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 8
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(126, 165)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(37, 13)
        Me.Label39.TabIndex = 196
        Me.Label39.Text = "Frete"
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(184, 161)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 7
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao
        '
        Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao.Location = New System.Drawing.Point(184, 89)
        Me.txt_DtEmissao.Name = "txt_DtEmissao"
        Me.txt_DtEmissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao.TabIndex = 6
        Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(80, 94)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 195
        Me.Label12.Text = "Data Emissão"
        '
        'Menu_Contrato
        '
        Me.Menu_Contrato.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Visualizar_Contrato_Vinculado})
        Me.Menu_Contrato.Name = "Menu_Contrato"
        Me.Menu_Contrato.Size = New System.Drawing.Size(230, 26)
        '
        'mnu_Visualizar_Contrato_Vinculado
        '
        Me.mnu_Visualizar_Contrato_Vinculado.Name = "mnu_Visualizar_Contrato_Vinculado"
        Me.mnu_Visualizar_Contrato_Vinculado.Size = New System.Drawing.Size(229, 22)
        Me.mnu_Visualizar_Contrato_Vinculado.Text = "Visualizar Contrato Vinculado"
        '
        'chkVendedorIndicadorCadastroEntidade
        '
        Me.chkVendedorIndicadorCadastroEntidade.AutoSize = True
        Me.chkVendedorIndicadorCadastroEntidade.Location = New System.Drawing.Point(457, 293)
        Me.chkVendedorIndicadorCadastroEntidade.Name = "chkVendedorIndicadorCadastroEntidade"
        Me.chkVendedorIndicadorCadastroEntidade.Size = New System.Drawing.Size(277, 17)
        Me.chkVendedorIndicadorCadastroEntidade.TabIndex = 280
        Me.chkVendedorIndicadorCadastroEntidade.Text = "Utilizar Vendedor Indicador do Cadastro da Entidade"
        Me.chkVendedorIndicadorCadastroEntidade.UseVisualStyleBackColor = True
        '
        'frm_Contratos_Gestao_Gerar_Nota_Fiscal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1588, 769)
        Me.Controls.Add(Me.tab_Titulos)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Contratos_Gestao_Gerar_Nota_Fiscal"
        Me.Tag = "2"
        Me.Text = "Gerar Nota Fiscal de Serviços - Contratos Emitidos Valores Fixos e Valores V" &
    "ariáveis"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.tab_Titulos.ResumeLayout(False)
        Me.tab_Pedidos.ResumeLayout(False)
        CType(Me.dgv_Contratos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.gb_Filtros.ResumeLayout(False)
        Me.gb_Filtros.PerformLayout()
        Me.gb_NF.ResumeLayout(False)
        Me.gb_NF.PerformLayout()
        Me.Menu_Contrato.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
