Partial Class frm_Importacao_Financeira
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Importacao_Financeira))
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Importar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar_Importacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Baixar_Titulos_Selecionados = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tscb_Manual = New System.Windows.Forms.ToolStripComboBox()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnl_BaixarAdiantamentoEntidade = New System.Windows.Forms.Panel()
        Me.cmb_Baixar_Adiantamento_Entidade = New System.Windows.Forms.ComboBox()
        Me.lab_Baixar_Adiantamento_Entidade = New System.Windows.Forms.Label()
        Me.pnl_TblContabil = New System.Windows.Forms.Panel()
        Me.txtTabelaContabil = New System.Windows.Forms.TextBox()
        Me.lblTabelaContabil = New System.Windows.Forms.Label()
        Me.btnTabelaContabil = New System.Windows.Forms.Button()
        Me.LabelTblContabil = New System.Windows.Forms.Label()
        Me.pnl_Conta_Gerencial = New System.Windows.Forms.Panel()
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button()
        Me.lab_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.pnl_Centro_Custo = New System.Windows.Forms.Panel()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.lab_Centro_Custo = New System.Windows.Forms.Label()
        Me.pnl_Arquivo = New System.Windows.Forms.Panel()
        Me.txt_Caminho_Arquivo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_Arquivo = New System.Windows.Forms.Button()
        Me.btn_Diretorio = New System.Windows.Forms.Button()
        Me.pnl_Historico_Contabil = New System.Windows.Forms.Panel()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lab_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.pnl_Conta_Contabil = New System.Windows.Forms.Panel()
        Me.txt_Conta_Contabil = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Contabil = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil = New System.Windows.Forms.Button()
        Me.lab_Conta_Contabil = New System.Windows.Forms.Label()
        Me.pnl_Conta_Corrente = New System.Windows.Forms.Panel()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnl_Moeda = New System.Windows.Forms.Panel()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.pnl_Empresa = New System.Windows.Forms.Panel()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.lab_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.pnl_Tipo_Arquivo_Importacao = New System.Windows.Forms.Panel()
        Me.cmb_Tipo_Arquivo_Importacao = New System.Windows.Forms.ComboBox()
        Me.label_Tipo_Arquivo = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.X_IMPORTAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Cd_Importacao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cd_Empresa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cd_Filial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cd_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cd_Moeda = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cd_Conta_Corrente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cd_Historico_Lancamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cd_Conta_Contabil = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_PAGO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_X_Localizado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_LOCALIZADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ds_Obs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CENTRO_CUSTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_GERENCIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Grid = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnl_Valores = New System.Windows.Forms.Panel()
        Me.lbl_Vl_Pagamento_Recebimento_Selecionado = New System.Windows.Forms.Label()
        Me.lbl_Vl_Saldo_Selecionado = New System.Windows.Forms.Label()
        Me.lbl_Qtd_TitulosSelecionados = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_BaixarAdiantamentoEntidade.SuspendLayout()
        Me.pnl_TblContabil.SuspendLayout()
        Me.pnl_Conta_Gerencial.SuspendLayout()
        Me.pnl_Centro_Custo.SuspendLayout()
        Me.pnl_Arquivo.SuspendLayout()
        Me.pnl_Historico_Contabil.SuspendLayout()
        Me.pnl_Conta_Contabil.SuspendLayout()
        Me.pnl_Conta_Corrente.SuspendLayout()
        Me.pnl_Moeda.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.pnl_Tipo_Arquivo_Importacao.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Grid.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnl_Valores.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Importar, Me.btn_Pesquisar_Importacao, Me.btn_Baixar_Titulos_Selecionados, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.ToolStripSeparator2, Me.ToolStripLabel1, Me.tscb_Manual, Me.separador4, Me.btn_Todos, Me.btn_Nenhum, Me.btn_Sair, Me.ToolStripSeparator3})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1013, 25)
        Me.bar_Menu.TabIndex = 0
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
        'btn_Pesquisar_Importacao
        '
        Me.btn_Pesquisar_Importacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar_Importacao.Image = CType(resources.GetObject("btn_Pesquisar_Importacao.Image"), System.Drawing.Image)
        Me.btn_Pesquisar_Importacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar_Importacao.Name = "btn_Pesquisar_Importacao"
        Me.btn_Pesquisar_Importacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar_Importacao.ToolTipText = "Pesquisar Dados Arquivo Importado"
        '
        'btn_Baixar_Titulos_Selecionados
        '
        Me.btn_Baixar_Titulos_Selecionados.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Baixar_Titulos_Selecionados.Image = CType(resources.GetObject("btn_Baixar_Titulos_Selecionados.Image"), System.Drawing.Image)
        Me.btn_Baixar_Titulos_Selecionados.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Baixar_Titulos_Selecionados.Name = "btn_Baixar_Titulos_Selecionados"
        Me.btn_Baixar_Titulos_Selecionados.Size = New System.Drawing.Size(23, 22)
        Me.btn_Baixar_Titulos_Selecionados.ToolTipText = "Baixar Títulos Selecionados "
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        Me.BindingNavigatorMoveFirstItem.Visible = False
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        Me.BindingNavigatorMovePreviousItem.Visible = False
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.BindingNavigatorSeparator1.Visible = False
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
        Me.BindingNavigatorPositionItem.Visible = False
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
        Me.BindingNavigatorCountItem.Visible = False
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        Me.BindingNavigatorSeparator.Visible = False
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        Me.BindingNavigatorMoveNextItem.Visible = False
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        Me.BindingNavigatorMoveLastItem.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(155, 22)
        Me.ToolStripLabel1.Text = "Abrir Leiaute de Integração  "
        '
        'tscb_Manual
        '
        Me.tscb_Manual.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_Manual.Items.AddRange(New Object() {"CONTAS A PAGAR", "CONTAS A RECEBER"})
        Me.tscb_Manual.Name = "tscb_Manual"
        Me.tscb_Manual.Size = New System.Drawing.Size(155, 25)
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.Text = "Marcar Todos os Titulos Localizados"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.Text = "Desmarcar Todos os Títulos"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.GroupBox1)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1013, 309)
        Me.pnl_Principal.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pnl_BaixarAdiantamentoEntidade)
        Me.GroupBox1.Controls.Add(Me.pnl_TblContabil)
        Me.GroupBox1.Controls.Add(Me.pnl_Conta_Gerencial)
        Me.GroupBox1.Controls.Add(Me.pnl_Centro_Custo)
        Me.GroupBox1.Controls.Add(Me.pnl_Arquivo)
        Me.GroupBox1.Controls.Add(Me.pnl_Historico_Contabil)
        Me.GroupBox1.Controls.Add(Me.pnl_Conta_Contabil)
        Me.GroupBox1.Controls.Add(Me.pnl_Conta_Corrente)
        Me.GroupBox1.Controls.Add(Me.pnl_Moeda)
        Me.GroupBox1.Controls.Add(Me.pnl_Filial)
        Me.GroupBox1.Controls.Add(Me.pnl_Empresa)
        Me.GroupBox1.Controls.Add(Me.pnl_Tipo_Arquivo_Importacao)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1013, 309)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Importação Dados Financeiros"
        '
        'pnl_BaixarAdiantamentoEntidade
        '
        Me.pnl_BaixarAdiantamentoEntidade.Controls.Add(Me.cmb_Baixar_Adiantamento_Entidade)
        Me.pnl_BaixarAdiantamentoEntidade.Controls.Add(Me.lab_Baixar_Adiantamento_Entidade)
        Me.pnl_BaixarAdiantamentoEntidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_BaixarAdiantamentoEntidade.Location = New System.Drawing.Point(3, 281)
        Me.pnl_BaixarAdiantamentoEntidade.Name = "pnl_BaixarAdiantamentoEntidade"
        Me.pnl_BaixarAdiantamentoEntidade.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_BaixarAdiantamentoEntidade.TabIndex = 306
        '
        'cmb_Baixar_Adiantamento_Entidade
        '
        Me.cmb_Baixar_Adiantamento_Entidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Baixar_Adiantamento_Entidade.FormattingEnabled = True
        Me.cmb_Baixar_Adiantamento_Entidade.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Baixar_Adiantamento_Entidade.Location = New System.Drawing.Point(167, 3)
        Me.cmb_Baixar_Adiantamento_Entidade.Name = "cmb_Baixar_Adiantamento_Entidade"
        Me.cmb_Baixar_Adiantamento_Entidade.Size = New System.Drawing.Size(85, 21)
        Me.cmb_Baixar_Adiantamento_Entidade.TabIndex = 262
        Me.cmb_Baixar_Adiantamento_Entidade.Tag = ""
        '
        'lab_Baixar_Adiantamento_Entidade
        '
        Me.lab_Baixar_Adiantamento_Entidade.AutoSize = True
        Me.lab_Baixar_Adiantamento_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Baixar_Adiantamento_Entidade.Location = New System.Drawing.Point(2, 6)
        Me.lab_Baixar_Adiantamento_Entidade.Name = "lab_Baixar_Adiantamento_Entidade"
        Me.lab_Baixar_Adiantamento_Entidade.Size = New System.Drawing.Size(152, 13)
        Me.lab_Baixar_Adiantamento_Entidade.TabIndex = 131
        Me.lab_Baixar_Adiantamento_Entidade.Text = "Baixar Adiantamento Entidade"
        '
        'pnl_TblContabil
        '
        Me.pnl_TblContabil.Controls.Add(Me.txtTabelaContabil)
        Me.pnl_TblContabil.Controls.Add(Me.lblTabelaContabil)
        Me.pnl_TblContabil.Controls.Add(Me.btnTabelaContabil)
        Me.pnl_TblContabil.Controls.Add(Me.LabelTblContabil)
        Me.pnl_TblContabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_TblContabil.Location = New System.Drawing.Point(3, 257)
        Me.pnl_TblContabil.Name = "pnl_TblContabil"
        Me.pnl_TblContabil.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_TblContabil.TabIndex = 305
        Me.pnl_TblContabil.Tag = "tag_TabelaContabil"
        '
        'txtTabelaContabil
        '
        Me.txtTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaContabil.Location = New System.Drawing.Point(167, 3)
        Me.txtTabelaContabil.Name = "txtTabelaContabil"
        Me.txtTabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaContabil.TabIndex = 0
        Me.txtTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTabelaContabil
        '
        Me.lblTabelaContabil.AutoSize = True
        Me.lblTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaContabil.Location = New System.Drawing.Point(257, 7)
        Me.lblTabelaContabil.Name = "lblTabelaContabil"
        Me.lblTabelaContabil.Size = New System.Drawing.Size(107, 13)
        Me.lblTabelaContabil.TabIndex = 132
        Me.lblTabelaContabil.Text = "TABELA CONTABIL"
        Me.lblTabelaContabil.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnTabelaContabil
        '
        Me.btnTabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabil.Location = New System.Drawing.Point(227, 2)
        Me.btnTabelaContabil.Name = "btnTabelaContabil"
        Me.btnTabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabil.TabIndex = 1
        Me.btnTabelaContabil.TabStop = False
        Me.btnTabelaContabil.Text = "..."
        Me.btnTabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabil.UseVisualStyleBackColor = True
        '
        'LabelTblContabil
        '
        Me.LabelTblContabil.AutoSize = True
        Me.LabelTblContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTblContabil.Location = New System.Drawing.Point(73, 7)
        Me.LabelTblContabil.Name = "LabelTblContabil"
        Me.LabelTblContabil.Size = New System.Drawing.Size(81, 13)
        Me.LabelTblContabil.TabIndex = 131
        Me.LabelTblContabil.Text = "Tabela Contabil"
        '
        'pnl_Conta_Gerencial
        '
        Me.pnl_Conta_Gerencial.Controls.Add(Me.txt_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.btn_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.lab_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Gerencial.Location = New System.Drawing.Point(3, 233)
        Me.pnl_Conta_Gerencial.Name = "pnl_Conta_Gerencial"
        Me.pnl_Conta_Gerencial.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_Conta_Gerencial.TabIndex = 304
        '
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(167, 3)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 0
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(257, 7)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 132
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(227, 2)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 1
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
        '
        'lab_Conta_Gerencial
        '
        Me.lab_Conta_Gerencial.AutoSize = True
        Me.lab_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Gerencial.Location = New System.Drawing.Point(73, 7)
        Me.lab_Conta_Gerencial.Name = "lab_Conta_Gerencial"
        Me.lab_Conta_Gerencial.Size = New System.Drawing.Size(83, 13)
        Me.lab_Conta_Gerencial.TabIndex = 131
        Me.lab_Conta_Gerencial.Text = "Conta Gerencial"
        '
        'pnl_Centro_Custo
        '
        Me.pnl_Centro_Custo.Controls.Add(Me.txt_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.lbl_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.btn_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.lab_Centro_Custo)
        Me.pnl_Centro_Custo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Centro_Custo.Location = New System.Drawing.Point(3, 209)
        Me.pnl_Centro_Custo.Name = "pnl_Centro_Custo"
        Me.pnl_Centro_Custo.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_Centro_Custo.TabIndex = 303
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(167, 3)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 0
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(257, 7)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 106
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(227, 2)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 1
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'lab_Centro_Custo
        '
        Me.lab_Centro_Custo.AutoSize = True
        Me.lab_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Centro_Custo.Location = New System.Drawing.Point(70, 7)
        Me.lab_Centro_Custo.Name = "lab_Centro_Custo"
        Me.lab_Centro_Custo.Size = New System.Drawing.Size(86, 13)
        Me.lab_Centro_Custo.TabIndex = 105
        Me.lab_Centro_Custo.Text = "Centro de Custo"
        '
        'pnl_Arquivo
        '
        Me.pnl_Arquivo.Controls.Add(Me.txt_Caminho_Arquivo)
        Me.pnl_Arquivo.Controls.Add(Me.Label1)
        Me.pnl_Arquivo.Controls.Add(Me.btn_Arquivo)
        Me.pnl_Arquivo.Controls.Add(Me.btn_Diretorio)
        Me.pnl_Arquivo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Arquivo.Location = New System.Drawing.Point(3, 185)
        Me.pnl_Arquivo.Name = "pnl_Arquivo"
        Me.pnl_Arquivo.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_Arquivo.TabIndex = 302
        '
        'txt_Caminho_Arquivo
        '
        Me.txt_Caminho_Arquivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Caminho_Arquivo.Location = New System.Drawing.Point(167, 2)
        Me.txt_Caminho_Arquivo.Name = "txt_Caminho_Arquivo"
        Me.txt_Caminho_Arquivo.Size = New System.Drawing.Size(610, 21)
        Me.txt_Caminho_Arquivo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(105, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 106
        Me.Label1.Text = "Arquivo"
        '
        'btn_Arquivo
        '
        Me.btn_Arquivo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Arquivo.Location = New System.Drawing.Point(779, 1)
        Me.btn_Arquivo.Name = "btn_Arquivo"
        Me.btn_Arquivo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Arquivo.TabIndex = 2
        Me.btn_Arquivo.Text = "..."
        Me.btn_Arquivo.UseVisualStyleBackColor = True
        '
        'btn_Diretorio
        '
        Me.btn_Diretorio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Diretorio.Location = New System.Drawing.Point(805, 1)
        Me.btn_Diretorio.Name = "btn_Diretorio"
        Me.btn_Diretorio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Diretorio.TabIndex = 3
        Me.btn_Diretorio.Text = "..."
        Me.btn_Diretorio.UseVisualStyleBackColor = True
        Me.btn_Diretorio.Visible = False
        '
        'pnl_Historico_Contabil
        '
        Me.pnl_Historico_Contabil.Controls.Add(Me.txt_Historico)
        Me.pnl_Historico_Contabil.Controls.Add(Me.lab_Historico)
        Me.pnl_Historico_Contabil.Controls.Add(Me.btn_Historico)
        Me.pnl_Historico_Contabil.Controls.Add(Me.lbl_Historico)
        Me.pnl_Historico_Contabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Historico_Contabil.Location = New System.Drawing.Point(3, 161)
        Me.pnl_Historico_Contabil.Name = "pnl_Historico_Contabil"
        Me.pnl_Historico_Contabil.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_Historico_Contabil.TabIndex = 301
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(167, 2)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 16
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Historico
        '
        Me.lab_Historico.AutoSize = True
        Me.lab_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Historico.Location = New System.Drawing.Point(64, 7)
        Me.lab_Historico.Name = "lab_Historico"
        Me.lab_Historico.Size = New System.Drawing.Size(90, 13)
        Me.lab_Historico.TabIndex = 289
        Me.lab_Historico.Text = "Histórico Contábil"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(227, 1)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 17
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'lbl_Historico
        '
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(255, 7)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Historico.TabIndex = 290
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'pnl_Conta_Contabil
        '
        Me.pnl_Conta_Contabil.Controls.Add(Me.txt_Conta_Contabil)
        Me.pnl_Conta_Contabil.Controls.Add(Me.lbl_Conta_Contabil)
        Me.pnl_Conta_Contabil.Controls.Add(Me.btn_Conta_Contabil)
        Me.pnl_Conta_Contabil.Controls.Add(Me.lab_Conta_Contabil)
        Me.pnl_Conta_Contabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Contabil.Location = New System.Drawing.Point(3, 137)
        Me.pnl_Conta_Contabil.Name = "pnl_Conta_Contabil"
        Me.pnl_Conta_Contabil.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_Conta_Contabil.TabIndex = 300
        '
        'txt_Conta_Contabil
        '
        Me.txt_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil.Location = New System.Drawing.Point(167, 2)
        Me.txt_Conta_Contabil.Name = "txt_Conta_Contabil"
        Me.txt_Conta_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil.TabIndex = 14
        Me.txt_Conta_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Contabil
        '
        Me.lbl_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil.Location = New System.Drawing.Point(255, 8)
        Me.lbl_Conta_Contabil.Name = "lbl_Conta_Contabil"
        Me.lbl_Conta_Contabil.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Conta_Contabil.TabIndex = 288
        Me.lbl_Conta_Contabil.Text = "CONTA CONTABIL "
        '
        'btn_Conta_Contabil
        '
        Me.btn_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil.Location = New System.Drawing.Point(227, 1)
        Me.btn_Conta_Contabil.Name = "btn_Conta_Contabil"
        Me.btn_Conta_Contabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil.TabIndex = 15
        Me.btn_Conta_Contabil.TabStop = False
        Me.btn_Conta_Contabil.Text = "..."
        Me.btn_Conta_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil.UseVisualStyleBackColor = True
        '
        'lab_Conta_Contabil
        '
        Me.lab_Conta_Contabil.AutoSize = True
        Me.lab_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Contabil.Location = New System.Drawing.Point(76, 7)
        Me.lab_Conta_Contabil.Name = "lab_Conta_Contabil"
        Me.lab_Conta_Contabil.Size = New System.Drawing.Size(78, 13)
        Me.lab_Conta_Contabil.TabIndex = 287
        Me.lab_Conta_Contabil.Text = "Conta Contábil"
        '
        'pnl_Conta_Corrente
        '
        Me.pnl_Conta_Corrente.Controls.Add(Me.txt_Conta_Corrente)
        Me.pnl_Conta_Corrente.Controls.Add(Me.lbl_Conta_Corrente)
        Me.pnl_Conta_Corrente.Controls.Add(Me.btn_Conta_Corrente)
        Me.pnl_Conta_Corrente.Controls.Add(Me.Label14)
        Me.pnl_Conta_Corrente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Corrente.Location = New System.Drawing.Point(3, 113)
        Me.pnl_Conta_Corrente.Name = "pnl_Conta_Corrente"
        Me.pnl_Conta_Corrente.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_Conta_Corrente.TabIndex = 299
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(167, 3)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 6
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(255, 7)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 153
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(227, 2)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 7
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(63, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(93, 13)
        Me.Label14.TabIndex = 152
        Me.Label14.Text = "Conta Corrente"
        '
        'pnl_Moeda
        '
        Me.pnl_Moeda.Controls.Add(Me.lbl_Moeda)
        Me.pnl_Moeda.Controls.Add(Me.btn_Moeda)
        Me.pnl_Moeda.Controls.Add(Me.Label60)
        Me.pnl_Moeda.Controls.Add(Me.txt_Moeda)
        Me.pnl_Moeda.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Moeda.Location = New System.Drawing.Point(3, 89)
        Me.pnl_Moeda.Name = "pnl_Moeda"
        Me.pnl_Moeda.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_Moeda.TabIndex = 297
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(255, 6)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 186
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(227, 1)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 184
        Me.btn_Moeda.TabStop = False
        Me.btn_Moeda.Tag = "tag_Moeda"
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(111, 6)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(45, 13)
        Me.Label60.TabIndex = 185
        Me.Label60.Tag = "tag_Moeda"
        Me.Label60.Text = "Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(167, 2)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 183
        Me.txt_Moeda.Tag = "tag_Moeda"
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.txt_Filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filial.Controls.Add(Me.btn_Filial)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(3, 65)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_Filial.TabIndex = 296
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(167, 3)
        Me.txt_Filial.MaxLength = 6
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 2
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(255, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 100
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(227, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(124, 7)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lab_Filial.TabIndex = 99
        Me.lab_Filial.Text = "Filial"
        '
        'pnl_Empresa
        '
        Me.pnl_Empresa.Controls.Add(Me.txt_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lab_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.btn_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Empresa.Location = New System.Drawing.Point(3, 41)
        Me.pnl_Empresa.Name = "pnl_Empresa"
        Me.pnl_Empresa.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_Empresa.TabIndex = 295
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(167, 3)
        Me.txt_Empresa.MaxLength = 6
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 0
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Empresa
        '
        Me.lab_Empresa.AutoSize = True
        Me.lab_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(100, 7)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(56, 13)
        Me.lab_Empresa.TabIndex = 97
        Me.lab_Empresa.Text = "Empresa"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(227, 2)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 1
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(255, 7)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 98
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'pnl_Tipo_Arquivo_Importacao
        '
        Me.pnl_Tipo_Arquivo_Importacao.Controls.Add(Me.cmb_Tipo_Arquivo_Importacao)
        Me.pnl_Tipo_Arquivo_Importacao.Controls.Add(Me.label_Tipo_Arquivo)
        Me.pnl_Tipo_Arquivo_Importacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Arquivo_Importacao.Location = New System.Drawing.Point(3, 17)
        Me.pnl_Tipo_Arquivo_Importacao.Name = "pnl_Tipo_Arquivo_Importacao"
        Me.pnl_Tipo_Arquivo_Importacao.Size = New System.Drawing.Size(1007, 24)
        Me.pnl_Tipo_Arquivo_Importacao.TabIndex = 294
        '
        'cmb_Tipo_Arquivo_Importacao
        '
        Me.cmb_Tipo_Arquivo_Importacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Arquivo_Importacao.FormattingEnabled = True
        Me.cmb_Tipo_Arquivo_Importacao.Items.AddRange(New Object() {"Contas a Pagar", "Contas a Receber", "Contas a Receber - FER"})
        Me.cmb_Tipo_Arquivo_Importacao.Location = New System.Drawing.Point(167, 3)
        Me.cmb_Tipo_Arquivo_Importacao.Name = "cmb_Tipo_Arquivo_Importacao"
        Me.cmb_Tipo_Arquivo_Importacao.Size = New System.Drawing.Size(131, 21)
        Me.cmb_Tipo_Arquivo_Importacao.TabIndex = 261
        Me.cmb_Tipo_Arquivo_Importacao.Tag = ""
        '
        'label_Tipo_Arquivo
        '
        Me.label_Tipo_Arquivo.AutoSize = True
        Me.label_Tipo_Arquivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Tipo_Arquivo.Location = New System.Drawing.Point(10, 8)
        Me.label_Tipo_Arquivo.Name = "label_Tipo_Arquivo"
        Me.label_Tipo_Arquivo.Size = New System.Drawing.Size(146, 13)
        Me.label_Tipo_Arquivo.TabIndex = 262
        Me.label_Tipo_Arquivo.Tag = ""
        Me.label_Tipo_Arquivo.Text = "Tipo do Arquivo de Baixa"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Pesquisa.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle18
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Pesquisa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_IMPORTAR, Me.Cd_Importacao, Me.Cd_Empresa, Me.Cd_Filial, Me.Cd_Usuario, Me.CD_LANCAMENTO, Me.CD_ENTIDADE, Me.Cd_Moeda, Me.Cd_Conta_Corrente, Me.Cd_Historico_Lancamento, Me.Cd_Conta_Contabil, Me.CD_PARCELA, Me.DS_ENTIDADE, Me.NR_DOCUMENTO, Me.DS_ESPECIE, Me.NR_PARCELA, Me.NR_PARCELAS, Me.DT_VENCIMENTO, Me.DT_PAGAMENTO, Me.VL_PARCELA, Me.VL_JURO, Me.VL_DESCONTO, Me.VL_PAGAMENTO, Me.VL_SALDO, Me.VL_TOTAL_PAGO, Me.DS_X_Localizado, Me.X_LOCALIZADO, Me.Ds_Obs, Me.CD_IDENTIFICADOR, Me.CD_CENTRO_CUSTO, Me.CD_CONTA_GERENCIAL})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Pesquisa.RowHeadersDefaultCellStyle = DataGridViewCellStyle20
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle21
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1011, 356)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'X_IMPORTAR
        '
        Me.X_IMPORTAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_IMPORTAR.DataPropertyName = "X_IMPORTAR"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.X_IMPORTAR.DefaultCellStyle = DataGridViewCellStyle22
        Me.X_IMPORTAR.HeaderText = "Importar"
        Me.X_IMPORTAR.Name = "X_IMPORTAR"
        Me.X_IMPORTAR.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.X_IMPORTAR.Width = 60
        '
        'Cd_Importacao
        '
        Me.Cd_Importacao.DataPropertyName = "CD_ID"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Cd_Importacao.DefaultCellStyle = DataGridViewCellStyle23
        Me.Cd_Importacao.HeaderText = "Cd_Importacao"
        Me.Cd_Importacao.Name = "Cd_Importacao"
        Me.Cd_Importacao.Visible = False
        '
        'Cd_Empresa
        '
        Me.Cd_Empresa.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Cd_Empresa.DefaultCellStyle = DataGridViewCellStyle24
        Me.Cd_Empresa.HeaderText = "Cd_Empresa"
        Me.Cd_Empresa.Name = "Cd_Empresa"
        Me.Cd_Empresa.Visible = False
        '
        'Cd_Filial
        '
        Me.Cd_Filial.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Cd_Filial.DefaultCellStyle = DataGridViewCellStyle25
        Me.Cd_Filial.HeaderText = "Cd_Filial"
        Me.Cd_Filial.Name = "Cd_Filial"
        Me.Cd_Filial.Visible = False
        '
        'Cd_Usuario
        '
        Me.Cd_Usuario.DataPropertyName = "CD_USUARIO"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Cd_Usuario.DefaultCellStyle = DataGridViewCellStyle26
        Me.Cd_Usuario.HeaderText = "Cd_Usuario"
        Me.Cd_Usuario.Name = "Cd_Usuario"
        Me.Cd_Usuario.Visible = False
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle32
        Me.CD_LANCAMENTO.HeaderText = "Cód. Lanç."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle33
        Me.CD_ENTIDADE.HeaderText = "Cd_Entidade"
        Me.CD_ENTIDADE.Name = "CD_ENTIDADE"
        Me.CD_ENTIDADE.Visible = False
        Me.CD_ENTIDADE.Width = 20
        '
        'Cd_Moeda
        '
        Me.Cd_Moeda.DataPropertyName = "CD_MOEDA"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Cd_Moeda.DefaultCellStyle = DataGridViewCellStyle27
        Me.Cd_Moeda.HeaderText = "Cd_Moeda"
        Me.Cd_Moeda.Name = "Cd_Moeda"
        Me.Cd_Moeda.Visible = False
        '
        'Cd_Conta_Corrente
        '
        Me.Cd_Conta_Corrente.DataPropertyName = "CD_CONTA_CORRENTE"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Cd_Conta_Corrente.DefaultCellStyle = DataGridViewCellStyle28
        Me.Cd_Conta_Corrente.HeaderText = "Cd_Conta_Corrente"
        Me.Cd_Conta_Corrente.Name = "Cd_Conta_Corrente"
        Me.Cd_Conta_Corrente.Visible = False
        '
        'Cd_Historico_Lancamento
        '
        Me.Cd_Historico_Lancamento.DataPropertyName = "CD_HISTORICO_LANCAMENTO"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Cd_Historico_Lancamento.DefaultCellStyle = DataGridViewCellStyle29
        Me.Cd_Historico_Lancamento.HeaderText = "Cd_Historico_Lancamento"
        Me.Cd_Historico_Lancamento.Name = "Cd_Historico_Lancamento"
        Me.Cd_Historico_Lancamento.Visible = False
        '
        'Cd_Conta_Contabil
        '
        Me.Cd_Conta_Contabil.DataPropertyName = "CD_CONTA_CONTABIL"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Cd_Conta_Contabil.DefaultCellStyle = DataGridViewCellStyle30
        Me.Cd_Conta_Contabil.HeaderText = "Cd_Conta_Contabil"
        Me.Cd_Conta_Contabil.Name = "Cd_Conta_Contabil"
        Me.Cd_Conta_Contabil.Visible = False
        '
        'CD_PARCELA
        '
        Me.CD_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PARCELA.DataPropertyName = "CD_PARCELA"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_PARCELA.DefaultCellStyle = DataGridViewCellStyle31
        Me.CD_PARCELA.HeaderText = "Cd_Parcela"
        Me.CD_PARCELA.Name = "CD_PARCELA"
        Me.CD_PARCELA.Visible = False
        Me.CD_PARCELA.Width = 30
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle34.NullValue = "NÃO LOCALIZADO"
        DataGridViewCellStyle34.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DS_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle34
        Me.DS_ENTIDADE.HeaderText = "Cliente"
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle35
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        '
        'DS_ESPECIE
        '
        Me.DS_ESPECIE.DataPropertyName = "DS_ESPECIE"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ESPECIE.DefaultCellStyle = DataGridViewCellStyle36
        Me.DS_ESPECIE.HeaderText = "Espécie"
        Me.DS_ESPECIE.Name = "DS_ESPECIE"
        Me.DS_ESPECIE.ReadOnly = True
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle37
        Me.NR_PARCELA.HeaderText = "Parcela"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.Width = 50
        '
        'NR_PARCELAS
        '
        Me.NR_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELAS.DataPropertyName = "NR_PARCELAS"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELAS.DefaultCellStyle = DataGridViewCellStyle38
        Me.NR_PARCELAS.HeaderText = "Nr. Parcelas"
        Me.NR_PARCELAS.Name = "NR_PARCELAS"
        Me.NR_PARCELAS.Width = 90
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle39
        Me.DT_VENCIMENTO.HeaderText = "Dt. Venc."
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.Width = 80
        '
        'DT_PAGAMENTO
        '
        Me.DT_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_PAGAMENTO.DataPropertyName = "DT_PAGAMENTO"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle40
        Me.DT_PAGAMENTO.HeaderText = "Dt. Pag."
        Me.DT_PAGAMENTO.Name = "DT_PAGAMENTO"
        Me.DT_PAGAMENTO.Width = 80
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle41
        Me.VL_PARCELA.HeaderText = "Vl. Parcela"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        '
        'VL_JURO
        '
        Me.VL_JURO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO.DataPropertyName = "VL_JURO"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_JURO.DefaultCellStyle = DataGridViewCellStyle42
        Me.VL_JURO.HeaderText = "Vl. Juros"
        Me.VL_JURO.Name = "VL_JURO"
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle43
        Me.VL_DESCONTO.HeaderText = "Vl. Descontos"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        '
        'VL_PAGAMENTO
        '
        Me.VL_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAGAMENTO.DataPropertyName = "VL_PAGAMENTO"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle44
        Me.VL_PAGAMENTO.HeaderText = "Vl. Pagamento"
        Me.VL_PAGAMENTO.Name = "VL_PAGAMENTO"
        Me.VL_PAGAMENTO.Width = 120
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle45
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.Width = 120
        '
        'VL_TOTAL_PAGO
        '
        Me.VL_TOTAL_PAGO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_PAGO.DataPropertyName = "VL_TOTAL_PAGO"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_PAGO.DefaultCellStyle = DataGridViewCellStyle49
        Me.VL_TOTAL_PAGO.HeaderText = "Vl. Total Pago"
        Me.VL_TOTAL_PAGO.Name = "VL_TOTAL_PAGO"
        Me.VL_TOTAL_PAGO.Visible = False
        '
        'DS_X_Localizado
        '
        Me.DS_X_Localizado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_X_Localizado.DataPropertyName = "DS_X_LOCALIZADO"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_X_Localizado.DefaultCellStyle = DataGridViewCellStyle46
        Me.DS_X_Localizado.HeaderText = "Localizado"
        Me.DS_X_Localizado.Name = "DS_X_Localizado"
        Me.DS_X_Localizado.ReadOnly = True
        Me.DS_X_Localizado.Width = 80
        '
        'X_LOCALIZADO
        '
        Me.X_LOCALIZADO.DataPropertyName = "X_LOCALIZADO"
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_LOCALIZADO.DefaultCellStyle = DataGridViewCellStyle47
        Me.X_LOCALIZADO.HeaderText = "X_Localizado"
        Me.X_LOCALIZADO.Name = "X_LOCALIZADO"
        Me.X_LOCALIZADO.Visible = False
        '
        'Ds_Obs
        '
        Me.Ds_Obs.DataPropertyName = "DS_OBS"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Ds_Obs.DefaultCellStyle = DataGridViewCellStyle48
        Me.Ds_Obs.HeaderText = "Ds_Obs"
        Me.Ds_Obs.Name = "Ds_Obs"
        Me.Ds_Obs.Visible = False
        '
        'CD_IDENTIFICADOR
        '
        Me.CD_IDENTIFICADOR.DataPropertyName = "CD_IDENTIFICADOR"
        Me.CD_IDENTIFICADOR.HeaderText = "Identificador"
        Me.CD_IDENTIFICADOR.Name = "CD_IDENTIFICADOR"
        Me.CD_IDENTIFICADOR.Visible = False
        '
        'CD_CENTRO_CUSTO
        '
        Me.CD_CENTRO_CUSTO.DataPropertyName = "CD_CENTRO_CUSTO"
        Me.CD_CENTRO_CUSTO.HeaderText = "Centro de Custo"
        Me.CD_CENTRO_CUSTO.Name = "CD_CENTRO_CUSTO"
        Me.CD_CENTRO_CUSTO.Visible = False
        '
        'CD_CONTA_GERENCIAL
        '
        Me.CD_CONTA_GERENCIAL.DataPropertyName = "CD_CONTA_GERENCIAL"
        Me.CD_CONTA_GERENCIAL.HeaderText = "Conta Gerencial"
        Me.CD_CONTA_GERENCIAL.Name = "CD_CONTA_GERENCIAL"
        Me.CD_CONTA_GERENCIAL.Visible = False
        '
        'pnl_Grid
        '
        Me.pnl_Grid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Grid.Controls.Add(Me.dgv_Pesquisa)
        Me.pnl_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Grid.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Grid.Name = "pnl_Grid"
        Me.pnl_Grid.Size = New System.Drawing.Size(1013, 358)
        Me.pnl_Grid.TabIndex = 3
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 334)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnl_Valores)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnl_Grid)
        Me.SplitContainer1.Size = New System.Drawing.Size(1013, 388)
        Me.SplitContainer1.SplitterDistance = 26
        Me.SplitContainer1.TabIndex = 3
        '
        'pnl_Valores
        '
        Me.pnl_Valores.Controls.Add(Me.lbl_Vl_Pagamento_Recebimento_Selecionado)
        Me.pnl_Valores.Controls.Add(Me.lbl_Vl_Saldo_Selecionado)
        Me.pnl_Valores.Controls.Add(Me.lbl_Qtd_TitulosSelecionados)
        Me.pnl_Valores.Controls.Add(Me.Label4)
        Me.pnl_Valores.Controls.Add(Me.Label3)
        Me.pnl_Valores.Controls.Add(Me.Label2)
        Me.pnl_Valores.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnl_Valores.Location = New System.Drawing.Point(3, 0)
        Me.pnl_Valores.Name = "pnl_Valores"
        Me.pnl_Valores.Size = New System.Drawing.Size(1010, 26)
        Me.pnl_Valores.TabIndex = 107
        '
        'lbl_Vl_Pagamento_Recebimento_Selecionado
        '
        Me.lbl_Vl_Pagamento_Recebimento_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_Vl_Pagamento_Recebimento_Selecionado.Location = New System.Drawing.Point(916, 5)
        Me.lbl_Vl_Pagamento_Recebimento_Selecionado.Name = "lbl_Vl_Pagamento_Recebimento_Selecionado"
        Me.lbl_Vl_Pagamento_Recebimento_Selecionado.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Vl_Pagamento_Recebimento_Selecionado.TabIndex = 219
        Me.lbl_Vl_Pagamento_Recebimento_Selecionado.Text = "0,00"
        Me.lbl_Vl_Pagamento_Recebimento_Selecionado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_Vl_Saldo_Selecionado
        '
        Me.lbl_Vl_Saldo_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_Vl_Saldo_Selecionado.Location = New System.Drawing.Point(610, 5)
        Me.lbl_Vl_Saldo_Selecionado.Name = "lbl_Vl_Saldo_Selecionado"
        Me.lbl_Vl_Saldo_Selecionado.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Vl_Saldo_Selecionado.TabIndex = 218
        Me.lbl_Vl_Saldo_Selecionado.Text = "0,00"
        Me.lbl_Vl_Saldo_Selecionado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_Qtd_TitulosSelecionados
        '
        Me.lbl_Qtd_TitulosSelecionados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_Qtd_TitulosSelecionados.Location = New System.Drawing.Point(404, 5)
        Me.lbl_Qtd_TitulosSelecionados.Name = "lbl_Qtd_TitulosSelecionados"
        Me.lbl_Qtd_TitulosSelecionados.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Qtd_TitulosSelecionados.TabIndex = 217
        Me.lbl_Qtd_TitulosSelecionados.Text = "0"
        Me.lbl_Qtd_TitulosSelecionados.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(738, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(172, 13)
        Me.Label4.TabIndex = 216
        Me.Label4.Text = "Vl. Pagamento/Recebimento:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(547, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 215
        Me.Label3.Text = "Vl. Saldo:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(247, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(151, 13)
        Me.Label2.TabIndex = 214
        Me.Label2.Text = "Qtd. Títulos Selecionados:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frm_Importacao_Financeira
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1013, 722)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Importacao_Financeira"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Importação Financeira"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.pnl_BaixarAdiantamentoEntidade.ResumeLayout(False)
        Me.pnl_BaixarAdiantamentoEntidade.PerformLayout()
        Me.pnl_TblContabil.ResumeLayout(False)
        Me.pnl_TblContabil.PerformLayout()
        Me.pnl_Conta_Gerencial.ResumeLayout(False)
        Me.pnl_Conta_Gerencial.PerformLayout()
        Me.pnl_Centro_Custo.ResumeLayout(False)
        Me.pnl_Centro_Custo.PerformLayout()
        Me.pnl_Arquivo.ResumeLayout(False)
        Me.pnl_Arquivo.PerformLayout()
        Me.pnl_Historico_Contabil.ResumeLayout(False)
        Me.pnl_Historico_Contabil.PerformLayout()
        Me.pnl_Conta_Contabil.ResumeLayout(False)
        Me.pnl_Conta_Contabil.PerformLayout()
        Me.pnl_Conta_Corrente.ResumeLayout(False)
        Me.pnl_Conta_Corrente.PerformLayout()
        Me.pnl_Moeda.ResumeLayout(False)
        Me.pnl_Moeda.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.pnl_Tipo_Arquivo_Importacao.ResumeLayout(False)
        Me.pnl_Tipo_Arquivo_Importacao.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Grid.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnl_Valores.ResumeLayout(False)
        Me.pnl_Valores.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
