Partial Class frm_PesqNotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PesqNotaFiscal_Entrada))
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
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnl_Filtros_Pesquisa = New System.Windows.Forms.Panel()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_MultiSelecao = New System.Windows.Forms.ToolStripButton()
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
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.txt_Texto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Metodo = New System.Windows.Forms.ComboBox()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Produtos = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Itens = New System.Windows.Forms.DataGridView()
        Me.tab_Parcelas = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Parcela = New System.Windows.Forms.DataGridView()
        Me.CD_ENTRADA_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LANCAMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa_Parcela_Baixa = New System.Windows.Forms.DataGridView()
        Me.DT_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.X_IMPORTAR_NF = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_INTEGRACAO_MIVORIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SINTEGRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SERIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FANTASIA_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NF_DEVOLVIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_IMPORTAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ID_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_CONVERTIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_CONVERTIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_MARGEM_SUBST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_IMPORTAR_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_FATURADA_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SALDO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTRADA_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Filtros_Pesquisa.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Produtos.SuspendLayout()
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Parcelas.SuspendLayout()
        CType(Me.dgv_Pesquisa_Parcela, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pesquisa_Parcela_Baixa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(1307, 96)
        Me.pnl_Filtros_Pesquisa.TabIndex = 14
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_MultiSelecao, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Informacao, Me.btn_Sair, Me.btn_Nenhum})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1307, 25)
        Me.Nav_Bar.TabIndex = 25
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
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.Text = "Desmarcar Todos os Produtos"
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos os Produtos"
        '
        'txt_Texto
        '
        Me.txt_Texto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Texto.Location = New System.Drawing.Point(249, 68)
        Me.txt_Texto.Name = "txt_Texto"
        Me.txt_Texto.Size = New System.Drawing.Size(499, 21)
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
        Me.cmb_Campos.Items.AddRange(New Object() {"LANÇAMENTO", "DOCUMENTO", "DT. EMISSÃO", "DT. ENTRADA", "CÓD. FORNECEDOR", "FORNECEDOR", "CARTERIA", "FORMA DE PAGAMENTO", "EMPRESA", "FILIAL", "SÉRIE", "CIDADE", "CNPJ FORNECEDOR", "CÓD. ORDEM COMPRA", "COMPLEMENTO/OBSERVAÇÕES", "NOME FANTASIA"})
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
        Me.Panel2.Location = New System.Drawing.Point(0, 685)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1307, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 663)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1307, 22)
        Me.sta_Info.TabIndex = 25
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
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Produtos)
        Me.tab_Principal.Controls.Add(Me.tab_Parcelas)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Principal.Location = New System.Drawing.Point(0, 450)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1307, 213)
        Me.tab_Principal.TabIndex = 113
        '
        'tab_Produtos
        '
        Me.tab_Produtos.Controls.Add(Me.dgv_Pesquisa_Itens)
        Me.tab_Produtos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos.Name = "tab_Produtos"
        Me.tab_Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos.Size = New System.Drawing.Size(1299, 187)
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
        Me.dgv_Pesquisa_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_IMPORTAR, Me.CD_ID_ITEM, Me.CD_ITEM_ITEM, Me.CD_MATERIAL_ITEM, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL_ITEM, Me.CD_CME, Me.DS_CME, Me.NR_QUANTIDADE_ITEM, Me.NR_QUANTIDADE_CONVERTIDA, Me.VL_UNITARIO_ITEM, Me.VL_UNITARIO_CONVERTIDO, Me.VL_TOTAL_ITEM, Me.AL_MARGEM_SUBST, Me.NR_QUANTIDADE_IMPORTAR_ITEM, Me.NR_QUANTIDADE_FATURADA_ITEM, Me.NR_QUANTIDADE_SALDO_ITEM, Me.CD_ENTRADA_ITEM})
        Me.dgv_Pesquisa_Itens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Itens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Pesquisa_Itens.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Itens.Name = "dgv_Pesquisa_Itens"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Itens.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Pesquisa_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Itens.Size = New System.Drawing.Size(1293, 181)
        Me.dgv_Pesquisa_Itens.TabIndex = 107
        '
        'tab_Parcelas
        '
        Me.tab_Parcelas.Controls.Add(Me.dgv_Pesquisa_Parcela)
        Me.tab_Parcelas.Controls.Add(Me.dgv_Pesquisa_Parcela_Baixa)
        Me.tab_Parcelas.Location = New System.Drawing.Point(4, 22)
        Me.tab_Parcelas.Name = "tab_Parcelas"
        Me.tab_Parcelas.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Parcelas.Size = New System.Drawing.Size(1299, 187)
        Me.tab_Parcelas.TabIndex = 3
        Me.tab_Parcelas.Text = "Parcelas"
        Me.tab_Parcelas.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa_Parcela
        '
        Me.dgv_Pesquisa_Parcela.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Parcela.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Parcela.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa_Parcela.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Parcela.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ENTRADA_PARCELAS, Me.NR_PARCELA_PARCELAS, Me.DT_VENCIMENTO_PARCELAS, Me.VL_PARCELA_PARCELAS, Me.VL_SALDO_PARCELAS, Me.CD_LANCAMENTO_CP})
        Me.dgv_Pesquisa_Parcela.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Parcela.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Parcela.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Parcela.Name = "dgv_Pesquisa_Parcela"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Parcela.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Pesquisa_Parcela.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Parcela.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Parcela.Size = New System.Drawing.Size(791, 181)
        Me.dgv_Pesquisa_Parcela.TabIndex = 33
        '
        'CD_ENTRADA_PARCELAS
        '
        Me.CD_ENTRADA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTRADA_PARCELAS.DataPropertyName = "CD_ENTRADA"
        Me.CD_ENTRADA_PARCELAS.HeaderText = "Lanc."
        Me.CD_ENTRADA_PARCELAS.Name = "CD_ENTRADA_PARCELAS"
        '
        'NR_PARCELA_PARCELAS
        '
        Me.NR_PARCELA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA_PARCELAS.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA_PARCELAS.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_PARCELA_PARCELAS.HeaderText = "Parcela"
        Me.NR_PARCELA_PARCELAS.Name = "NR_PARCELA_PARCELAS"
        Me.NR_PARCELA_PARCELAS.Width = 65
        '
        'DT_VENCIMENTO_PARCELAS
        '
        Me.DT_VENCIMENTO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO_PARCELAS.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO_PARCELAS.DefaultCellStyle = DataGridViewCellStyle4
        Me.DT_VENCIMENTO_PARCELAS.HeaderText = "Dt. Vencimento"
        Me.DT_VENCIMENTO_PARCELAS.Name = "DT_VENCIMENTO_PARCELAS"
        Me.DT_VENCIMENTO_PARCELAS.Width = 90
        '
        'VL_PARCELA_PARCELAS
        '
        Me.VL_PARCELA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA_PARCELAS.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.VL_PARCELA_PARCELAS.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_PARCELA_PARCELAS.HeaderText = "Valor"
        Me.VL_PARCELA_PARCELAS.Name = "VL_PARCELA_PARCELAS"
        Me.VL_PARCELA_PARCELAS.Width = 125
        '
        'VL_SALDO_PARCELAS
        '
        Me.VL_SALDO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_SALDO_PARCELAS.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.VL_SALDO_PARCELAS.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_SALDO_PARCELAS.HeaderText = "Vl. Saldo"
        Me.VL_SALDO_PARCELAS.Name = "VL_SALDO_PARCELAS"
        '
        'CD_LANCAMENTO_CP
        '
        Me.CD_LANCAMENTO_CP.DataPropertyName = "CD_LANCAMENTO_CP"
        Me.CD_LANCAMENTO_CP.HeaderText = "CD_LANCAMENTO_CP"
        Me.CD_LANCAMENTO_CP.Name = "CD_LANCAMENTO_CP"
        Me.CD_LANCAMENTO_CP.Visible = False
        '
        'dgv_Pesquisa_Parcela_Baixa
        '
        Me.dgv_Pesquisa_Parcela_Baixa.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Parcela_Baixa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Parcela_Baixa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa_Parcela_Baixa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Parcela_Baixa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DT_PAGAMENTO, Me.VL_PAGAMENTO, Me.VL_JURO, Me.VL_DESCONTO, Me.VL_LIQUIDO})
        Me.dgv_Pesquisa_Parcela_Baixa.Dock = System.Windows.Forms.DockStyle.Right
        Me.dgv_Pesquisa_Parcela_Baixa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Parcela_Baixa.Location = New System.Drawing.Point(794, 3)
        Me.dgv_Pesquisa_Parcela_Baixa.Name = "dgv_Pesquisa_Parcela_Baixa"
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Parcela_Baixa.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgv_Pesquisa_Parcela_Baixa.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Parcela_Baixa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Parcela_Baixa.Size = New System.Drawing.Size(502, 181)
        Me.dgv_Pesquisa_Parcela_Baixa.TabIndex = 32
        '
        'DT_PAGAMENTO
        '
        Me.DT_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_PAGAMENTO.DataPropertyName = "DT_PAGAMENTO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle8
        Me.DT_PAGAMENTO.HeaderText = "Dt. Pagamento"
        Me.DT_PAGAMENTO.Name = "DT_PAGAMENTO"
        Me.DT_PAGAMENTO.Width = 85
        '
        'VL_PAGAMENTO
        '
        Me.VL_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAGAMENTO.DataPropertyName = "VL_PAGAMENTO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = "0"
        Me.VL_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_PAGAMENTO.HeaderText = "Vl. Pagamento"
        Me.VL_PAGAMENTO.Name = "VL_PAGAMENTO"
        '
        'VL_JURO
        '
        Me.VL_JURO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO.DataPropertyName = "VL_JURO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.VL_JURO.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_JURO.HeaderText = "Vl. Juro"
        Me.VL_JURO.Name = "VL_JURO"
        Me.VL_JURO.Width = 75
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Width = 80
        '
        'VL_LIQUIDO
        '
        Me.VL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_LIQUIDO.DataPropertyName = "VL_LIQUIDO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.VL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle12
        Me.VL_LIQUIDO.HeaderText = "Vl. Liquido"
        Me.VL_LIQUIDO.Name = "VL_LIQUIDO"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Pesquisa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_IMPORTAR_NF, Me.CD_ENTRADA, Me.CD_FILIAL, Me.NR_DOCUMENTO, Me.CD_STATUS, Me.DS_STATUS, Me.CD_ORDEM_COMPRA, Me.CD_STATUS_INTEGRACAO_MIVORIO, Me.CD_CHAVE_MIVORIO_TRIBUTARIO, Me.DS_ESPECIE, Me.DT_EMISSAO, Me.DT_ENTRADA, Me.CD_SINTEGRA, Me.DS_SERIE, Me.DS_FORNECEDOR, Me.DS_FANTASIA_FORNECEDOR, Me.CD_NF_DEVOLVIDA, Me.NR_CPFCNPJ_FORNECEDOR, Me.DS_OBS, Me.VL_TOTAL, Me.CD_EMPRESA, Me.CD_VENDEDOR, Me.CD_FORNECEDOR})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 96)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle14
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1307, 354)
        Me.dgv_Pesquisa.TabIndex = 114
        '
        'X_IMPORTAR_NF
        '
        Me.X_IMPORTAR_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_IMPORTAR_NF.DataPropertyName = "X_IMPORTAR"
        Me.X_IMPORTAR_NF.HeaderText = "Importar"
        Me.X_IMPORTAR_NF.Name = "X_IMPORTAR_NF"
        Me.X_IMPORTAR_NF.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_IMPORTAR_NF.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_IMPORTAR_NF.Width = 65
        '
        'CD_ENTRADA
        '
        Me.CD_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTRADA.DataPropertyName = "CD_ENTRADA"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ENTRADA.DefaultCellStyle = DataGridViewCellStyle15
        Me.CD_ENTRADA.FillWeight = 10.15228!
        Me.CD_ENTRADA.HeaderText = "Lanc."
        Me.CD_ENTRADA.Name = "CD_ENTRADA"
        Me.CD_ENTRADA.ReadOnly = True
        Me.CD_ENTRADA.Width = 75
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle16
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 40
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle17
        Me.NR_DOCUMENTO.HeaderText = "Documento "
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.Width = 80
        '
        'CD_STATUS
        '
        Me.CD_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS.DataPropertyName = "CD_STATUS"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_STATUS.DefaultCellStyle = DataGridViewCellStyle18
        Me.CD_STATUS.HeaderText = "ST"
        Me.CD_STATUS.Name = "CD_STATUS"
        Me.CD_STATUS.ReadOnly = True
        Me.CD_STATUS.Width = 30
        '
        'DS_STATUS
        '
        Me.DS_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS.HeaderText = "Status"
        Me.DS_STATUS.Name = "DS_STATUS"
        Me.DS_STATUS.ReadOnly = True
        '
        'CD_ORDEM_COMPRA
        '
        Me.CD_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM_COMPRA.DataPropertyName = "CD_ORDEM_COMPRA"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORDEM_COMPRA.DefaultCellStyle = DataGridViewCellStyle19
        Me.CD_ORDEM_COMPRA.FillWeight = 1.0!
        Me.CD_ORDEM_COMPRA.HeaderText = "Ordem Compra"
        Me.CD_ORDEM_COMPRA.Name = "CD_ORDEM_COMPRA"
        Me.CD_ORDEM_COMPRA.ReadOnly = True
        Me.CD_ORDEM_COMPRA.Width = 99
        '
        'CD_STATUS_INTEGRACAO_MIVORIO
        '
        Me.CD_STATUS_INTEGRACAO_MIVORIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS_INTEGRACAO_MIVORIO.DataPropertyName = "CD_STATUS_INTEGRACAO_MIVORIO"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_STATUS_INTEGRACAO_MIVORIO.DefaultCellStyle = DataGridViewCellStyle20
        Me.CD_STATUS_INTEGRACAO_MIVORIO.HeaderText = "STI"
        Me.CD_STATUS_INTEGRACAO_MIVORIO.Name = "CD_STATUS_INTEGRACAO_MIVORIO"
        Me.CD_STATUS_INTEGRACAO_MIVORIO.ReadOnly = True
        Me.CD_STATUS_INTEGRACAO_MIVORIO.Width = 45
        '
        'CD_CHAVE_MIVORIO_TRIBUTARIO
        '
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.DataPropertyName = "CD_CHAVE_MIVORIO_TRIBUTARIO"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.DefaultCellStyle = DataGridViewCellStyle21
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.HeaderText = "CHQ"
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.Name = "CD_CHAVE_MIVORIO_TRIBUTARIO"
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.ReadOnly = True
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.Width = 45
        '
        'DS_ESPECIE
        '
        Me.DS_ESPECIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ESPECIE.DataPropertyName = "DS_ESPECIE"
        Me.DS_ESPECIE.HeaderText = "Esp."
        Me.DS_ESPECIE.Name = "DS_ESPECIE"
        Me.DS_ESPECIE.ReadOnly = True
        Me.DS_ESPECIE.Width = 50
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.Format = "d"
        DataGridViewCellStyle22.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle22
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 75
        '
        'DT_ENTRADA
        '
        Me.DT_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ENTRADA.DataPropertyName = "DT_ENTRADA"
        Me.DT_ENTRADA.HeaderText = "Entrada"
        Me.DT_ENTRADA.Name = "DT_ENTRADA"
        Me.DT_ENTRADA.ReadOnly = True
        Me.DT_ENTRADA.Width = 75
        '
        'CD_SINTEGRA
        '
        Me.CD_SINTEGRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SINTEGRA.DataPropertyName = "CD_SINTEGRA"
        Me.CD_SINTEGRA.HeaderText = "Sintegra"
        Me.CD_SINTEGRA.Name = "CD_SINTEGRA"
        Me.CD_SINTEGRA.ReadOnly = True
        Me.CD_SINTEGRA.Width = 75
        '
        'DS_SERIE
        '
        Me.DS_SERIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_SERIE.DataPropertyName = "DS_SERIE"
        Me.DS_SERIE.HeaderText = "Série"
        Me.DS_SERIE.Name = "DS_SERIE"
        Me.DS_SERIE.ReadOnly = True
        Me.DS_SERIE.Width = 55
        '
        'DS_FORNECEDOR
        '
        Me.DS_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FORNECEDOR.DataPropertyName = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.HeaderText = "Fornecedor"
        Me.DS_FORNECEDOR.MinimumWidth = 150
        Me.DS_FORNECEDOR.Name = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.ReadOnly = True
        '
        'DS_FANTASIA_FORNECEDOR
        '
        Me.DS_FANTASIA_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FANTASIA_FORNECEDOR.DataPropertyName = "DS_FANTASIA_FORNECEDOR"
        Me.DS_FANTASIA_FORNECEDOR.HeaderText = "Fantasia"
        Me.DS_FANTASIA_FORNECEDOR.MinimumWidth = 150
        Me.DS_FANTASIA_FORNECEDOR.Name = "DS_FANTASIA_FORNECEDOR"
        Me.DS_FANTASIA_FORNECEDOR.ReadOnly = True
        Me.DS_FANTASIA_FORNECEDOR.Width = 150
        '
        'CD_NF_DEVOLVIDA
        '
        Me.CD_NF_DEVOLVIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NF_DEVOLVIDA.DataPropertyName = "CD_NF_DEVOLVIDA"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_NF_DEVOLVIDA.DefaultCellStyle = DataGridViewCellStyle23
        Me.CD_NF_DEVOLVIDA.HeaderText = "Nota Devolvida"
        Me.CD_NF_DEVOLVIDA.Name = "CD_NF_DEVOLVIDA"
        Me.CD_NF_DEVOLVIDA.ReadOnly = True
        Me.CD_NF_DEVOLVIDA.Width = 130
        '
        'NR_CPFCNPJ_FORNECEDOR
        '
        Me.NR_CPFCNPJ_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CPFCNPJ_FORNECEDOR.DataPropertyName = "NR_CPFCNPJ_FORNECEDOR"
        Me.NR_CPFCNPJ_FORNECEDOR.HeaderText = "CNPJ"
        Me.NR_CPFCNPJ_FORNECEDOR.Name = "NR_CPFCNPJ_FORNECEDOR"
        Me.NR_CPFCNPJ_FORNECEDOR.ReadOnly = True
        Me.NR_CPFCNPJ_FORNECEDOR.Width = 120
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "Complemento/Obs."
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.ReadOnly = True
        Me.DS_OBS.Width = 150
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "N2"
        DataGridViewCellStyle24.NullValue = Nothing
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle24
        Me.VL_TOTAL.HeaderText = "Vl. Total Nota"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        Me.VL_TOTAL.Width = 125
        '
        'CD_EMPRESA
        '
        Me.CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
        Me.CD_EMPRESA.HeaderText = "Código Empresa"
        Me.CD_EMPRESA.Name = "CD_EMPRESA"
        Me.CD_EMPRESA.Visible = False
        '
        'CD_VENDEDOR
        '
        Me.CD_VENDEDOR.DataPropertyName = "CD_VENDEDOR"
        Me.CD_VENDEDOR.HeaderText = "Código Vendedor"
        Me.CD_VENDEDOR.Name = "CD_VENDEDOR"
        Me.CD_VENDEDOR.Visible = False
        '
        'CD_FORNECEDOR
        '
        Me.CD_FORNECEDOR.DataPropertyName = "CD_FORNECEDOR"
        Me.CD_FORNECEDOR.HeaderText = "Código Fornecedor"
        Me.CD_FORNECEDOR.Name = "CD_FORNECEDOR"
        Me.CD_FORNECEDOR.ReadOnly = True
        Me.CD_FORNECEDOR.Visible = False
        '
        'X_IMPORTAR
        '
        Me.X_IMPORTAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_IMPORTAR.DataPropertyName = "X_IMPORTAR"
        Me.X_IMPORTAR.HeaderText = "Importar"
        Me.X_IMPORTAR.Name = "X_IMPORTAR"
        Me.X_IMPORTAR.Width = 55
        '
        'CD_ID_ITEM
        '
        Me.CD_ID_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ID_ITEM.DataPropertyName = "CD_ID"
        Me.CD_ID_ITEM.HeaderText = "CD_ID"
        Me.CD_ID_ITEM.Name = "CD_ID_ITEM"
        Me.CD_ID_ITEM.ReadOnly = True
        Me.CD_ID_ITEM.Visible = False
        Me.CD_ID_ITEM.Width = 40
        '
        'CD_ITEM_ITEM
        '
        Me.CD_ITEM_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_ITEM.DefaultCellStyle = DataGridViewCellStyle25
        Me.CD_ITEM_ITEM.HeaderText = "Item"
        Me.CD_ITEM_ITEM.Name = "CD_ITEM_ITEM"
        Me.CD_ITEM_ITEM.ReadOnly = True
        Me.CD_ITEM_ITEM.Width = 50
        '
        'CD_MATERIAL_ITEM
        '
        Me.CD_MATERIAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_ITEM.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_ITEM.DefaultCellStyle = DataGridViewCellStyle26
        Me.CD_MATERIAL_ITEM.HeaderText = "Cód"
        Me.CD_MATERIAL_ITEM.Name = "CD_MATERIAL_ITEM"
        Me.CD_MATERIAL_ITEM.ReadOnly = True
        Me.CD_MATERIAL_ITEM.Width = 70
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Width = 118
        '
        'DS_MATERIAL_ITEM
        '
        Me.DS_MATERIAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ITEM.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_MATERIAL_ITEM.DefaultCellStyle = DataGridViewCellStyle27
        Me.DS_MATERIAL_ITEM.HeaderText = "Produto"
        Me.DS_MATERIAL_ITEM.Name = "DS_MATERIAL_ITEM"
        Me.DS_MATERIAL_ITEM.ReadOnly = True
        '
        'CD_CME
        '
        Me.CD_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME.DataPropertyName = "CD_CME"
        Me.CD_CME.HeaderText = "Cód."
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.Width = 60
        '
        'DS_CME
        '
        Me.DS_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CME.DataPropertyName = "DS_CME"
        Me.DS_CME.HeaderText = "Natureza"
        Me.DS_CME.Name = "DS_CME"
        Me.DS_CME.Width = 115
        '
        'NR_QUANTIDADE_ITEM
        '
        Me.NR_QUANTIDADE_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ITEM.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle28.Format = "N2"
        DataGridViewCellStyle28.NullValue = "0"
        Me.NR_QUANTIDADE_ITEM.DefaultCellStyle = DataGridViewCellStyle28
        Me.NR_QUANTIDADE_ITEM.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_ITEM.Name = "NR_QUANTIDADE_ITEM"
        Me.NR_QUANTIDADE_ITEM.ReadOnly = True
        '
        'NR_QUANTIDADE_CONVERTIDA
        '
        Me.NR_QUANTIDADE_CONVERTIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_CONVERTIDA.DataPropertyName = "NR_QUANTIDADE_CONVERTIDA"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle29.Format = "N2"
        DataGridViewCellStyle29.NullValue = "0"
        Me.NR_QUANTIDADE_CONVERTIDA.DefaultCellStyle = DataGridViewCellStyle29
        Me.NR_QUANTIDADE_CONVERTIDA.HeaderText = "Qtde. Convert."
        Me.NR_QUANTIDADE_CONVERTIDA.Name = "NR_QUANTIDADE_CONVERTIDA"
        Me.NR_QUANTIDADE_CONVERTIDA.ReadOnly = True
        '
        'VL_UNITARIO_ITEM
        '
        Me.VL_UNITARIO_ITEM.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.Format = "N4"
        DataGridViewCellStyle30.NullValue = "0"
        Me.VL_UNITARIO_ITEM.DefaultCellStyle = DataGridViewCellStyle30
        Me.VL_UNITARIO_ITEM.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_ITEM.Name = "VL_UNITARIO_ITEM"
        Me.VL_UNITARIO_ITEM.ReadOnly = True
        Me.VL_UNITARIO_ITEM.Width = 83
        '
        'VL_UNITARIO_CONVERTIDO
        '
        Me.VL_UNITARIO_CONVERTIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_CONVERTIDO.DataPropertyName = "VL_UNITARIO_CONVERTIDO"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.Format = "N2"
        DataGridViewCellStyle31.NullValue = "0"
        Me.VL_UNITARIO_CONVERTIDO.DefaultCellStyle = DataGridViewCellStyle31
        Me.VL_UNITARIO_CONVERTIDO.HeaderText = "Vl. Unit. Convert."
        Me.VL_UNITARIO_CONVERTIDO.Name = "VL_UNITARIO_CONVERTIDO"
        Me.VL_UNITARIO_CONVERTIDO.ReadOnly = True
        '
        'VL_TOTAL_ITEM
        '
        Me.VL_TOTAL_ITEM.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle32.Format = "N2"
        DataGridViewCellStyle32.NullValue = "0"
        Me.VL_TOTAL_ITEM.DefaultCellStyle = DataGridViewCellStyle32
        Me.VL_TOTAL_ITEM.HeaderText = "Vl. Total"
        Me.VL_TOTAL_ITEM.Name = "VL_TOTAL_ITEM"
        Me.VL_TOTAL_ITEM.ReadOnly = True
        Me.VL_TOTAL_ITEM.Width = 71
        '
        'AL_MARGEM_SUBST
        '
        Me.AL_MARGEM_SUBST.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_MARGEM_SUBST.DataPropertyName = "AL_MARGEM_SUBST"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.AL_MARGEM_SUBST.DefaultCellStyle = DataGridViewCellStyle33
        Me.AL_MARGEM_SUBST.HeaderText = "% MVA."
        Me.AL_MARGEM_SUBST.Name = "AL_MARGEM_SUBST"
        Me.AL_MARGEM_SUBST.Width = 60
        '
        'NR_QUANTIDADE_IMPORTAR_ITEM
        '
        Me.NR_QUANTIDADE_IMPORTAR_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_IMPORTAR_ITEM.DataPropertyName = "NR_QUANTIDADE_IMPORTAR"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle34.Format = "N2"
        Me.NR_QUANTIDADE_IMPORTAR_ITEM.DefaultCellStyle = DataGridViewCellStyle34
        Me.NR_QUANTIDADE_IMPORTAR_ITEM.HeaderText = "Qtde. Importar"
        Me.NR_QUANTIDADE_IMPORTAR_ITEM.Name = "NR_QUANTIDADE_IMPORTAR_ITEM"
        '
        'NR_QUANTIDADE_FATURADA_ITEM
        '
        Me.NR_QUANTIDADE_FATURADA_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURADA_ITEM.DataPropertyName = "NR_QUANTIDADE_FATURADA"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle35.Format = "N2"
        DataGridViewCellStyle35.NullValue = "0"
        Me.NR_QUANTIDADE_FATURADA_ITEM.DefaultCellStyle = DataGridViewCellStyle35
        Me.NR_QUANTIDADE_FATURADA_ITEM.HeaderText = "Qtde. Faturada"
        Me.NR_QUANTIDADE_FATURADA_ITEM.Name = "NR_QUANTIDADE_FATURADA_ITEM"
        Me.NR_QUANTIDADE_FATURADA_ITEM.ReadOnly = True
        '
        'NR_QUANTIDADE_SALDO_ITEM
        '
        Me.NR_QUANTIDADE_SALDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SALDO_ITEM.DataPropertyName = "NR_QUANTIDADE_SALDO"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle36.Format = "N2"
        DataGridViewCellStyle36.NullValue = "0"
        Me.NR_QUANTIDADE_SALDO_ITEM.DefaultCellStyle = DataGridViewCellStyle36
        Me.NR_QUANTIDADE_SALDO_ITEM.HeaderText = "Qtde. Saldo"
        Me.NR_QUANTIDADE_SALDO_ITEM.Name = "NR_QUANTIDADE_SALDO_ITEM"
        Me.NR_QUANTIDADE_SALDO_ITEM.ReadOnly = True
        '
        'CD_ENTRADA_ITEM
        '
        Me.CD_ENTRADA_ITEM.DataPropertyName = "CD_ENTRADA"
        Me.CD_ENTRADA_ITEM.HeaderText = "CD_ENTRADA"
        Me.CD_ENTRADA_ITEM.Name = "CD_ENTRADA_ITEM"
        Me.CD_ENTRADA_ITEM.Visible = False
        Me.CD_ENTRADA_ITEM.Width = 105
        '
        'frm_PesqNotaFiscal_Entrada
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1307, 685)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.tab_Principal)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.Name = "frm_PesqNotaFiscal_Entrada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisa Notas Fiscais de Entrada"
        Me.pnl_Filtros_Pesquisa.ResumeLayout(False)
        Me.pnl_Filtros_Pesquisa.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Produtos.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Parcelas.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Parcela, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa_Parcela_Baixa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
